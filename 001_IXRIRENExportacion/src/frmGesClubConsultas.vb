' Shows the companies of one migration row in a grid, lets the user pick which to transfer, starts
' the transfer through the App object and then follows its progress. Configurar fills the
' starting-year combo and the advisory company from the row, applies the shared appearance and
' sets icons. On Load, CargarVistas shows the end message for a Completed transfer, builds the
' grid through the refresh handler and starts the progress timer. Each tick polls App.GetStatus,
' writes counters into the bound DataTable rows through SetProgreso, and opens, updates or closes
' a modal wait dialog between the export and import phases. App events switch the form into
' progress mode and announce the end, and closing while work is pending asks first and then pauses
' the migration.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports GesClub.Clases
Imports Club.Apariencia
Imports Club.RecursosComunes.Interfaces
Imports IXRIREN.Common

Public Class frmGesClubConsultas
    Implements IFormularioConsultas

    ''' <summary>
    ''' Migration row whose companies, databases, images, fiscal years and state drive the whole
    ''' form; once a transfer starts it is replaced by the row App.Iniciar returns.
    ''' </summary>
    Private drTraspaso As MigrationDataSet.MigrationsRow

    ''' <summary>
    ''' Declared WithEvents so the TraspasoFinalizado and IniciandoTraspaso handlers below follow
    ''' whichever App instance is assigned in the constructor.
    ''' </summary>
    Private WithEvents app As App

    ''' <summary>
    ''' Only used negated, as the second argument to App.ContinuarProceso when a transfer past
    ''' Uploading is resumed.
    ''' </summary>
    Private fromWizard As Boolean

    ''' <summary>
    ''' Wait dialog currently open, or Nothing. Its FormClosed handler resets the field, so the
    ''' timer uses Nothing to decide between creating a dialog and only changing the message of the
    ''' open one.
    ''' </summary>
    Private waitForm As WaitForm = Nothing

    ''' <summary>
    ''' Only stores the arguments; Configurar (directly or through InitializeAsync) and the Load
    ''' event must run afterwards to fill the form.
    ''' </summary>
    Public Sub New(drTraspaso As MigrationDataSet.MigrationsRow, fromWizard As Boolean, app As App)


        InitializeComponent()

        Me.drTraspaso = drTraspaso


        Me.fromWizard = fromWizard
        Me.app = app


    End Sub

    ''' <summary>
    ''' The message box is marshalled with Invoke so it runs on the form's thread whatever thread
    ''' raises the event; CargarVistas also calls this directly for a transfer already Completed.
    ''' </summary>
    Private Sub TraspasoFinalizado(sender As Object, e As EventArgs) Handles app.TraspasoFinalizado
        Invoke(Sub()
                   Dim sbMensaje As New Text.StringBuilder

                   sbMensaje.AppendLine("El proceso de importación de datos del Club del Asesor ha finalizado. ")
                   sbMensaje.AppendLine("En este momento, se está transfiriendo la gestión documental a Ixriren Despachos. ")
                   sbMensaje.AppendLine("Cuando finalize el proceso, se le comunicará a través de un correo electrónico. ")

                   ' Passing Me as owner keeps the message box modal over this form.
                   XtraMessageBox.Show(Me, sbMensaje.ToString, "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Information)
               End Sub)


    End Sub

    Public Sub MostrarAyuda() Implements IFormularioConsultas.MostrarAyuda
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' Called last in Configurar, after Formulario.Cambiar, so these icons and hints are set once
    ''' the shared appearance has been applied.
    ''' </summary>
    Public Sub AsignarIconos() Implements IFormularioConsultas.AsignarIconos
        Me.Icon = Iconos.Club.LogoClub32
        BarButtonItemActualizar.Glyph = Imagenes.Mantenimiento.Actualizar
        BarButtonItemActualizar.Hint = "Actualizar datos."
        BarButtonItemSeleccionarTodos.Glyph = Imagenes.GesClub.SeleccionEmpresaActiva16
        BarButtonItemSeleccionarTodos.Hint = "Marcar/desmarcar todos."
        BarButtonItemTraspasar.Glyph = Imagenes.CopiasDeSeguridad.Iconos16x16.Realizar
        BarButtonItemTraspasar.Hint = "Traspasar la empresas seleccionadas"
    End Sub

    Public Sub Nuevo() Implements IFormularioConsultas.Nuevo
        Throw New NotImplementedException
    End Sub

    Public Sub Modificar() Implements IFormularioConsultas.Modificar
        Throw New NotImplementedException
    End Sub

    Public Sub Eliminar() Implements IFormularioConsultas.Eliminar
        Throw New NotImplementedException
    End Sub

    Public Sub Imprimir() Implements IFormularioConsultas.Imprimir
        Throw New NotImplementedException
    End Sub

    Public Sub ControlesSoloLectura() Implements IFormularioConsultas.ControlesSoloLectura
    End Sub

    ''' <summary>
    ''' Order matters: the year combo and advisory company are filled from drTraspaso first, then
    ''' the shared appearance is applied to the components and the form, then icons and title. The
    ''' bare Throw rethrows with the original stack, so callers see where the failure happened.
    ''' </summary>
    Public Sub Configurar() Implements IFormularioConsultas.Configurar
        Try
            CargarDatosTraspaso()
            ControlesSoloLectura()
            Formulario.Cambiar(components.Components)
            Formulario.Cambiar(Me)
            AsignarIconos()
            Me.Text = "Contabilidad"
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub CambiarVista() Implements IFormularioConsultas.CambiarVista
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' The grid is built at Load time rather than in the constructor or Configurar.
    ''' </summary>
    Private Sub frmGesClubConsultas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarVistas()
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a fresh company table from App.GetEmpresas and rebuilds every column;
    ''' CargarVistas also calls it directly, which works because the handler never reads its
    ''' arguments. Errors only show a message box, and the cursor is restored in Finally either way.
    ''' </summary>
    Private Sub BarButtonItemActualizar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemActualizar.ItemClick
        Try
            Cursor = Cursors.WaitCursor

            Me.BindingSource1.DataSource = Me.app.GetEmpresas(Me.drTraspaso)

            ' Clearing first makes the column set depend only on the calls below, whatever an
            ' earlier refresh left behind.
            GridViewDefault.Columns.Clear()
            Formulario.CrearColumnna(GridViewDefault, "SELECCIONADA", "S.", 45, DevExpress.Utils.HorzAlignment.Center)
            Formulario.CrearColumnna(GridViewDefault, "CODIGO", "Código empresa", 90, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "NOMBRE", "Nombre empresa", 300, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "NIF", "N.I.F.", 90, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "LABORAL", "Laboral", 60, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "INACTIVALABORAL", "Inactiva laboral", 100, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "AUTONOMOS", "Estimaciones", 80, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "CONTABILIDAD", "Contabilidad", 90, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "FACTURAS", "Facturación", 90, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "INACTIVA", "Inactiva fiscal/contabilidad", 150, DevExpress.Utils.HorzAlignment.Near)
            Formulario.CrearColumnna(GridViewDefault, "ACTUAL_UPLOAD", "Enviado", 100, DevExpress.Utils.HorzAlignment.Center)
            Formulario.CrearColumnna(GridViewDefault, "ACTUAL_RESTORE", "Recibido", 100, DevExpress.Utils.HorzAlignment.Center)
            Formulario.CrearColumnna(GridViewDefault, "ACTUAL_EXPORT", "Procesado", 100, DevExpress.Utils.HorzAlignment.Center)
            Formulario.CrearColumnna(GridViewDefault, "ACTUAL_IMPORT", "Importado", 100, DevExpress.Utils.HorzAlignment.Center)

            ' The check editor turns the selection column into checkboxes; its CheckedChanged
            ' handler writes each change straight into the focused row.
            GridViewDefault.Columns("SELECCIONADA").ColumnEdit = Me.RepositoryItemCheckEditSeleccion
            ' Editing is enabled for the view as a whole and then turned off column by column, so
            ' SELECCIONADA is the only column that can ever be edited.
            GridViewDefault.OptionsBehavior.Editable = True
            ' Companies can be checked only while the transfer is Pending.
            GridViewDefault.Columns("SELECCIONADA").OptionsColumn.AllowEdit = drTraspaso.State = MigrationState.Pending
            GridViewDefault.Columns("CODIGO").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("NOMBRE").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("NIF").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("LABORAL").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("INACTIVALABORAL").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("AUTONOMOS").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("CONTABILIDAD").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("FACTURAS").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("INACTIVA").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("ACTUAL_UPLOAD").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("ACTUAL_RESTORE").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("ACTUAL_EXPORT").OptionsColumn.AllowEdit = False
            GridViewDefault.Columns("ACTUAL_IMPORT").OptionsColumn.AllowEdit = False

            ' The four progress columns stay hidden until IniciandoTraspaso makes them visible.
            GridViewDefault.Columns("ACTUAL_IMPORT").Visible = False
            GridViewDefault.Columns("ACTUAL_EXPORT").Visible = False
            GridViewDefault.Columns("ACTUAL_RESTORE").Visible = False
            GridViewDefault.Columns("ACTUAL_UPLOAD").Visible = False

            ' From Uploading on, the running transfer is resumed instead of waiting for the transfer
            ' button.
            If drTraspaso.State >= MigrationState.Uploading Then
                app.ContinuarProceso(drTraspaso, Not fromWizard)
            End If

            ' The lookup editor shares the grid's company table, lists code, name and NIF, and
            ' uses CODIGO both as shown text and stored value.
            With RepositoryItemLookUpEdit1
                .DataSource = Me.BindingSource1.DataSource
                .Columns.Clear()
                CrearColumnna(RepositoryItemLookUpEdit1, "CODIGO", "Código empresa", 90, DevExpress.Utils.HorzAlignment.Near)
                CrearColumnna(RepositoryItemLookUpEdit1, "NOMBRE", "Nombre empresa", 300, DevExpress.Utils.HorzAlignment.Near)
                CrearColumnna(RepositoryItemLookUpEdit1, "NIF", "N.I.F.", 90, DevExpress.Utils.HorzAlignment.Near)
                .DisplayMember = "CODIGO"
                .ValueMember = "CODIGO"

                .PopupWidth = 500
                .BestFit()

            End With

            ' One 0–100 progress editor showing a percentage title serves all four progress
            ' columns.
            With RepositoryItemProgressBarEstado
                .Minimum = 0
                .Maximum = 100
                .ShowTitle = True
                .PercentView = True
            End With

            GridViewDefault.Columns("ACTUAL_UPLOAD").ColumnEdit = RepositoryItemProgressBarEstado
            GridViewDefault.Columns("ACTUAL_RESTORE").ColumnEdit = RepositoryItemProgressBarEstado
            GridViewDefault.Columns("ACTUAL_EXPORT").ColumnEdit = RepositoryItemProgressBarEstado
            GridViewDefault.Columns("ACTUAL_IMPORT").ColumnEdit = RepositoryItemProgressBarEstado

        Catch ex As Exception
            ' On error the grid may be left partly built; nothing is rolled back.
            XtraMessageBox.Show(ex.Message, "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes the new checkbox state straight into SELECCIONADA of the focused row, so the
    ''' DataTable read by the transfer button holds it at once. The row comes from FocusedRowHandle,
    ''' not from the editor, and nothing is written when no DataRowView is returned.
    ''' </summary>
    Private Sub RepositoryItemCheckEditSeleccion_CheckedChanged(sender As Object, e As EventArgs) Handles RepositoryItemCheckEditSeleccion.CheckedChanged
        Dim ce As CheckEdit = CType(sender, CheckEdit)
        Dim drv As DataRowView
        drv = GridViewDefault.GetRow(GridViewDefault.FocusedRowHandle)
        If Not drv Is Nothing Then
            drv.Item("SELECCIONADA") = ce.Checked
        End If
    End Sub

    ''' <summary>
    ''' Toggles all rows the view currently lists: if every one is already selected they are all
    ''' cleared, otherwise they are all selected. Example: 3 rows with 2 checked gives 2 ≠ 3, so all
    ''' become True; a second click finds 3 = 3 and clears them. Rows hidden by a filter are outside
    ''' DataRowCount and keep their value; with no rows the loop does nothing.
    ''' </summary>
    Private Sub BarButtonItemSeleccionarTodos_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemSeleccionarTodos.ItemClick
        Dim lst As New List(Of DataRowView)

        For i As Integer = 0 To GridViewDefault.DataRowCount - 1
            lst.Add(GridViewDefault.GetRow(i))
        Next
        Dim Valor As Boolean = True

        If (From x As DataRowView In lst
            Where Convert.ToBoolean(x.Item("SELECCIONADA"))
            ).Count = lst.Count Then
            Valor = False
        End If
        For Each drv In lst
            drv("SELECCIONADA") = Valor
        Next
        ' RefreshData makes the grid redraw values changed directly in the rows.
        GridViewDefault.RefreshData()
    End Sub

    ''' <summary>
    ''' The end message comes first, then the grid build (which may resume the process through
    ''' ContinuarProceso), and only then the timer, so the first tick finds the bound DataTable
    ''' already in place. An error before Start leaves the timer stopped.
    ''' </summary>
    Private Sub CargarVistas()
        Try

            ' A transfer already Completed shows the end message as soon as the form loads.
            If drTraspaso.State = MigrationState.Completed Then
                TraspasoFinalizado(app, EventArgs.Empty)

            End If

            BarButtonItemActualizar_ItemClick(BarButtonItemActualizar, New ItemClickEventArgs(Nothing, Nothing))

            Me.TimerProgreso.Start()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one combo entry for each year from FiscalYearFrom up to the current year inclusive; a
    ''' start three years back gives four entries, and a start after the current year adds none.
    ''' DropDownRows equals the item count so the list opens without scrolling. Items are appended,
    ''' so a second call would list the years twice.
    ''' </summary>
    Private Sub CargarDatosTraspaso()
        For i As Integer = drTraspaso.FiscalYearFrom To Date.Now.Year
            RepositoryItemComboBox2.Items.Add(i.ToString)
        Next

        RepositoryItemComboBox2.DropDownRows = RepositoryItemComboBox2.Items.Count
        BarEditItemEjercicioDesde.EditValue = drTraspaso.FiscalYearFrom

        ' The advisory company edit gets the Code of the first company row flagged Owner; it keeps
        ' its value when there are no company rows or none is Owner.
        If drTraspaso.GetCompaniesRows.Count > 0 Then
            If drTraspaso.GetCompaniesRows.Where(Function(x) x.Owner).Count > 0 Then
                BarEditItemEmpresaAsesoria.EditValue = drTraspaso.GetCompaniesRows.Where(Function(x) x.Owner).FirstOrDefault.Code
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared helper for lookup editors: adds a LookUpColumnInfo with caption, field and width,
    ''' then finds it again by field name to make it visible.
    ''' </summary>
    Public Shared Sub CrearColumnna(GridView As RepositoryItemLookUpEdit, NombreCampoObjeto As String, NombreMostrar As String, Tamaño As Integer, Alineacion As DevExpress.Utils.HorzAlignment)
        Dim columna As New DevExpress.XtraEditors.Controls.LookUpColumnInfo
        columna.Caption = NombreMostrar
        columna.FieldName = NombreCampoObjeto
        columna.Width = Tamaño
        GridView.Columns.Add(columna)
        GridView.Columns.Item(NombreCampoObjeto).Visible = True
    End Sub

    ''' <summary>
    ''' The sender is cast directly to a migrations row, so any other sender type throws. The grid
    ''' is rebound to that row's companies, the filter row is hidden and every control that could
    ''' change selection, year or advisory company is disabled, the progress columns are shown and
    ''' their first values come from the event's Progreso.
    ''' </summary>
    Private Sub App_IniciandoTraspaso(sender As Object, e As IniciandoTraspasoEventArgs) Handles app.IniciandoTraspaso
        Dim dr As MigrationDataSet.MigrationsRow = DirectCast(sender, MigrationDataSet.MigrationsRow)
        BindingSource1.DataSource = Me.app.GetEmpresas(dr)
        GridViewDefault.OptionsView.ShowAutoFilterRow = False
        BarEditItemEjercicioDesde.Enabled = False
        BarButtonItemTraspasar.Enabled = False
        BarButtonItemTraspasar.Visibility = BarItemVisibility.Never
        BarButtonItemActualizar.Enabled = False
        BarButtonItemActualizar.Visibility = BarItemVisibility.Never
        BarButtonItemSeleccionarTodos.Enabled = False
        BarButtonItemSeleccionarTodos.Visibility = BarItemVisibility.Never
        BarEditItemEmpresaAsesoria.Enabled = False
        GridViewDefault.Columns("ACTUAL_UPLOAD").Visible = True
        GridViewDefault.Columns("ACTUAL_RESTORE").Visible = True
        GridViewDefault.Columns("ACTUAL_EXPORT").Visible = True
        GridViewDefault.Columns("ACTUAL_IMPORT").Visible = True
        SetProgreso(e.Progreso)
    End Sub

    Private Sub TimerProgreso_Tick(sender As Object, e As EventArgs) Handles TimerProgreso.Tick
        ' The timer is started again and any wait dialog below is shown modally once this handler
        ' has returned (Mono fires no tick while one runs). Later ticks then run inside that
        ' dialog's message loop and can change its message or close it (under Mono, Close already
        ' raises FormClosed, which clears the field).
        TimerProgreso.Stop()
        ' Status is polled and written into the rows on every tick, before the wait-dialog checks
        ' below.
        SetProgreso(app.GetStatus(drTraspaso))
        TimerProgreso.Start()

        ' Runs only while the transfer is not Completed and has at least one CDA database row.
        ' The And evaluates both sides.
        If Not drTraspaso.State = MigrationState.Completed And drTraspaso.GetDatabasesCDARows.Count > 0 Then
            ' Waits until every CDA database is in RestoreDB and no image is left Pending.
            Dim bDBCDAProcesados As Boolean = drTraspaso.GetDatabasesCDARows.Where(Function(x) x.State = DatabaseState.RestoreDB).Count = drTraspaso.GetDatabasesCDARows.Count
            Dim bImagesProcesados As Boolean = drTraspaso.GetImagesRows.Where(Function(x) x.State = ImageState.Pending).Count = 0
            If bDBCDAProcesados And bImagesProcesados Then

                ' The four phase flags read the whole dataset, not only this migration's rows: any
                ' fiscal year exported, all fiscal years exported, every payroll in EXPORTADO_XML,
                ' GENERADO_PDF or EXPORTADAS, and any company imported. With no payroll rows the
                ' payroll flag is True, since 0 = 0; with no fiscal year rows the first flag is
                ' False, so the export message is shown.
                Dim bEjerciciosExportados As Boolean = CType(Me.drTraspaso.Table.DataSet, MigrationDataSet).FiscalYears.Where(Function(x) x.State = MigrationDataSet.FiscalYearsDataTable.ESTADO.EXPORTADO_EJERCICIO).Count > 0
                Dim bEjerciciosExportadosTodos As Boolean = CType(Me.drTraspaso.Table.DataSet, MigrationDataSet).FiscalYears.Where(Function(x) x.State = MigrationDataSet.FiscalYearsDataTable.ESTADO.EXPORTADO_EJERCICIO).Count = CType(Me.drTraspaso.Table.DataSet, MigrationDataSet).FiscalYears.Count
                Dim bNominasExportadas As Boolean = CType(Me.drTraspaso.Table.DataSet, MigrationDataSet).Payrolls.Where(Function(x) x.State = MigrationDataSet.PayrollsDataTable.ESTADO.EXPORTADO_XML Or x.State = MigrationDataSet.PayrollsDataTable.ESTADO.GENERADO_PDF Or x.State = MigrationDataSet.PayrollsDataTable.ESTADO.EXPORTADAS).Count = CType(Me.drTraspaso.Table.DataSet, MigrationDataSet).Payrolls.Count
                Dim bEmpresaImportada As Boolean = CType(Me.drTraspaso.Table.DataSet, MigrationDataSet).Companies.Where(Function(x) x.State = MigrationDataSet.CompaniesDataTable.ESTADO.EMPRESA_IMPORTADA).Count > 0

                ' No fiscal year exported yet shows the export message.
                If Not bEjerciciosExportados Then
                    If waitForm Is Nothing Then
                        waitForm = New WaitForm
                        waitForm.Message = "Iniciando la exportación..."
                        AddHandler waitForm.FormClosed, Sub()
                                                            waitForm = Nothing
                                                        End Sub
                        BeginInvoke(New MethodInvoker(Sub() waitForm.ShowDialog(Me)))
                    Else
                        waitForm.Message = "Iniciando la exportación..."
                    End If
                ElseIf bEjerciciosExportadosTodos And bNominasExportadas And Not bEmpresaImportada Then
                    If waitForm Is Nothing Then
                        waitForm = New WaitForm
                        waitForm.Message = "Iniciando la importación..."
                        AddHandler waitForm.FormClosed, Sub()
                                                            waitForm = Nothing
                                                        End Sub
                        BeginInvoke(New MethodInvoker(Sub() waitForm.ShowDialog(Me)))
                    Else
                        waitForm.Message = "Iniciando la importación..."
                    End If
                Else
                    ' Any other combination closes an open dialog. The ?. and the final assignment
                    ' keep this correct whether or not Close has already reset the field.
                    If Not waitForm Is Nothing Then
                        waitForm.Close()
                        waitForm?.Dispose()
                        waitForm = Nothing
                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' For each database key, every bound row whose CODIGO equals the key gets its total and
    ''' partial counters; StatusEjercicios, StatusNominas and StatusEmpresa are indexed with the
    ''' same key. The BindingSource must hold a DataTable, or the cast throws.
    ''' </summary>
    Private Sub SetProgreso(status As Status)
        For Each sKey As String In status.StatusBaseDatos.Keys


            For Each dr As DataRow In CType(Me.BindingSource1.DataSource, DataTable).Select.Where(Function(x) x.Item("CODIGO").Equals(sKey))
                dr("TOTAL") = status.StatusBaseDatos(sKey).Total
                ' The upload partial adds the Upload, RestoreCDA and RestoreDB counts, while the
                ' restore partial counts RestoreDB alone. Example: Upload 1, RestoreCDA 1,
                ' RestoreDB 2 gives PARCIAL_UPLOAD 4 and PARCIAL_RESTORE 2.
                dr("PARCIAL_UPLOAD") = status.StatusBaseDatos(sKey).Actual(STEPS.Upload) + status.StatusBaseDatos(sKey).Actual(STEPS.RestoreCDA) + status.StatusBaseDatos(sKey).Actual(STEPS.RestoreDB)
                dr("PARCIAL_RESTORE") = status.StatusBaseDatos(sKey).Actual(STEPS.RestoreDB)
                ' The export total is fiscal years plus payrolls, and its partial counts exported
                ' years plus payrolls in any of the three exported states; for example 3 years and
                ' 5 payrolls, with 2 years and 4 payrolls exported, gives 6 of 8.
                dr("TOTAL_EXPORT") = status.StatusEjercicios(sKey).Total + (status.StatusNominas(sKey).Total)
                dr("PARCIAL_EXPORT") = status.StatusEjercicios(sKey).Actual(MigrationDataSet.FiscalYearsDataTable.ESTADO.EXPORTADO_EJERCICIO) + (status.StatusNominas(sKey).Actual(MigrationDataSet.PayrollsDataTable.ESTADO.EXPORTADO_XML) + status.StatusNominas(sKey).Actual(MigrationDataSet.PayrollsDataTable.ESTADO.GENERADO_PDF) + status.StatusNominas(sKey).Actual(MigrationDataSet.PayrollsDataTable.ESTADO.EXPORTADAS))
                dr("TOTAL_IMPORT") = status.StatusEmpresa(sKey).Total
                dr("PARCIAL_IMPORT") = status.StatusEmpresa(sKey).Actual(MigrationDataSet.CompaniesDataTable.ESTADO.EMPRESA_IMPORTADA)
            Next

        Next

        ' Rows whose CODIGO is the empty string take the image counters instead: only TOTAL and
        ' PARCIAL_UPLOAD are set, the latter as Upload plus RestoreCDA.
        For Each dr As DataRow In CType(Me.BindingSource1.DataSource, DataTable).Select.Where(Function(x) x.Item("CODIGO").Equals(String.Empty))
            dr("TOTAL") = status.StatusImagenes.Total
            dr("PARCIAL_UPLOAD") = status.StatusImagenes.Actual(STEPS.Upload) + status.StatusImagenes.Actual(STEPS.RestoreCDA)
        Next
    End Sub

    ''' <summary>
    ''' Any exception from Configurar is caught and discarded, so a failed configuration leaves the
    ''' form only partly set up; no Await is used, so the task is already complete when returned.
    ''' </summary>
    Public Async Function InitializeAsync() As Task
        Try
            Configurar()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Has no Handles clause, so it runs only where a caller attaches it to FormClosing. Only
    ''' PendingBackup counts as a pending database state here. The dialog runs before any await, so
    ''' e.Cancel is set while the closing event is still being handled.
    ''' </summary>
    Friend Async Sub frmGesClubConsultas_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' The warning appears only while CDA databases or images remain pending. Answering No
        ' keeps the form open; any other answer pauses the transfer before closing.
        Dim bBaseDatosPendientes As Boolean = drTraspaso.GetDatabasesCDARows.Where(Function(x) x.State = DatabaseState.PendingBackup).Count > 0

        If bBaseDatosPendientes Or drTraspaso.GetImagesRows.Where(Function(x) x.State = ImageState.Pending).Count > 0 Then
            Using frm As New frmAvisoCierre
                If frm.ShowDialog(Me) = DialogResult.No Then
                    e.Cancel = True
                Else
                    app.Pause(drTraspaso)
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Reads the checked rows from the DataTable behind the grid, locks every control that could
    ''' change the selection, stores the chosen starting year on the row and awaits App.Iniciar with
    ''' the rows and the advisory company value; the returned row replaces drTraspaso.
    ''' DuplicateNameException and OperationCanceledException open an error form with the row's CDA
    ''' user, and the controls stay locked afterwards.
    ''' </summary>
    Private Async Sub BarButtonItemTraspasar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemTraspasar.ItemClick
        ' Validamos las empresas seleccionadas
        Dim empresasSeleccionadas() As DataRow = CType(CType(Me.GridControlConsulta.DataSource, BindingSource).DataSource, DataTable).Select.Where(Function(x) Convert.ToBoolean(x.Item("SELECCIONADA"))).ToArray

        If empresasSeleccionadas.Count > 0 Then

            BarButtonItemTraspasar.Enabled = False '//apariencia
            BarButtonItemTraspasar.Visibility = BarItemVisibility.Never '//apariencia
            BarButtonItemActualizar.Enabled = False '//apariencia
            BarButtonItemActualizar.Visibility = BarItemVisibility.Never '//apariencia
            BarButtonItemSeleccionarTodos.Enabled = False '//apariencia
            BarButtonItemSeleccionarTodos.Visibility = BarItemVisibility.Never '//apariencia
            BarEditItemEjercicioDesde.Enabled = False '//apariencia
            Me.GridViewDefault.Columns("SELECCIONADA").OptionsColumn.AllowEdit = False '//apariencia
            ' Focus moves to the invalid row handle so no row stays focused while the transfer
            ' runs.
            Me.GridViewDefault.ClearSelection()
            Me.GridViewDefault.FocusedRowHandle = DevExpress.XtraGrid.GridControl.InvalidRowHandle

            ' The year combo value is converted to Int32 and written to the row before the row is
            ' passed to Iniciar.
            Me.drTraspaso.FiscalYearFrom = Convert.ToInt32(Me.BarEditItemEjercicioDesde.EditValue)

            Try

                Me.drTraspaso = Await Me.app.Iniciar(Me.drTraspaso, empresasSeleccionadas, Me.BarEditItemEmpresaAsesoria.EditValue)
            Catch exDuplicate As DuplicateNameException
                Using frm As New frmErrorEnviar(frmErrorEnviar.Tipo.MigracionDuplicada, Me.drTraspaso.CDAUser)
                    frm.ShowDialog()
                End Using

            Catch exCancel As OperationCanceledException
                Using frm As New frmErrorEnviar(frmErrorEnviar.Tipo.Inicio, Me.drTraspaso.CDAUser)
                    frm.ShowDialog()
                End Using

            End Try

        Else
            XtraMessageBox.Show("No se ha seleccionado ninguna empresa", "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

End Class
