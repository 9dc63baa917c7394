Imports System.IO
Imports System.Text
Imports IXRIREN.Common
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Module Module1

    ''' <summary>
    ''' The crash handler reads this value too, so it is only usable once Main has found or created
    ''' the transfer.
    ''' </summary>
    Private idTraspaso As Guid?

    <STAThread>
    Sub Main()

        'No permitimos abrir otra instancia del programa.
        Dim processes = Process.GetProcesses
        ' The count includes this process, so anything above one means another copy is already
        ' running. The check depends on the executable keeping this name.
        If processes.Where(Function(x) x.ProcessName.ToUpper = "IXRIREN.EXPORTACION").Count > 1 Then
            App.WriteLine("--- Cancelado. La aplicación ya estaba iniciada  ---")
            Exit Sub
        End If

        ' Añadimos el evento
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CapturarCrashGlobal

        ' This is a relative path, so the file is written to the working directory rather than
        ' beside the executable.
        Dim logFile As New TextWriterTraceListener("IXRIREN.Exportacion.log.txt")
        Trace.Listeners.Add(logFile)
        ' AutoFlush makes each line reach the file even if the process dies straight after.
        Trace.AutoFlush = True

        App.WriteLine("--- Aplicación Iniciada ---")

        ' Buscamos si existe un traspaso activo.
        Dim myApp = New App
        ' No form exists yet, so startup blocks here until the service answers.
        idTraspaso = myApp.ExisteTraspasoActivoAsync.ConfigureAwait(False).GetAwaiter().GetResult()

        Dim drTraspaso As MigrationDataSet.MigrationsRow = Nothing
        If Not idTraspaso.HasValue Then
            ' No existe ningún traspaso, creamos uno.
            drTraspaso = myApp.NuevoTraspasoAsync.ConfigureAwait(False).GetAwaiter().GetResult()
            idTraspaso = drTraspaso.ID
        Else
            drTraspaso = myApp.GetTraspasoAsync(idTraspaso.Value).ConfigureAwait(False).GetAwaiter().GetResult()
        End If

        Dim formPantalla As DevExpress.XtraEditors.XtraForm
        ' Only the Wizard state reopens setup. Every other state goes to the main screen.
        If drTraspaso.State = MigrationState.Wizard Then
            formPantalla = New frmWizard(drTraspaso, myApp)
        Else
            formPantalla = New MainForm(drTraspaso, False, myApp)
        End If


        ' The application ends when this dialog closes.
        formPantalla.ShowDialog()

    End Sub

    ''' <summary>
    ''' Capturamos errores no esperados.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CapturarCrashGlobal(sender As Object, e As UnhandledExceptionEventArgs)
        Dim ex = DirectCast(e.ExceptionObject, Exception)

        ' 1. Obtenemos el usuario
        Dim usr = New Usuario
        Dim userName As String = usr.Code

        ' Si el error es un problema de conexión con la red
        ' se avisa al usuario y luego se cierra el programa.
        If TypeOf e.ExceptionObject Is Net.Http.HttpRequestException Then
            Using myFormulario As New frmErrorEnviar(frmErrorEnviar.Tipo.ServicioNoDisponible, userName)
                myFormulario.ShowDialog()
            End Using
        Else
            ' Cualquier otro error se guarda en un archivo de traza y, si el traspaso
            ' existe, también en la BBDD, para intentar arreglarlo luego.
            GuardarErrorEnArchivo(ex)
        End If

    End Sub

    ''' <summary>
    ''' Guarda el error en un archivo de texto almacenado en el disco duro encapsulado en el
    ''' "try" para seguridad total, asegurando que no quede ninguna excepción sin controlar.
    ''' </summary>
    ''' <param name="ex">Excepción generada.</param>
    Private Sub GuardarErrorEnArchivo(ex As Exception)
        Dim rutaLog As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "crash_log.txt")

        Try
            Using sw As New StreamWriter(rutaLog, True)
                Dim sb As New StringBuilder
                sb.AppendLine("=========================================================")
                sb.AppendLine($"¡CRASH DE CONSOLA DETECTADO! - {DateTime.Now}  {My.Application.Info.Version}")
                sb.AppendLine("=========================================================")
                sb.AppendLine($"Mensaje: {ex.Message}")
                sb.AppendLine($"Sitio del fallo: {ex.TargetSite.Name}")
                sb.AppendLine("Detalles técnicos (Stack Trace):")
                sb.AppendLine(ex.StackTrace)
                sb.AppendLine(New String("-"c, 57))
                sb.AppendLine()

                sw.WriteLine(sb.ToString())

                ' Guardamos el error en la BBDD
                Dim migDataSet = New MigrationDataSet
                Dim wb = New ClienteServicioWeb
                ' If the crash happens before idTraspaso is set, this throws and the Catch
                ' swallows it. The file entry has already been written.
                Dim json As JArray = JsonConvert.DeserializeObject(wb.GET_Traspasos_PorID_Async(idTraspaso.Value).GetAwaiter().GetResult())
                Dim drTraspaso As MigrationDataSet.MigrationsRow = migDataSet.ConvertToMigration(json).FirstOrDefault
                If drTraspaso IsNot Nothing Then
                    ' Only states up to Check are overwritten with ErrorEnConsola. Later states
                    ' keep their value but still receive the log.
                    If drTraspaso.State <= MigrationState.Check Then
                        wb.PUT_Traspasos_Async(idTraspaso.Value, MigrationState.ErrorEnConsola).ConfigureAwait(False).GetAwaiter().GetResult()
                    End If
                    wb.POST_Log_Async(idTraspaso.Value, idTraspaso, MessageState.Failed, sb.ToString()).ConfigureAwait(False).GetAwaiter().GetResult()
                End If

            End Using
        Catch
            ' Silencio absoluto si no se puede escribir el log (permisos, etc.)
        End Try
    End Sub

End Module
