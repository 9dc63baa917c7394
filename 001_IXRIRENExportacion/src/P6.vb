''' <summary>
''' Marked obsolete, this class only builds its designer-created controls when constructed and adds
''' no behaviour of its own.
''' </summary>
<Obsolete>
Public Class P6

#Region "Variables"


#End Region

#Region "Propiedades"


#End Region

#Region "Eventos"

    ''' <summary>
    ''' Controls such as pnlFondo exist only after InitializeComponent runs, so any setup added here
    ''' must follow that call.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()


    End Sub

#End Region

#Region "Métodos"

#End Region

#Region "Eventos de Controles"

#End Region

    Private Sub pnlFondo_Paint(sender As Object, e As PaintEventArgs) Handles pnlFondo.Paint

    End Sub
End Class
