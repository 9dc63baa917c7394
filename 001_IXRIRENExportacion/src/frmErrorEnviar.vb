' Shows a fixed error dialog when the data migration cannot start, and picks its texts from the
' Tipo passed to the constructor. Both constructors store the kind, the client code and the user,
' then fill the labels once through SetTexto, so the text does not change after construction.
' Closing the form, by the button or any other way, sends a failure log for the SqlServer kind and
' then ends the whole application.
Imports System.Text
Imports IXRIREN.Exportacion.Exportar

Public Class frmErrorEnviar

    ''' <summary>
    ''' Chooses which set of messages SetTexto writes and whether closing the form sends a failure
    ''' log, which only SqlServer does.
    ''' </summary>
    Enum Tipo
        Inicio
        SqlServer
        ServicioNoDisponible
        MigracionDuplicada
    End Enum

    Private _tipo As Tipo
    ''' <summary>
    ''' Client code, shown only in the Inicio message and only when it is not empty.
    ''' </summary>
    Private _codigo As String
    ''' <summary>
    ''' Placed into the SqlServer failure log text when the form closes.
    ''' </summary>
    Private _CDAUser As String

    Public Sub New(ByVal tipo As Tipo, ByVal codigo As String, CDAUser As String)
        InitializeComponent()
        _tipo = tipo
        _codigo = codigo
        _CDAUser = CDAUser
        SetTexto()
    End Sub

    ''' <summary>
    ''' Overload without a client code; the empty string it passes means the Inicio message adds no
    ''' code line.
    ''' </summary>
    Public Sub New(ByVal tipo As Tipo, CDAUser As String)
        Me.New(tipo, "", CDAUser)
    End Sub

    ''' <summary>
    ''' Fills the three labels from the kind, reusing one StringBuilder in each case by setting
    ''' Length to zero between labels. AppendLine leaves a trailing newline in the label texts, and
    ''' only the window title trims it.
    ''' </summary>
    Private Sub SetTexto()
        Select Case _tipo
            Case Tipo.Inicio
                Dim sb As New StringBuilder()
                ' Every kind uses the same heading; only the body labels and the title differ.
                sb.Append("<b>No se ha podido iniciar la migración de tu software.</b>")
                lblAviso1.Text = sb.ToString()

                sb.Length = 0
                sb.AppendLine("Ha ocurrido un inconveniente al intentar comenzar la transferencia de tus datos.")
                sb.AppendLine("Para ayudarte a iniciar el proceso correctamente, por favor ponte en contacto con nuestro equipo de implantaciones:")
                LabelControl4.Text = sb.ToString()

                sb.Length = 0
                sb.AppendLine("Nuestro equipo revisará tu caso de inmediato para guiarte en el inicio de la migración.")
                sb.AppendLine()
                '14/01/2022 Añadimos al mensaje de error el código del cliente
                If Not String.IsNullOrEmpty(_codigo) Then
                    sb.AppendLine(String.Format("Código = {0}", _codigo))
                    ' Grows the form by 30 pixels to fit the extra code line, so the dialog is
                    ' taller only when a code was given.
                    Height = Height + 30
                End If

                ' The Inicio case does not set the window title, unlike the other three kinds.
                LabelControl1.Text = sb.ToString()
            Case Tipo.SqlServer
                Dim sb As New StringBuilder()
                sb.Append("<b>No se ha podido iniciar la migración de tu software.</b>")
                lblAviso1.Text = sb.ToString()

                sb.Length = 0
                sb.AppendLine("Ha ocurrido un inconveniente al intentar comenzar la transferencia de tus datos por la versión de su base de datos.")
                sb.AppendLine("Para ayudarte a iniciar el proceso correctamente, por favor ponte en contacto con nuestro equipo de implantaciones:")

                LabelControl4.Text = sb.ToString()
                sb.Length = 0
                sb.AppendLine("Nuestro equipo revisará tu caso de inmediato para guiarte en el inicio de la migración.")

                LabelControl1.Text = sb.ToString()

                sb.Length = 0
                sb.AppendLine("IXRIREN ERP Despachos - Asistente de migración de datos")

                Me.Text = sb.ToString().TrimEnd()
            Case Tipo.ServicioNoDisponible
                Dim sb As New StringBuilder()
                sb.Append("<b>No se ha podido iniciar la migración de tu software.</b>")
                lblAviso1.Text = sb.ToString()

                sb.Length = 0
                sb.AppendLine("Estamos actualizando el servicio, vuelva a intentarlo más tarde.")
                sb.AppendLine("Si necesitas ayuda, por favor ponte en contacto con nuestro equipo de implantaciones:")

                LabelControl4.Text = sb.ToString()
                sb.Length = 0
                sb.AppendLine("Nuestro equipo revisará tu caso de inmediato para guiarte en el inicio de la migración.")

                LabelControl1.Text = sb.ToString()

                sb.Length = 0
                sb.AppendLine("IXRIREN ERP Despachos - Asistente de migración de datos")

                Me.Text = sb.ToString().TrimEnd()
            Case Tipo.MigracionDuplicada
                Dim sb As New StringBuilder()
                sb.Append("<b>No se ha podido iniciar la migración de tu software.</b>")
                lblAviso1.Text = sb.ToString()

                sb.Length = 0
                sb.AppendLine("Hemos detectado una migración activa para su código de cliente.")
                sb.AppendLine("Si necesitas ayuda, por favor ponte en contacto con nuestro equipo de implantaciones:")

                LabelControl4.Text = sb.ToString()
                sb.Length = 0
                sb.AppendLine("Nuestro equipo revisará tu caso de inmediato para guiarte.")

                LabelControl1.Text = sb.ToString()

                sb.Length = 0
                sb.AppendLine("IXRIREN ERP Despachos - Asistente de migración de datos")

                Me.Text = sb.ToString().TrimEnd()
        End Select
    End Sub

    Private Sub ButtonSiguiente_Click(sender As Object, e As EventArgs) Handles ButtonSiguiente.Click
        ' Closing raises Form_Closed, which logs if needed and exits the application.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Async Sub so the log post can be awaited. For SqlServer, Application.Exit runs only after
    ''' that await completes, and for every other kind it runs at once.
    ''' </summary>
    Private Async Sub Form_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Dim GesClubWeb As New ClienteServicioWeb
        Dim App As New App
        Select Case _tipo
            Case Tipo.SqlServer
                ' Passes Guid.Empty and Nothing as the first two arguments, with a message built
                ' from the user and the App.GetVersion result.
                Await GesClubWeb.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, String.Format("Error al iniciar la migración del {0} por versión de SQL Server, Version {1} ", _CDAUser, App.GetVersion()))
        End Select
        Application.Exit()
    End Sub
End Class
