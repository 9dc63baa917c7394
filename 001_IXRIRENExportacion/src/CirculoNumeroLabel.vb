Imports DevExpress.Utils
Imports DevExpress.XtraEditors

''' <summary>
''' Drawn as a blue circle with Numero in white. The base OnPaint is never called, so Text is never
''' shown.
''' </summary>
Public Class CirculoNumeroLabel
    Inherits LabelControl

    Private _numero As Integer = 1
    Public Property Numero As Integer
        Get
            Return _numero
        End Get
        Set(value As Integer)
            _numero = value
            ' Without this, the old number would stay on screen until something else forced a
            ' repaint.
            Me.Invalidate() ' Fuerza el repintado del control
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Dibujamos el círculo en las dimensiones del Height de la etiqueta
        Dim r = New Rectangle(0, 0, Me.Height - 2, Me.Height - 2)
        Using br = New SolidBrush(Color.FromArgb(0, 114, 206))
            g.FillEllipse(br, r)
        End Using

        ' Escribimos el número dentro del círculo
        Using sf As New StringFormat With {
    .Alignment = StringAlignment.Center,
    .LineAlignment = StringAlignment.Center
}

            ' The font is 40% of Height, so a 25-pixel label draws a 10-point number.
            Using fnt As New Font("Segoe UI", Me.Height * 0.4F, FontStyle.Bold)
                g.DrawString(_numero.ToString(), fnt, Brushes.White, r, sf)
            End Using
        End Using
    End Sub

End Class
