Imports System.Net.Http
Imports System.Reflection
Imports System.Threading
Imports Newtonsoft.Json.Linq

''' <summary>Jobs 1 (start), 11 (errors) and 12 (repair data).</summary>
Public Class InicioTests

    Private ReadOnly Carpeta As String = AppDomain.CurrentDomain.BaseDirectory

    ' Answers the forms of that type with OK and records their texts.
    Private Shared Function Responder(tipo As String, Optional textos As List(Of String) = Nothing) As Func(Of Form, DialogResult?)
        Return Function(f)
                   If f.GetType().Name <> tipo Then Return Nothing
                   Dim e = TryCast(f, frmErrorEnviar)
                   If e IsNot Nothing Then textos?.Add(e.lblAviso1.Text & e.LabelControl4.Text & e.LabelControl1.Text)
                   Return DialogResult.OK
               End Function
    End Function

    ' Main as the exe runs it, answering the window it opens and the error dialog; its trace
    ' listener is closed afterwards so that the log can be read.
    Private Shared Function Arrancar(forma As String, Optional antes As Action = Nothing, Optional textos As List(Of String) = Nothing) As List(Of String)
        Dim errores = Responder("frmErrorEnviar", textos)
        Try
            Return EnSta(Sub()
                             antes?.Invoke()
                             Module1.Main()
                         End Sub, Function(f) If(errores(f), Responder(forma)(f)))
        Finally
            For Each l In Trace.Listeners.OfType(Of TextWriterTraceListener)().ToList()
                Trace.Listeners.Remove(l)
                l.Close()
            Next
        End Try
    End Function

    <Fact>
    Public Sub MainAbreElAsistenteOLaVentanaPrincipal()
        Dim traza = Path.Combine(Environment.CurrentDirectory, "IXRIREN.Exportacion.log.txt")
        File.Delete(traza)
        IniciarServicio()
        Assert.Contains(Arrancar("frmWizard"), Function(x) x.StartsWith("frmWizard"))
        Assert.Contains("Aplicación Iniciada", File.ReadAllText(traza))

        ' No migration: a new one is built (Pending, not Wizard) and the main window opens.
        Dim servicio = IniciarServicio(False)
        Assert.Contains(Arrancar("MainForm"), Function(x) x.StartsWith("MainForm"))
        Dim nueva = New App().NuevoTraspasoAsync().Result
        Assert.Equal(2019, nueva.FiscalYearFrom)
        Assert.Equal(49.9, nueva.Price)
        Assert.Equal(MigrationState.Pending, CType(nueva.State, MigrationState))
        Assert.Equal("Asesoría Ejemplo S.L.", nueva.Name)
        Assert.Equal("oficina@asesoria-ejemplo.example", nueva.Email)

        ' A server newer than the setting: the SqlServer dialog, its log, and closing it exits.
        ' Main is awaited a minute at most: a stuck UI thread is let go so that the run can end.
        Dim ajustes = IXRIREN.Exportacion.My.MySettings.Default
        Dim version = ajustes.SQLServerProductVersion
        ajustes.SQLServerProductVersion = "15.0.0.0"
        Dim hiloUi As Thread = Nothing
        Dim textos As New List(Of String)
        Dim arranque = Task.Run(Sub() Arrancar("MainForm", Sub() hiloUi = Thread.CurrentThread, textos))
        Dim terminado = arranque.Wait(TimeSpan.FromSeconds(60))
        ajustes.SQLServerProductVersion = version
        If Not terminado Then hiloUi.IsBackground = True
        Assert.Contains("por la versión de su base de datos", textos.Single())
        Assert.Contains(servicio.Logs, Function(l) l("detail").ToString().Contains("versión de SQL Server"))
        Assert.True(terminado, "Main se queda bloqueado tras el aviso de SQL Server.")
    End Sub

    <Fact>
    Public Sub UnFalloAvisaOQuedaAnotadoYNotificado()
        Dim servicio = IniciarServicio()
        Dim id As New Guid(IdWizard)
        Dim modulo = GetType(App).Assembly.GetType("IXRIREN.Exportacion.Module1")
        modulo.GetField("idTraspaso", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, id)
        Dim manejador = modulo.GetMethod("CapturarCrashGlobal", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim fallar = Sub(ex As Exception) manejador.Invoke(Nothing, {AppDomain.CurrentDomain, New UnhandledExceptionEventArgs(ex, False)})
        Dim registro = Path.Combine(Carpeta, "crash_log.txt")
        File.Delete(registro)

        ' Service unreachable: the ServicioNoDisponible dialog, nothing written.
        Dim textos As New List(Of String)
        Dim vistos = EnSta(Sub() fallar(New HttpRequestException("sin servicio")), Responder("frmErrorEnviar", textos))
        Assert.Contains(vistos, Function(x) x.StartsWith("frmErrorEnviar"))
        Assert.Contains("Estamos actualizando el servicio", textos.Single())
        Assert.False(File.Exists(registro))

        ' Any other crash: the file, ErrorEnConsola while up to Check, and the log in every state.
        fallar(Record.Exception(Sub() Throw New InvalidOperationException("fallo de prueba")))
        Assert.Contains("fallo de prueba", File.ReadAllText(registro))
        Assert.Equal(MigrationState.ErrorEnConsola, CType(Guardada(id).State, MigrationState))
        SyncLock servicio.Migraciones
            servicio.Migraciones.Migrations.First().State = MigrationState.Completed
        End SyncLock
        fallar(Record.Exception(Sub() Throw New InvalidOperationException("otro fallo")))
        Assert.Equal(MigrationState.Completed, CType(Guardada(id).State, MigrationState))
        Assert.Equal(2, servicio.Logs.Where(Function(l) CInt(l("logType")) = 1 AndAlso l("migrationID").ToString() = IdWizard AndAlso l("detail").ToString().Contains("fallo")).Count())

        ' The other dialogs' texts; closing the SqlServer one posts a log and exits, so it comes last.
        textos.Clear()
        EnSta(Sub()
                  For Each t In {frmErrorEnviar.Tipo.Inicio, frmErrorEnviar.Tipo.MigracionDuplicada, frmErrorEnviar.Tipo.SqlServer}
                      Using f As New frmErrorEnviar(t, "00099", Usuario)
                          f.ShowDialog()
                      End Using
                  Next
                  Esperar(Function() servicio.Logs.Count = 3)
              End Sub, Responder("frmErrorEnviar", textos))
        Assert.Contains("Código = 00099", textos(0))
        Assert.Contains("Hemos detectado una migración activa", textos(1))
        Assert.Contains("por la versión de su base de datos", textos(2))
        Assert.True(textos.All(Function(x) x.Contains("No se ha podido iniciar la migración")))
        Assert.Contains("versión de SQL Server", servicio.Logs.Last()("detail").ToString())
    End Sub

    <Fact>
    Public Sub RepararDatosEnviaLaCadenaYSigueTrasUnFallo()
        Dim servicio = IniciarServicio()
        Dim datos = Path.Combine(Carpeta, "sqlserver.json")
        Dim diario = datos & ".journal"
        Dim drTraspaso = New App().GetTraspasoAsync(New Guid(IdWizard)).Result

        ' A common database missing: it is created; the statements reach the server. The control
        ' table is empty, so the yearly databases of 00020 are classified into it.
        Dim estado = JObject.Parse(File.ReadAllText(datos))
        CType(estado("sys.databases"), JArray).Single(Function(d) d("name").ToString() = "Empresa_00020_Comun").Remove()
        CType(estado("Empresas.dbo.MiTablaControl"), JArray).Clear()
        File.WriteAllText(datos, estado.ToString())
        Call New App().RepairData(drTraspaso).Wait()
        Assert.Contains("Empresa_00020_Comun", File.ReadAllText(datos))
        Dim enviado = File.ReadAllText(diario)
        Assert.Contains("[Empresa_00015_Comun].dbo.Empresa", enviado)
        Assert.Contains("WHERE Codigo = '00015'", enviado)
        Assert.Contains("VALUES (@DbName, '00020'", enviado)
        Assert.Contains("INSERT INTO MonitoreoBackups.dbo.EstadoBasesDatos", enviado)
        Assert.Empty(servicio.Logs)

        ' No companies table: the selections fail, are logged as Failed, and the chain goes on.
        servicio = IniciarServicio()
        estado = JObject.Parse(File.ReadAllText(datos))
        estado.Remove("Empresas.dbo.EmpresasGeneral")
        File.WriteAllText(datos, estado.ToString())
        Call New App().RepairData(drTraspaso).Wait()
        Assert.Equal(5, servicio.Logs.Count)
        Assert.True(servicio.Logs.All(Function(l) CInt(l("logType")) = 1 AndAlso l("detail").ToString().StartsWith(Usuario & "=>")))
        Assert.Contains("INSERT INTO MonitoreoBackups.dbo.EstadoBasesDatos", File.ReadAllText(diario))
    End Sub

End Class
