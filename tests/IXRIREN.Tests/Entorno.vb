Imports System.Threading
Imports Azure.Storage
Imports Azure.Storage.Blobs
Imports Azure.Storage.Queues
Imports ServicioWeb

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the web-service stand-in on 127.0.0.1, the program's settings pointed at
''' it, the SQL Server stand-in's data in the run folder (stubs/test lays it out), Azurite, and forms
''' driven on an STA thread under Xvfb with their dialogs answered.
''' </summary>
Friend Module Entorno

    Public Const Usuario As String = "01234"
    Public Const Servidor As String = "localhost_CLUB"
    Public Const IdWizard As String = "5d0c3b7e-2f41-4a8e-9b6d-7c1e0f2a9d34"
    Private Const Puerto As Integer = 5081
    ' The service's key, encrypted as My.Settings.ApiKey with the signed assembly's public key.
    Private Const ApiKeyCifrada As String = "VNCN9IcIyBar0HuSP5wZMznK38bEsFpVq/s8W74xVIA="
    Private ReadOnly Cuenta As New StorageSharedKeyCredential("devstoreaccount1", "Eby8vdM02xNOcqFlqUwJPLlmEtlCDXJ1OUzFT50uSRZ6IFsuFq2UVErCz4I6tq/K1SZFPTOtr/KBHBeksoGMGw==")
    Private _servicio As Servidor
    Private ReadOnly Carpeta As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly DatosSql As String = File.ReadAllText(Path.Combine(Carpeta, "sqlserver.json"))

    ''' <summary>
    ''' Starts a new service from the sample seed (the user's migration in the Wizard state) or with
    ''' no migration, restores the SQL Server data and empties its journal.
    ''' </summary>
    Public Function IniciarServicio(Optional conWizard As Boolean = True) As Servidor
        _servicio?.Stop()
        Dim semilla = Path.Combine(Carpeta, "servicio.json")
        If Not conWizard Then
            semilla = Path.Combine(Carpeta, "servicio-vacio.json")
            File.WriteAllText(semilla, "{""prices"": {""01234"": 49.9}, ""migrations"": []}")
        End If
        _servicio = New Servidor(semilla, $"http://127.0.0.1:{Puerto}/api/v1/", "clave-local-de-pruebas")
        _servicio.Start()
        IXRIREN.Exportacion.My.MySettings.Default.ApiServer = _servicio.Prefijo
        IXRIREN.Exportacion.My.MySettings.Default.ApiKey = ApiKeyCifrada
        File.WriteAllText(Path.Combine(Carpeta, "sqlserver.json"), DatosSql)
        File.Delete(Path.Combine(Carpeta, "sqlserver.json.journal"))
        Return _servicio
    End Function

    ''' <summary>The migration as the service holds it now.</summary>
    Public Function Guardada(id As Guid) As MigrationDataSet.MigrationsRow
        SyncLock _servicio.Migraciones
            Dim ds As New MigrationDataSet
            ds.Merge(_servicio.Migraciones)
            Return ds.Migrations.First(Function(m) m.ID = id)
        End SyncLock
    End Function

    Public Function Contenedor(id As Guid) As BlobContainerClient
        Return New BlobContainerClient(New Uri($"http://127.0.0.1:10000/devstoreaccount1/{id}"), Cuenta)
    End Function

    Public Function Cola(id As Guid) As QueueClient
        Return New QueueClient(New Uri($"http://127.0.0.1:10001/devstoreaccount1/{id}"), Cuenta)
    End Function

    ''' <summary>A queue message as the service's processing sends it: Base64 of the JSON.</summary>
    Public Sub Enviar(id As Guid, tabla As String, fila As Guid, estado As Integer)
        Dim json = Newtonsoft.Json.JsonConvert.SerializeObject(New MessageState With {.TableName = tabla, .ID = fila, .State = estado})
        Cola(id).SendMessage(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(json)))
    End Sub

    ''' <summary>The rows of GetEmpresas with these codes, selected.</summary>
    Public Function Empresas(app As App, drTraspaso As MigrationDataSet.MigrationsRow, ParamArray codigos As String()) As DataRow()
        Return app.GetEmpresas(drTraspaso).Select().Where(Function(x) codigos.Contains(x("CODIGO").ToString())).ToArray()
    End Function

    ''' <summary>Waits for the condition, pumping the form messages when on a UI thread.</summary>
    Public Sub Esperar(condicion As Func(Of Boolean), Optional segundos As Integer = 60)
        Dim limite = DateTime.Now.AddSeconds(segundos)
        Do Until condicion()
            If DateTime.Now > limite Then Throw New TimeoutException("La condición no se cumplió a tiempo.")
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Runs the action on an STA thread. A timer answers each form that opens on top (message
    ''' boxes and dialogs) with what the answer function gives, or leaves it when that is Nothing;
    ''' Vistos lists what opened: the form's type name and its text.
    ''' </summary>
    Public Function EnSta(accion As Action, Optional respuesta As Func(Of Form, DialogResult?) = Nothing) As List(Of String)
        Dim vistos As New List(Of String)
        Dim fallo As Exception = Nothing
        Dim hilo As New Thread(Sub()
                                   Dim atendidos As New HashSet(Of Form)
                                   ' Mono's WindowsFormsSynchronizationContext posts through one static control made on
                                   ' the first UI thread: point it at this thread, or an Await in a form never resumes.
                                   Dim control As New Control
                                   control.CreateControl()
                                   GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, control)
                                   SynchronizationContext.SetSynchronizationContext(Nothing)
                                   Using reloj As New Windows.Forms.Timer With {.Interval = 100}
                                       AddHandler reloj.Tick, Sub()
                                                                  For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                                                      If f.Visible AndAlso atendidos.Add(f) Then vistos.Add($"{f.GetType().Name}: {f.Text}")
                                                                      Dim r = If(respuesta Is Nothing, Nothing, respuesta(f))
                                                                      If r.HasValue AndAlso f.Visible Then f.DialogResult = r.Value
                                                                  Next
                                                              End Sub
                                       reloj.Start()
                                       Try
                                           accion()
                                       Catch ex As Exception
                                           fallo = ex
                                       End Try
                                   End Using
                                   For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                       f.Dispose()
                                   Next
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.IsBackground = True
        hilo.Start()
        If Not hilo.Join(TimeSpan.FromMinutes(5)) Then Throw New TimeoutException("El formulario no terminó.")
        If fallo IsNot Nothing Then Throw New Exception(fallo.Message, fallo)
        Return vistos
    End Function

End Module
