Imports DevExpress.XtraBars
Imports Newtonsoft.Json.Linq

''' <summary>Jobs 8, 9 and 10: the main window, its Empresas tab and closing it.</summary>
Public Class VentanaPrincipalTests

    <Fact>
    Public Sub LaVentanaAbreEmpresasYMuestraElServidor()
        IniciarServicio(False)
        Dim app As New App
        Dim dr = app.NuevoTraspasoAsync().Result
        Dim vistos = EnSta(Sub()
            Dim f As New MainForm(dr, False, app)
            f.Show()
            Assert.Equal("Empresas", f.XtraTabControlPestañas.SelectedTabPage.Name)
            Esperar(Function() f.BarStaticItemFecha.Caption <> "Fecha")
            Assert.InRange(Date.Parse(f.BarStaticItemFecha.Caption), Date.Now.AddMinutes(-1), Date.Now)
            Assert.Equal(" 01234 Servidor: localhost\CLUB (v. 15.0.2000.5) ", f.BarStaticItemServidor.Caption)
            Assert.False(f.BarButtonItemSeleccionarServidorSQL.Enabled)
            ' The About group is on no ribbon page: a link of its own raises the click.
            Dim enlace As New Ribbon.RibbonStatusBar
            enlace.ItemLinks.Add(f.BarButtonItemAcercade)
            enlace.Items(0).PerformClick()
            ' The close button in the tabs' header closes the selected tab.
            Call New Raton().Pulsar(f.Controls.OfType(Of Label).Single(Function(l) l.Visible AndAlso l.Text = "x"))
            Assert.Equal(1, f.XtraTabControlPestañas.TabPages.Count)
            Pulsar(f, f.BarButtonItemSalir)
            Esperar(Function() Not f.Visible)
        End Sub, Aceptar("frmAcercade"))
        Assert.Contains("frmAcercade: Acerca de", vistos)
    End Sub

    <Fact>
    Public Sub LaPestañaEmpresasSeleccionaTraspasaYMuestraElProgreso()
        Dim servicio = IniciarServicio(False)
        Dim app As New App
        Dim dr = app.NuevoTraspasoAsync().Result
        ' The wait dialog's messages, in the order they were shown.
        Dim textos As New Collections.Concurrent.ConcurrentQueue(Of String)
        Dim esperados = {"Iniciando la exportación...", "Iniciando la importación..."}
        Dim vistos = EnSta(Sub()
            Dim f As New MainForm(dr, False, app)
            f.Show()
            Threading.SynchronizationContext.SetSynchronizationContext(New Contexto With {.f = f})
            Dim c = f.XtraTabControlPestañas.TabPages("Empresas").Controls.OfType(Of frmGesClubConsultas).Single()
            Dim filas = Function() CType(c.BindingSource1.DataSource, DataTable).Select()
            Dim marcadas = Function() filas().Count(Function(x) x("SELECCIONADA"))
            Assert.Equal({"00012", "00015", "00020", "00031"}, filas().Select(Function(x) x("CODIGO").ToString()))
            Assert.Equal(0, marcadas())
            Assert.Equal(Enumerable.Range(2019, Date.Now.Year - 2018).Select(Function(y) y.ToString()), c.RepositoryItemComboBox2.Items.Select(Function(y) y.ToString()))
            Pulsar(c, c.BarButtonItemSeleccionarTodos)
            Assert.Equal(4, marcadas())
            Pulsar(c, c.BarButtonItemSeleccionarTodos)
            Assert.Equal(0, marcadas())
            Pulsar(c, c.BarButtonItemTraspasar)
            filas()(0)("SELECCIONADA") = True
            Pulsar(c, c.BarButtonItemActualizar)
            Assert.Equal(0, marcadas())
            filas()(0)("SELECCIONADA") = True
            Pulsar(c, c.BarButtonItemTraspasar)
            Esperar(Function() c.GridViewDefault.Columns("ACTUAL_UPLOAD").Visible)
            ' The timer follows the uploads: the documents row (5 images) and 00012 (10 databases).
            Esperar(Function() filas().All(Function(x) x("TOTAL") > 0 AndAlso x("PARCIAL_UPLOAD") = x("TOTAL")), 180)
            Assert.Equal({5, 10}, filas().Select(Function(x) CInt(x("TOTAL"))))
            ' The service's later steps on the queue: databases restored, then fiscal years and
            ' payrolls exported, then companies imported; the timer's ticks update the wait dialog.
            Dim subida = Guardada(servicio.Migraciones.Migrations.Single().ID)
            Dim empresas = subida.GetCompaniesRows()
            Dim etapas = {
                subida.GetDatabasesCDARows().Select(Function(x) ("DatabasesCDA", x.ID, 4)),
                empresas.SelectMany(Function(x) x.GetFiscalYearsRows()).Select(Function(x) ("FiscalYears", x.ID, 5)).Concat(empresas.SelectMany(Function(x) x.GetPayrollsRows()).Select(Function(x) ("Payrolls", x.ID, 4))),
                empresas.Select(Function(x) ("Companies", x.ID, 3))}
            Dim envios = Task.Run(Sub()
                For i = 0 To 2
                    For Each fila In etapas(i)
                        Enviar(subida.ID, fila.Item1, fila.Item2, fila.Item3)
                    Next
                    If i < 2 AndAlso Not Threading.SpinWait.SpinUntil(Function() textos.Contains(esperados(i)), 60000) Then Throw New TimeoutException(esperados(i))
                Next
            End Sub)
            Esperar(Function() envios.IsCompleted AndAlso Not Application.OpenForms.OfType(Of WaitForm).Any(), 120)
            envios.Wait()
            ' The window goes on: later ticks show a database sent back to RestoreCDA.
            Dim fila00012 = filas().Single(Function(x) x("CODIGO").ToString() = "00012")
            Dim restauradas = CInt(fila00012("PARCIAL_RESTORE"))
            Enviar(subida.ID, "DatabasesCDA", subida.GetDatabasesCDARows().First(Function(x) x.Name.Contains("00012")).ID, 3)
            Esperar(Function() fila00012("PARCIAL_RESTORE") = restauradas - 1)
        End Sub, Function(f)
                     If TypeOf f Is WaitForm AndAlso textos.LastOrDefault() <> CType(f, WaitForm).Message Then textos.Enqueue(CType(f, WaitForm).Message)
                     Return Aceptar("MessageBox")(f)
                 End Function)
        Assert.Single(vistos, Function(x) x.Contains("MessageBox"))
        Assert.Equal(esperados, textos)
        Dim m = Guardada(servicio.Migraciones.Migrations.Single().ID)
        Assert.Equal(MigrationState.Uploading, CType(m.State, MigrationState))
        Assert.Equal({"00012"}, m.GetCompaniesRows().Select(Function(x) x.Code))
        Escuchando(m.ID)
    End Sub

    <Fact>
    Public Sub LaPestañaReanudaLosEnviosYAvisaDelFinal()
        Dim servicio = IniciarServicio(False)
        Dim id = Añadir(servicio)
        Dim app As New App
        Dim dr = app.GetTraspasoAsync(id).Result
        ' Opened by Module1 (not from the wizard) while uploading: the pending database is sent.
        EnSta(Sub()
            Call New MainForm(dr, False, app).Show()
            Esperar(Function() Guardada(id).GetDatabasesCDARows()(0).State = DatabaseState.Uploading)
        End Sub)
        Assert.True(Contenedor(id).GetBlobClient("Empresas.bak.gz").Exists().Value)
        Escuchando(id)
        ' Completed at load: the end message.
        servicio.Migraciones.Migrations(0).State = MigrationState.Completed
        dr = app.GetTraspasoAsync(id).Result
        Dim vistos = EnSta(Sub() Call New MainForm(dr, True, app).Show(), Aceptar("MessageBox"))
        Assert.Contains("MessageBoxForm: ¡Atención!", vistos)
    End Sub

    <Fact>
    Public Sub CerrarConEnviosPendientesPreguntaYPausa()
        Dim id = Añadir(IniciarServicio(False))
        Dim app As New App
        Dim dr = app.GetTraspasoAsync(id).Result
        Dim respuesta = DialogResult.No
        Dim vistos = EnSta(Sub()
            Dim f As New MainForm(dr, True, app)
            f.Show()
            Pulsar(f, f.BarButtonItemSalir)
            Assert.True(f.Visible)
            respuesta = DialogResult.Yes
            Pulsar(f, f.BarButtonItemSalir)
            Esperar(Function() Not f.Visible)
        End Sub, Function(x) If(TypeOf x Is frmAvisoCierre, respuesta, CType(Nothing, DialogResult?)))
        Assert.Equal(2, vistos.Where(Function(x) x.StartsWith("frmAvisoCierre")).Count())
        Esperar(Function() Guardada(id).State = MigrationState.Paused)
    End Sub

    ' The user's migration on the service in Uploading, its Empresas database pending.
    Private Shared Function Añadir(servicio As ServicioWeb.Servidor) As Guid
        Dim id = Guid.NewGuid()
        SyncLock servicio.Migraciones
            servicio.Migraciones.ConvertToMigration(JArray.Parse($"[{{id:'{id}',cdauser:'01234',sqlserver:'localhost_CLUB',state:2,
                databasescda:[{{id:'{Guid.NewGuid()}',migrationid:'{id}',name:'Empresas',state:1}}]}}]"))
        End SyncLock
        Return id
    End Function

    ' The program's queue reader outlives the test and asks the service for its queue first, which
    ' creates it: one more call, answered after it, leaves none open when the next test stops the service.
    Private Shared Sub Escuchando(id As Guid)
        Esperar(Function() Cola(id).Exists().Value)
        Call New App().PrecioAsync("01234").Wait()
    End Sub

    Private Shared Function Aceptar(tipo As String) As Func(Of Form, DialogResult?)
        Return Function(f) If(f.GetType().Name.Contains(tipo), DialogResult.OK, CType(Nothing, DialogResult?))
    End Function

    ' Clicks the item's button where the ribbon or the bar shows it.
    Private Shared Sub Pulsar(raiz As Control, item As BarItem)
        Botones(raiz).First(Function(b) b.Text = item.Caption).PerformClick()
    End Sub

    Private Shared Function Botones(c As Control) As IEnumerable(Of ToolStripItem)
        Return If(TryCast(c, ToolStrip)?.Items.Cast(Of ToolStripItem), {}).Concat(c.Controls.Cast(Of Control).SelectMany(AddressOf Botones))
    End Function

    Private Class Raton
        Inherits Control
        Public Sub Pulsar(c As Control)
            InvokeOnClick(c, EventArgs.Empty)
        End Sub
    End Class

    ' Mono's WindowsFormsSynchronizationContext posts to the thread that made the first one, an
    ' earlier test's and gone: the program's awaits resume on the form's thread instead.
    Private Class Contexto
        Inherits Threading.SynchronizationContext
        Public f As Form
        Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
            f.BeginInvoke(d, state)
        End Sub
    End Class

End Class
