' Stand-in for DevExpress.XtraWaitForm (DevExpress WinForms), not the real library: written from its callers in this repository.
Imports DevExpress.Utils

Namespace DevExpress.XtraWaitForm

    ''' <summary>A fixed caption in bold, Description below it and a running marquee bar.</summary>
    Public Class ProgressPanel
        Inherits Panel

        Private ReadOnly _bar As New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Dock = DockStyle.Bottom, .Height = 12}
        Private Const Caption As String = "Por favor, espere"
        Private _description As String = "Cargando..."

        Public ReadOnly Property Appearance As New AppearanceObject

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
            Appearance.Attach(Me)
            Controls.Add(_bar)
        End Sub

        Public Property Description As String
            Get
                Return _description
            End Get
            Set(value As String)
                _description = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using bold As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, Caption, bold, New Point(4, 4), ForeColor)
                TextRenderer.DrawText(e.Graphics, _description, Font, New Point(4, 8 + bold.Height), ForeColor)
            End Using
        End Sub
    End Class

End Namespace
