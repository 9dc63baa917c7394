' Paints the label as a white circle with a black outline and a bold question mark centred inside,
' all sized from the control's height. The base painting is never called, so the label's own text
' is not drawn.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Public Class AyudaLabel
    Inherits LabelControl

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Dibujamos el círculo en las dimensiones del Height de la etiqueta
        Dim r = New Rectangle(0, 0, Me.Height - 2, Me.Height - 2)
        Using br = New SolidBrush(Color.FromArgb(255, 255, 255))
            g.FillEllipse(br, r)
        End Using

        Using pen As New Pen(Color.FromArgb(0, 0, 0))
            g.DrawEllipse(pen, r)
        End Using

        ' Escribimos el número dentro del círculo
        Dim sf As New StringFormat With {
    .Alignment = StringAlignment.Center,
    .LineAlignment = StringAlignment.Center
}

        ' The font scales with the height: a height of 30 gives a 28×28 circle and a 12-point
        ' font.
        Using fnt As New Font("Segoe UI", Me.Height * 0.4F, FontStyle.Bold)
            g.DrawString("?", fnt, Brushes.Black, r, sf)
        End Using
    End Sub

End Class
