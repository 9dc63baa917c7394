Imports System.IO.Compression
Imports System.Reflection

''' <summary>Jobs 3 to 7: the pre-start notice, the start, the uploads of databases and images, the queue.</summary>
Public Class TraspasoTests

    ' A migration with no wizard behind it (its own ID, so its own container and queue), started.
    Private Shared Function Iniciado(app As App, desde As Integer, ParamArray codigos As String()) As MigrationDataSet.MigrationsRow
        ' Creates a new migration, sets its first fiscal year and starts it with the companies
        ' chosen by code, always passing "00012" as the last argument to Iniciar. Blocking on
        ' Result hands back the started row, but any failure arrives wrapped in an
        ' AggregateException, so tests that expect a specific exception call Iniciar themselves
        ' with GetAwaiter().GetResult().
        Dim dr = app.NuevoTraspasoAsync().Result
        dr.FiscalYearFrom = desde
        Return app.Iniciar(dr, Empresas(app, dr, codigos), "00012").Result
    End Function

    <Fact>
    Public Sub ElAvisoMuestraLaPrediccionDelPlan()
        IniciarServicio()
        Dim app As New App
        Dim dr = app.GetTraspasoAsync(New Guid(IdWizard)).Result
        ' The first fiscal year limits which yearly databases go into the estimate; the assertion
        ' below expects 170 minutes, which is 2 × 60 + 50, hence "2 horas y 50 minutos".
        dr.FiscalYearFrom = 2022
        Dim texto As String = Nothing
        ' The first lambda runs the dialog; the second is handed each form that appears and
        ' returns Nothing to leave it alone or a DialogResult to answer it.
        EnSta(Sub()
                  Using f As New frmAvisoPreTraspaso(app, dr, Empresas(app, dr, "00012", "00020"), "00012")
                      Assert.Equal(DialogResult.OK, f.ShowDialog())
                  End Using
              End Sub, Function(f)
                           Dim aviso = TryCast(f, frmAvisoPreTraspaso)
                           ' Until the label holds the estimate with "minutos", the notice is left
                           ' alone; only then is the text kept and OK returned.
                           If aviso Is Nothing OrElse Not aviso.LabelControl6.Text.Contains("minutos") Then Return Nothing
                           texto = aviso.LabelControl6.Text
                           Return DialogResult.OK
                       End Function)
        ' 13 databases, 6 fiscal years, 2 payrolls, 5 images, 2 companies: 130 + 30 + 6 + 0 + 4 = 170 minutes.
        Assert.Equal("<b>2 horas y 50 minutos</b>", texto)
        ' The plan was built on a copy.
        Dim ds = CType(dr.Table.DataSet, MigrationDataSet)
        ' Adding the four counts lets a single assertion fail if any table of the row's own
        ' DataSet gained rows.
        Assert.Equal(0, ds.Companies.Count + ds.DatabasesCDA.Count + ds.Images.Count + ds.FiscalYears.Count)
    End Sub

    <Fact>
    Public Sub ComenzarIniciaElTraspasoYAbreLaVentanaPrincipal()
        IniciarServicio()
        Dim app As New App
        Dim id As New Guid(IdWizard)
        Dim drTraspaso = app.GetTraspasoAsync(id).Result
        Dim estado As Integer = -1
        Dim cerrando As Boolean
        Dim vistos = EnSta(Sub()
                               Dim w As New frmWizard(drTraspaso, app)
                               w.Show()
                               w.ButtonSiguiente.PerformClick()
                               w.ButtonSiguiente.PerformClick()
                               ' Without the terms accepted, Next stays on the same page, as
                               ' WizardTests shows.
                               w.P2.CheckBoxAceptoTerminosCondiciones.Checked = True
                               w.ButtonSiguiente.PerformClick()
                               ' Index 2 clears every selection, so the two companies must be
                               ' marked after this line, not before it.
                               w.P3.RadioGroupOpciones.SelectedIndex = 2
                               For Each x In CType(w.P3.BindingSource1.DataSource, DataTable).Select("CODIGO IN ('00012', '00020')")
                                   x("SELECCIONADA") = True
                               Next
                               w.P3.LookUpEditAsesoria.EditValue = "00012"
                               w.ButtonSiguiente.PerformClick()
                               w.ButtonSiguiente.PerformClick()
                               ' The next click is the one that starts the migration; the wizard
                               ' then disposes itself, which is what Esperar waits for.
                               Assert.Equal(frmWizard.Page.P5, w.Current)
                               w.ButtonSiguiente.PerformClick()
                               Esperar(Function() w.IsDisposed)
                           End Sub, Function(f)
                                        ' Matching on the type name lets one handler answer every
                                        ' form of the flow, from the notice to the closing
                                        ' question.
                                        Select Case f.GetType().Name
                                            Case "frmAvisoPreTraspaso"
                                                If Not CType(f, frmAvisoPreTraspaso).LabelControl6.Text.Contains("minutos") Then Return Nothing
                                                Return DialogResult.OK
                                            Case "MainForm"
                                                ' Closed outside the timer's tick, so that the closing question can be answered.
                                                If Not cerrando Then
                                                    ' The handler sees MainForm more than once; the flag
                                                    ' makes it read the state and ask for the close only
                                                    ' the first time.
                                                    cerrando = True
                                                    ' The state is read while the window is still open,
                                                    ' because answering Yes to frmAvisoCierre pauses the
                                                    ' migration and would change it.
                                                    estado = Guardada(id).State
                                                    f.BeginInvoke(Sub() f.DialogResult = DialogResult.Cancel)
                                                End If
                                            Case "MessageBoxForm", "frmErrorEnviar" ' P3's warning; a failed start
                                                Return DialogResult.OK
                                            Case "frmAvisoCierre"
                                                Return DialogResult.Yes ' uploads pending: pause and close
                                        End Select
                                        Return Nothing
                                    End Function)
        ' Each seen entry begins with the form's type name.
        Assert.Contains(vistos, Function(x) x.StartsWith("MainForm"))
        Assert.Equal(MigrationState.Uploading, CType(estado, MigrationState))
        Dim plan = Guardada(id)
        ' Sorting makes the comparison independent of row order.
        Assert.Equal({"00012", "00020"}, plan.GetCompaniesRows().Select(Function(x) x.Code).OrderBy(Function(x) x))
        Assert.Contains(plan.GetDatabasesCDARows(), Function(x) x.Name = "Empresas")
    End Sub

    <Fact>
    Public Sub ElPlanSigueSusReglasYSeRechazaElDuplicadoOElVacio()
        IniciarServicio(False)
        Dim app As New App
        Dim plan = Guardada(Iniciado(app, 2022, "00012", "00015").ID)
        Dim prioridad = plan.GetDatabasesCDARows().ToDictionary(Function(x) x.Name, Function(x) x.Priority)
        ' 14 databases for 00012 and 00015 from 2022, ranked below.
        Assert.Equal(14, prioridad.Count)
        Assert.Equal(1, prioridad("Empresas"))
        Assert.Equal(2, prioridad("GesClub_00012_General"))
        Assert.Equal(2, prioridad("Empresa_00015_Comun"))
        Assert.Equal(3, prioridad("NOMINAS_00012_2024"))
        Assert.Equal(4, prioridad("Club_00012_2022"))
        ' 2021 is earlier than the first fiscal year 2022, so its yearly database is left out of
        ' the plan.
        Assert.False(prioridad.ContainsKey("Club_00012_2021"))
        Dim empresa = plan.GetCompaniesRows().ToDictionary(Function(x) x.Code)
        ' 00012 is the code passed last to Iniciar by Iniciado, and it is the only company marked
        ' Owner.
        Assert.True(empresa("00012").Owner)
        Assert.False(empresa("00015").Owner)
        ' Appending " last" turns each row into one comparable string: the years run 2022 to 2025,
        ' and only 2025 carries the flag.
        Assert.Equal({"2022", "2023", "2024", "2025 last"}, empresa("00012").GetFiscalYearsRows().OrderBy(Function(x) x.Year).Select(Function(x) x.Year & If(x.Last, " last", "")))
        ' Payroll only for the company with a payroll database (LABORAL).
        Assert.Single(empresa("00012").GetPayrollsRows())
        Assert.Empty(empresa("00015").GetPayrollsRows())
        Assert.Equal({"CONTRATO0001.000", "ESCRITURAS.PDF", "FACTURA0001.000", "FACTURA0002.000", "MODELO303.PDF", "NOMINA01.PDF"}, plan.GetImagesRows().Select(Function(x) x.Name).OrderBy(Function(x) x))

        ' 409: a second migration while this one is active; 406: no company, with the server's detail.
        Dim otra = app.NuevoTraspasoAsync().Result
        ' GetAwaiter().GetResult() rethrows the task's own exception rather than an
        ' AggregateException, so Assert.Throws sees the exact type.
        Assert.Throws(Of DuplicateNameException)(Sub() app.Iniciar(otra, Empresas(app, otra, "00020"), "").GetAwaiter().GetResult())
        Dim vacia = app.NuevoTraspasoAsync().Result
        Dim ex = Assert.Throws(Of OperationCanceledException)(Sub() app.Iniciar(vacia, {}, "").GetAwaiter().GetResult())
        Assert.Equal("El traspaso no tiene ninguna empresa seleccionada.", ex.Message)

        ' With no Imagenes folder the plan is still built.
        Dim imagenes = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Imagenes")
        ' The folder is renamed, not deleted, and the Finally block puts it back even if the
        ' assertion fails, so later tests find it.
        Directory.Move(imagenes, imagenes & "_aparte")
        Try
            Assert.True(app.PrediccionDeTiempoAsync(vacia, Empresas(app, vacia, "00012"), "00012").Result.TotalMinutes > 0)
        Finally
            Directory.Move(imagenes & "_aparte", imagenes)
        End Try
    End Sub

    <Fact>
    Public Sub LasBasesDeDatosSeSubenYLaDañadaQuedaBloqueada()
        ' The service is kept so that its Logs can be read below.
        Dim servicio = IniciarServicio(False)
        Dim r = Iniciado(New App, 2023, "00031")
        Dim dañada = r.GetDatabasesCDARows().Single(Function(x) x.Name = "Club_00031_2023").ID
        ' Xor holds for a row only when exactly one side is true: every other database must reach
        ' State 2 while the damaged one must not. For example, the damaged one at 2 gives True Xor
        ' True, which is False, and the wait goes on.
        Esperar(Function() Guardada(r.ID).GetDatabasesCDARows().All(Function(x) x.State = 2 Xor x.ID = dañada))
        For Each db In r.GetDatabasesCDARows().Where(Function(x) x.ID <> dañada)
            Dim blob = Contenedor(r.ID).GetBlobClient(db.Name & ".bak.gz")
            ' The uploaded file is gzip-compressed, so it is decompressed before its text is
            ' checked for the backup header with the database's name.
            Using lector As New StreamReader(New GZipStream(blob.DownloadContent().Value.Content.ToStream(), CompressionMode.Decompress))
                Assert.StartsWith($"Backup of database [{db.Name}]", lector.ReadToEnd())
            End Using
            Assert.Equal("database", blob.GetTags().Value.Tags("type"))
        Next
        ' Still failing after the tenth pass (about 50 s of waits): posted as Blocked, left pending.
        Esperar(Function()
                    ' Logs is read under the lock on Migraciones, the same object Añadir locks
                    ' when it changes the service's data.
                    SyncLock servicio.Migraciones
                        Return servicio.Logs.Any(Function(l) l("idItem").ToString() = dañada.ToString() AndAlso CInt(l("logType")) = MessageState.Blocked)
                    End SyncLock
                End Function, 120)
        Assert.Equal(1, Guardada(r.ID).GetDatabasesCDARows().Single(Function(x) x.ID = dañada).State)
    End Sub

    <Fact>
    Public Sub LasImagenesSeSubenConSuNombreYSusEtiquetas()
        IniciarServicio(False)
        Dim app As New App
        Dim r = Iniciado(app, 2025, "00012")
        ' Only 00012 this time, so 5 of the 6 images seen when 00015 is included.
        Assert.Equal(5, r.GetImagesRows().Count)
        Esperar(Function() Guardada(r.ID).GetImagesRows().All(Function(x) x.State = 2))
        For Each img In r.GetImagesRows()
            Dim tags = Contenedor(r.ID).GetBlobClient(NombreImagen(app, img)).GetTags().Value.Tags
            Assert.Equal("image", tags("type"))
            ' The path tag is the path in upper case with backslashes turned into underscores,
            ' e.g. "DATOS\00012\2024" becomes "DATOS_00012_2024".
            Assert.Equal(img.Path.ToUpper().Replace("\", "_"), tags("path"))
        Next
    End Sub

    Private Shared Function NombreImagen(app As App, fila As MigrationDataSet.ImagesRow) As String
        ' GetImageName is private, so it is reached by reflection; if it is renamed, GetMethod
        ' returns Nothing and the Invoke call throws.
        Return GetType(App).GetMethod("GetImageName", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {fila})
    End Function

    <Fact>
    Public Sub ElNombreDeLaImagenSeCortaA60Caracteres()
        ' A detached row of a new DataSet is enough, because only Path and Name feed the name.
        Dim fila = New MigrationDataSet().Images.NewImagesRow()
        ' One row is reused and its Path and Name are overwritten on each call.
        Dim nombre = Function(ruta As String, archivo As String)
                         fila.Path = ruta
                         fila.Name = archivo
                         Return NombreImagen(New App, fila)
                     End Function
        Assert.Equal("DATOS_00012_2024_NOMINA01.PDF", nombre("DATOS\00012\2024", "NOMINA01.PDF"))
        Dim a44 = New String("A"c, 44)
        ' "DATOS_00012_" is 12 characters, plus 44 A's and ".PDF", 4 more, makes exactly 60, so
        ' nothing is cut.
        Assert.Equal("DATOS_00012_" & a44 & ".PDF", nombre("DATOS\00012", a44 & ".PDF"))
        ' Adding "B" makes 61 characters, so one character goes from the name before the
        ' extension: 12 + "B" + 43 A's + 4 = 60.
        Assert.Equal("DATOS_00012_B" & a44.Substring(1) & ".PDF", nombre("DATOS\00012", "B" & a44 & ".PDF"))
    End Sub

    <Fact>
    Public Sub LosMensajesDeLaColaCambianLosEstadosYAvisanDelFinal()
        IniciarServicio(False)
        Dim app As New App
        Dim finalizado As Boolean
        AddHandler app.TraspasoFinalizado, Sub() finalizado = True
        Dim r = Iniciado(app, 2023, "00031")
        Dim empresa = r.GetCompaniesRows().Single()
        ' The damaged database: no upload changes its state.
        Dim db = r.GetDatabasesCDARows().Single(Function(x) x.Name = "Club_00031_2023")
        ' Messages are only sent once the queue exists, so none are lost before the receiver
        ' starts.
        Esperar(Function() Cola(r.ID).Exists().Value)
        ' A message that cannot be read is passed over and left in the queue.
        Cola(r.ID).SendMessage("no es base64")
        Enviar(r.ID, "Companies", empresa.ID, CompanyState.Imported)
        Enviar(r.ID, "DatabasesCDA", db.ID, DatabaseState.RestoreDB)
        ' The rows of r itself are polled, so the states arrive on the row objects the App holds,
        ' not only on the service.
        Esperar(Function() empresa.State = CompanyState.Imported AndAlso db.State = DatabaseState.RestoreDB)
        ' Intermediate states alone do not raise TraspasoFinalizado.
        Assert.False(finalizado)
        Enviar(r.ID, "Migrations", r.ID, MigrationState.Completed)
        Esperar(Function() finalizado)
        Assert.Equal(MigrationState.Completed, CType(r.State, MigrationState))
        ' The only message left is the unreadable one that was passed over.
        Esperar(Function() Cola(r.ID).GetProperties().Value.ApproximateMessagesCount = 1)
        ' Once completed, the receiver stops: a later message stays unread.
        Enviar(r.ID, "DatabasesCDA", db.ID, DatabaseState.Uploading)
        ' A fixed wait gives a running receiver time to act before the unchanged state is checked.
        Threading.Thread.Sleep(6000)
        Assert.Equal(DatabaseState.RestoreDB, CType(db.State, DatabaseState))
    End Sub

End Class
