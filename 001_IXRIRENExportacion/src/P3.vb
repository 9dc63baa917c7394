' Runs a data repair behind a modal wait dialog, then lists the loaded companies in a grid where
' the user chooses which to include. The same table feeds a lookup for picking the advisory firm's
' own company. LoadData must run first: it binds the data, builds the columns and applies the
' default "Todas" choice. The radio group, the check editor and the mark/unmark button all write
' the SELECCIONADA column of the shown rows. Rows flagged CORRUPTA are painted red and left out of
' the automatic selections.
Imports System.Linq
Imports System.Text
Imports DevExpress.XtraGrid.Views.Grid
Imports IXRIREN.Common
Imports Club

Public Class P3
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each step below depends on the one before: the repair finishes before GetEmpresas reads the
    ''' companies, and the grid columns are built only after the data source is set.
    ''' </summary>
    Public Sub LoadData(drTraspaso As MigrationDataSet.MigrationsRow)
        Apariencia.Formulario.Cambiar(components.Components)

        Dim appIXRIREN As New App
        Try
            Me.Cursor = Cursors.WaitCursor
            Using wf As New WaitForm
                wf.Message = "Cargando datos de las empresas ..."
                ' The repair starts only once the dialog is on screen, so ShowDialog blocks this
                ' method until the background work closes the dialog.
                AddHandler wf.Shown, Async Sub(sender, e)
                                         Await Task.Run(Async Function()
                                                            ' A failing repair is passed over, as the
                                                            ' surrounding Try does, and the dialog still
                                                            ' closes.
                                                            Try
                                                                Await appIXRIREN.RepairData(drTraspaso)
                                                            Catch ex As Exception
                                                            End Try

                                                            ' This runs on a thread-pool thread, so closing the
                                                            ' dialog is marshalled to its UI thread through
                                                            ' Invoke; that close is what lets ShowDialog return.
                                                            DirectCast(sender, WaitForm).Invoke(Sub() DirectCast(sender, WaitForm).Close())
                                                        End Function)
                                     End Sub

                wf.ShowDialog()
            End Using

        Catch ex As Exception

        Finally
            ' The cursor is reset whether the dialog closed normally or an exception was swallowed
            ' above.
            Me.Cursor = Cursors.Default
        End Try


        'Establecemos el origen de datos de la consulta y hacemos un select all para que repinte bien
        Dim dtEmpresas As DataTable = appIXRIREN.GetEmpresas(drTraspaso)

        BindingSource1.DataSource = dtEmpresas

        RadioGroupOpciones.SelectedIndex = WizardEmpresas.Todas
        ' The handler is called directly so the default selection is applied even when the index
        ' was already Todas and no change event would fire.
        RadioGroupOpciones_SelectedIndexChanged(RadioGroupOpciones, EventArgs.Empty)


        GridViewDefault.Columns.Clear()

        Apariencia.Formulario.CrearColumnna(GridViewDefault, "SELECCIONADA", "S.", 45, DevExpress.Utils.HorzAlignment.Center)
        Apariencia.Formulario.CrearColumnna(GridViewDefault, "CODIGO", "Cód. empresa", 80, DevExpress.Utils.HorzAlignment.Near)
        Apariencia.Formulario.CrearColumnna(GridViewDefault, "NOMBRE", "Nombre empresa", 150, DevExpress.Utils.HorzAlignment.Near)
        Apariencia.Formulario.CrearColumnna(GridViewDefault, "NIF", "N.I.F.", 90, DevExpress.Utils.HorzAlignment.Near)
        Apariencia.Formulario.CrearColumnna(GridViewDefault, "LABORAL", "Lab.", 60, DevExpress.Utils.HorzAlignment.Near)
        Apariencia.Formulario.CrearColumnna(GridViewDefault, "AUTONOMOS", "Est.", 60, DevExpress.Utils.HorzAlignment.Near)
        Apariencia.Formulario.CrearColumnna(GridViewDefault, "CONTABILIDAD", "Cont.", 60, DevExpress.Utils.HorzAlignment.Near)
        Apariencia.Formulario.CrearColumnna(GridViewDefault, "FACTURAS", "Fact.", 60, DevExpress.Utils.HorzAlignment.Near)
        Apariencia.Formulario.CrearColumnna(GridViewDefault, "INACTIVAEN", "Inactiva en", 70, DevExpress.Utils.HorzAlignment.Near)

        ' Only the selection column is editable; the whole view must allow editing for this
        ' per-column setting to take effect.
        GridViewDefault.Columns("SELECCIONADA").ColumnEdit = RepositoryItemCheckEditSeleccion
        GridViewDefault.OptionsBehavior.Editable = True


        GridViewDefault.Columns("SELECCIONADA").OptionsColumn.AllowEdit = True

        GridViewDefault.Columns("CODIGO").OptionsColumn.AllowEdit = False

        GridViewDefault.Columns("NOMBRE").OptionsColumn.AllowEdit = False

        GridViewDefault.Columns("NIF").OptionsColumn.AllowEdit = False

        GridViewDefault.Columns("LABORAL").OptionsColumn.AllowEdit = False

        GridViewDefault.Columns("AUTONOMOS").OptionsColumn.AllowEdit = False

        GridViewDefault.Columns("CONTABILIDAD").OptionsColumn.AllowEdit = False

        GridViewDefault.Columns("FACTURAS").OptionsColumn.AllowEdit = False

        GridViewDefault.Columns("INACTIVAEN").OptionsColumn.AllowEdit = False


        GridViewDefault.Columns("NOMBRE").BestFit()


        'Cargamos la fuente de los datos para elegir la empresa de la asesoría

        LookUpEditAsesoria.Properties.DataSource = BindingSource1.DataSource

        LookUpEditAsesoria.Properties.Columns.Clear()
        CrearColumnna(LookUpEditAsesoria, "CODIGO", "Código empresa", 90, DevExpress.Utils.HorzAlignment.Near)
        CrearColumnna(LookUpEditAsesoria, "NOMBRE", "Nombre empresa", 300, DevExpress.Utils.HorzAlignment.Near)
        CrearColumnna(LookUpEditAsesoria, "NIF", "N.I.F.", 90, DevExpress.Utils.HorzAlignment.Near)

        ' Both members are CODIGO, so the editor's value is the company code it shows.
        LookUpEditAsesoria.Properties.DisplayMember = "CODIGO"
        LookUpEditAsesoria.Properties.ValueMember = "CODIGO"

        LookUpEditAsesoria.Properties.PopupWidth = 500

        LookUpEditAsesoria.Properties.BestFit()

        'Ponemos el color de fondo de la aplicación a los radiogroups del raro
        RadioGroupOpciones.BackColor = Me.BackColor

        'Si hay empresas con la columna 'corrupta' a true, se avisa al usuario.
        Dim empresaCorruptas As DataRow() = dtEmpresas.Select()

        ' Every row needs a boolean-convertible CORRUPTA value here, because Convert.ToBoolean is
        ' applied to each row.
        If empresaCorruptas.Where(Function(x) Convert.ToBoolean(x("CORRUPTA"))).Count > 0 Then
            Dim sbTexto As New StringBuilder

            sbTexto.AppendLine("Existen empresas marcadas en rojo que no se van a traspasar. Siempre estarán disponibles en modo de sólo lectura en el Club del Asesor.")

            DevExpress.XtraEditors.XtraMessageBox.Show(sbTexto.ToString, "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Adds one popup column to a lookup editor, with the given field, caption and width, and makes
    ''' it visible by its field name.
    ''' </summary>
    Public Shared Sub CrearColumnna(ByVal GridView As DevExpress.XtraEditors.LookUpEdit,
                     ByVal NombreCampoObjeto As String,
                     ByVal NombreMostrar As String,
                     ByVal Tamaño As Integer,
                     ByVal Alineacion As DevExpress.Utils.HorzAlignment)

        Dim columna = New DevExpress.XtraEditors.Controls.LookUpColumnInfo
        columna.Caption = NombreMostrar
        columna.FieldName = NombreCampoObjeto
        columna.Width = Tamaño

        GridView.Properties.Columns.Add(columna)
        GridView.Properties.Columns(NombreCampoObjeto).Visible = True

    End Sub


    ''' <summary>
    ''' Writes the editor's state into the focused row straight away, so SELECCIONADA is current
    ''' before the in-place editor closes.
    ''' </summary>
    Private Sub RepositoryItemCheckEditSeleccion_CheckedChanged(sender As Object, e As EventArgs) Handles RepositoryItemCheckEditSeleccion.CheckedChanged

        Dim CheckEdit As DevExpress.XtraEditors.CheckEdit = DirectCast(sender, DevExpress.XtraEditors.CheckEdit)


        'Obtenemos la fila actual 
        Dim Dr As DataRowView = GridViewDefault.GetRow(GridViewDefault.FocusedRowHandle)


        If Dr IsNot Nothing Then

            Dr("SELECCIONADA") = CheckEdit.Checked

        End If


    End Sub

    ''' <summary>
    ''' Reads the rows through the grid's data source, which must be a BindingSource wrapping a
    ''' DataTable or the casts fail. The two automatic modes lock the grid and the mark button,
    ''' while Personalizada unlocks them.
    ''' </summary>
    Private Sub RadioGroupOpciones_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGroupOpciones.SelectedIndexChanged

        'Obtenemos las filas actuales
        Dim Drs As DataRow() = DirectCast(DirectCast(GridControlConsulta.DataSource, BindingSource).DataSource, DataTable).Select()


        If RadioGroupOpciones.SelectedIndex = WizardEmpresas.Todas Then

            'Seleccionar todas 

            GridViewDefault.OptionsBehavior.ReadOnly = True
            SimpleButtonMarcarDesmarcar.Enabled = False

            ' Corrupt rows keep whatever SELECCIONADA value they already had.
            For Each Dr As DataRow In Drs.Where(Function(x) Convert.ToBoolean(x("CORRUPTA")) = False)

                Dr("SELECCIONADA") = True

            Next


        ElseIf RadioGroupOpciones.SelectedIndex = WizardEmpresas.SoloActivas Then

            'Seleccionar todas activas
            GridViewDefault.OptionsBehavior.ReadOnly = True
            SimpleButtonMarcarDesmarcar.Enabled = False

            ' A row is deselected only when both INACTIVALABORAL and INACTIVA are true. A row with
            ' INACTIVA true and INACTIVALABORAL false is still selected.
            For Each Dr As DataRow In Drs.Where(Function(x) Convert.ToBoolean(x("CORRUPTA")) = False)

                'Quitamos las que estan inactivas
                If Convert.ToBoolean(Dr("INACTIVALABORAL")) And Convert.ToBoolean(Dr("INACTIVA")) Then
                    Dr("SELECCIONADA") = False
                Else
                    Dr("SELECCIONADA") = True
                End If

            Next

        ElseIf RadioGroupOpciones.SelectedIndex = WizardEmpresas.Personalizada Then

            'Seleccionar todas personalizadas
            GridViewDefault.OptionsBehavior.ReadOnly = False
            SimpleButtonMarcarDesmarcar.Enabled = True

            'Damos por defecto todas a falso
            For Each Dr As DataRow In Drs

                ' Unlike the other modes, this clears corrupt rows too, so the user starts from an
                ' empty selection.
                Dr("SELECCIONADA") = False

            Next

        End If


    End Sub


    ''' <summary>
    ''' Toggles every data row the view shows, including corrupt ones. If all are selected, it
    ''' clears them all; otherwise it selects them all. With 3 rows and 2 selected, one click
    ''' selects all 3 and the next clears all 3. With no rows, both counts are 0, so the flag is
    ''' False and nothing changes.
    ''' </summary>
    Private Sub SimpleButtonMarcarDesmarcar_Click(sender As Object, e As EventArgs) Handles SimpleButtonMarcarDesmarcar.Click
        'Obtenemos las filas
        '----Invertimos todos los rowos
        Dim LstDt = New List(Of DataRowView)
        ' Indices 0 to DataRowCount - 1 are the view's data rows in display order, so rows hidden
        ' by a filter are not collected.
        For iRowIndex As Integer = 0 To GridViewDefault.DataRowCount - 1
            LstDt.Add(GridViewDefault.GetRow(iRowIndex))
        Next

        Dim bRealizarMarcado As Boolean = True

        If LstDt.Where(Function(x) Convert.ToBoolean(x("SELECCIONADA"))).Count = LstDt.Count Then
            bRealizarMarcado = False
        End If

        For Each Dr As DataRowView In LstDt

            Dr("SELECCIONADA") = bRealizarMarcado

        Next
        ' Repaints the grid so the checkboxes show the values written directly to the rows.
        GridViewDefault.RefreshData()
    End Sub


    Private Sub GridViewDefault_RowStyle(sender As System.Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) _
        Handles GridViewDefault.RowStyle

        ' Negative handles belong to non-data rows such as group rows, which have no CORRUPTA
        ' cell.
        If e.RowHandle >= 0 Then

            Dim view As GridView = CType(sender, GridView)
            Dim corrupta As String = view.GetRowCellValue(e.RowHandle, "CORRUPTA")?.ToString

            ' A missing value gives Nothing through ?.ToString, and Convert.ToBoolean of a null
            ' string returns False, so such rows keep the default colours.
            If Convert.ToBoolean(corrupta) Then
                e.Appearance.BackColor = Color.Red
                e.Appearance.ForeColor = Color.White
            End If

        End If

    End Sub

End Class
