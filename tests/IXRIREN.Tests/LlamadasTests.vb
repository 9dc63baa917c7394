Imports System.IO.Compression
Imports Azure.Storage.Queues
Imports Newtonsoft.Json.Linq

''' <summary>Job 13, the public calls, and the rules of App's company list and progress counts.</summary>
Public Class LlamadasTests

    <Fact>
    Public Sub LasLlamadasDeApp()
        ' With the seed of no migrations the check finds nothing. The second service's seed holds
        ' a Wizard migration of user 01234, and the stub's Exists route matches any held migration
        ' of that user and server whatever its state, so the same App object then answers True.
        IniciarServicio(False)
        Dim app As New App
        Assert.False(app.ExisteTraspasoActivo().Result)
        IniciarServicio()
        Assert.True(app.ExisteTraspasoActivo().Result)
        Assert.Equal(49.9, app.PrecioAsync("01234").Result)
        Assert.Equal("15.0.2000.5", app.GetVersion())
        Assert.Equal(2019, app.GetMinimoEjercicio())
        Datos(Sub(j) j("sys.databases") = New JArray())
        Assert.Equal(2017, app.GetMinimoEjercicio())
        Dim id As New Guid(IdWizard)
        ' Guardada copies the service's migrations under its lock, so this reads the state that
        ' the Pause call left on the service side.
        app.Pause(app.GetTraspasoAsync(id).Result).Wait()
        Assert.Equal(MigrationState.Paused, CType(Guardada(id).State, MigrationState))
        Dim ruta = Path.GetTempFileName()
        File.WriteAllText(ruta, "copia")
        ' ComprimirBackup removes the source file and leaves only its gzip copy, which is read
        ' back below.
        app.ComprimirBackup(ruta, ruta & ".gz")
        Assert.False(File.Exists(ruta))
        Assert.Equal("copia", New StreamReader(New GZipStream(File.OpenRead(ruta & ".gz"), CompressionMode.Decompress)).ReadToEnd())
        Assert.Equal("DATOS_COMPANIA Gestion N", app.RemoverTildes("DATOS_COMPAÑÍA Gestión Ñ"))
        Assert.Null(app.RemoverTildes(Nothing))
    End Sub

    ' The calls that no job makes, and those whose answers the jobs do not show; the rest run in the jobs' tests.
    <Fact>
    Public Sub ElClienteLlamaAlServicio()
        Dim servicio = IniciarServicio(False)
        Dim c As New ClienteServicioWeb
        ' A backslash becomes an underscore, and the space and slash are percent-escaped. The
        ' stub's Limpio undoes the escaping and maps backslashes the same way, so both forms of a
        ' server name compare equal.
        Assert.Equal("SRV_SQL%202019%2F1", ClienteServicioWeb.Sanitize("SRV\SQL 2019/1"))
        Dim js = GetType(ClienteServicioWeb).GetMethod("CreateJavaScriptSerializer").Invoke(Nothing, Nothing)
        ' The 4,000,000 characters plus the two quotes give 4,000,002, so the serializer's length
        ' limit must be above JavaScriptSerializer's default of 2,097,152 characters, which would
        ' throw here.
        Assert.Equal(4000002, js.Serialize(New String("a"c, 4000000)).Length)
        ' No held row has this random ID, so the stub answers 404 and the call gives False.
        Assert.False(c.PUT_Database_Async(Guid.NewGuid(), DatabaseState.Uploading).Result)
        Dim id = Guid.NewGuid()
        Assert.True(c.POST_Log_Async(id, Nothing, MessageState.Failed, "fallo").Result.IsSuccessStatusCode)
        Assert.Equal("fallo", servicio.Logs(0)("detail").ToString())
        ' The stub names the container and the queue after the lower-cased ID, which is what
        ' Guid.ToString gives, and the SAS query follows it after the question mark.
        Assert.Contains($"/{id}?", c.GET_TransferManagement_Write_Async(id).Result)
        Assert.Contains($"/{id}?", c.GET_QueueMessage_PorIDTraspaso_Async(id).Result)
        ' A message read from the queue is deleted once.
        Dim cola As New QueueClient(New Uri(JObject.Parse(c.GET_Mensajes_PorIDTraspaso_Async(id).Result)("destinationUrl").ToString()))
        Enviar(id, "Migrations", id, 4)
        Dim mensaje = cola.ReceiveMessage().Value
        ' The first delete gets the stub's 204. The second fails in Azurite because the message is
        ' gone, and the stub passes that failure's status on, so the call gives False.
        Assert.True(c.DELETE_Messages_Async(id, mensaje.MessageId, mensaje.PopReceipt).Result)
        Assert.False(c.DELETE_Messages_Async(id, mensaje.MessageId, mensaje.PopReceipt).Result)
    End Sub

    <Fact>
    Public Sub LaVentanaYLosDialogos()
        IniciarServicio(False)
        Dim vistos = EnSta(Sub()
            Dim f As New MainForm(Nothing, False, Nothing)
            f.XtraTabControlPestañas.TabPages.Add("Empresas", "")
            f.XtraTabControlPestañas.TabPages.Add("Otra", "")
            ' Tabs added by key take that key as their Name. Of these, only the home tab and
            ' Empresas stay.
            f.CerrarPestañasYCambiarEmpresa()
            Assert.Equal({"XtraTabPageInicio", "Empresas"}, f.XtraTabControlPestañas.TabPages.Cast(Of TabPage).Select(Function(p) p.Name))
            MainForm.IniciarNavegador(f.WebBrowser, "Pruebas")
            ' The answer function clicks Siguiente and returns Nothing, so the OK comes from the
            ' form's own button, not from the timer.
            Assert.Equal(DialogResult.OK, New frmAvisoPostTraspaso().ShowDialog())
            Dim espera As New WaitForm With {.Message = "Iniciando..."}
            espera.Show()
            Assert.True(f.FormularioAbierto("WaitForm"))
            espera.Close()
            Assert.False(f.FormularioAbierto("WaitForm"))
        End Sub, Function(x)
            If TypeOf x Is frmAvisoPostTraspaso Then CType(x, frmAvisoPostTraspaso).ButtonSiguiente.PerformClick()
            Return Nothing
        End Function)
        Assert.Contains(vistos, Function(x) x.StartsWith("frmAvisoPostTraspaso"))
    End Sub

    ' Counts per state of each company and of the images, the same after the IDs change (CDAMigrationDataSet).
    <Fact>
    Public Sub GetStatusCuentaPorEstadoAunqueCambienLosIds()
        IniciarServicio(False)
        Dim ds As New CDAMigrationDataSet
        Dim m As MigrationDataSet.MigrationsRow = ds.Migrations.Rows.Add(Guid.NewGuid())
        ' a keeps only the company's ID value, while b keeps the typed row so that its ID can be
        ' changed below.
        Dim a = ds.Companies.Rows.Add(Guid.NewGuid(), m.ID, "00012", Nothing, Nothing, 3)("ID")
        Dim b As MigrationDataSet.CompaniesRow = ds.Companies.Rows.Add(Guid.NewGuid(), m.ID, "00015", Nothing, Nothing, 1)
        For Each x In {"Club_00012_2024 2", "Club_00012_2025 4", "NOMINAS_00012_2024 1", "Club_00015_2023 3", "Empresas 1"}
            ds.DatabasesCDA.Rows.Add(Guid.NewGuid(), m.ID, x.Split(" "c)(0), x.Split(" "c)(1))
        Next
        ds.FiscalYears.Rows.Add(Guid.NewGuid(), a, 2023, 5)
        ds.FiscalYears.Rows.Add(Guid.NewGuid(), a, 2024, 1)
        ds.FiscalYears.Rows.Add(Guid.NewGuid(), b.ID, 2024, 5)
        For Each s In {4, 6} : ds.Payrolls.Rows.Add(Guid.NewGuid(), a, s) : Next
        For Each s In {1, 2, 3, 2} : ds.Images.Rows.Add(Guid.NewGuid(), m.ID, "A.000", "IMAGENES", s) : Next
        Dim texto = Function(i As StatusItem) $"{i.Total}:{String.Join(",", i.Actual.OrderBy(Function(k) k.Key).Select(Function(k) k.Value))}"
        Dim estado = Function()
            Dim s = New App().GetStatus(m)
            Return String.Join(" ", {"00012", "00015"}.SelectMany(Function(e) {s.StatusBaseDatos(e), s.StatusEjercicios(e), s.StatusNominas(e), s.StatusEmpresa(e)}).Concat({s.StatusImagenes}).Select(texto))
        End Function
        ' Each item is the Total and then a count per state in key order, zeros included. For
        ' 00012's databases the states 2, 4 and 1 give 3:1,1,0,1, and the Empresas database counts
        ' for neither company. The four images with states 1, 2, 3 and 2 give 4:1,2,1.
        Const Esperado = "3:1,1,0,1 2:1,0,0,0,1 2:0,0,0,1,0,1 1:0,0,1 1:0,0,1,0 1:0,0,0,0,1 0:0,0,0,0,0,0 1:1,0,0 4:1,2,1"
        Assert.Equal(Esperado, estado())
        ' Changing the migration's ID and one company's ID must leave every count unchanged.
        m.ID = Guid.NewGuid()
        b.ID = Guid.NewGuid()
        Assert.Equal(Esperado, estado())
    End Sub

    <Fact>
    Public Sub GetEmpresasMarcaSeleccionInactivasYDañadas()
        IniciarServicio()
        Dim app As New App
        Dim dr = app.GetTraspasoAsync(New Guid(IdWizard)).Result
        Dim columna = Function(nombre As String) app.GetEmpresas(dr).Select().Select(Function(x) x(nombre).ToString())
        ' No companies in the migration: all listed, none selected, the damaged one marked.
        Assert.Equal({"00012", "00015", "00020", "00031"}, columna("CODIGO"))
        Assert.Equal({"False", "False", "False", "False"}, columna("SELECCIONADA"))
        Assert.Equal({"False", "False", "False", "True"}, columna("CORRUPTA"))
        ' In the unchanged data, 00020 is already inactive for LAB and EST.
        Assert.Equal({"", "", "LAB, EST", ""}, columna("INACTIVAEN"))
        ' Inactive in GesClub with accounting: CONT; inactive in payroll only: LAB.
        Datos(Sub(j)
            ' Going by the result below, entry 3, now inactive in GesClub, shows CONT, and entry
            ' 1, no longer activated for payroll, shows LAB. 00020 keeps its marks.
            j("Empresas.dbo.EmpresasGeneral")(3)("EmpresaInactivaGesClub") = True
            j("Empresas.dbo.EmpresasGeneral")(1)("ActivadaNominas") = False
        End Sub)
        Assert.Equal({"", "LAB", "LAB, EST", "CONT"}, columna("INACTIVAEN"))
        ' With companies: the documents row, then theirs; all selected but the damaged one.
        dr.Table.DataSet.Tables("Companies").Rows.Add(Guid.NewGuid(), dr.ID, "00012")
        ' The first row has no code and is the documents row. 00031 is left unselected because it
        ' is the damaged one.
        dr.Table.DataSet.Tables("Companies").Rows.Add(Guid.NewGuid(), dr.ID, "00031")
        Dim filas = app.GetEmpresas(dr).Rows.Cast(Of DataRow).Select(Function(x) $"{x("CODIGO")} {x("NOMBRE")} {x("SELECCIONADA")}")
        Assert.Equal({" Gestión documental True", "00012 Asesoría Ejemplo SL True", "00031 Distribuciones Demo SL False"}, filas)
    End Sub

    ' Changes the SQL Server stand-in's data (IniciarServicio restores it).
    Private Shared Sub Datos(cambio As Action(Of JObject))
        ' IniciarServicio writes back the data read at start, so these changes last only until the
        ' next test starts a service.
        Dim ruta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sqlserver.json")
        Dim j = JObject.Parse(File.ReadAllText(ruta))
        cambio(j)
        File.WriteAllText(ruta, j.ToString())
    End Sub

End Class
