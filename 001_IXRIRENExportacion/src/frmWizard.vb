' A multi-step wizard that walks a migration record through a fixed series of panels (info, terms,
' company selection, fiscal year, confirmation) and then starts the migration. The Back and Next
' buttons move the Current property by one step in the Page enum. Setting Current raises
' PageChanging, whose handler validates, shows the target panel and sets the buttons, or cancels
' the move. Reaching Start opens a confirmation dialog and then calls Iniciar. Iniciar either
' starts the migration and opens the main form, or shows an error, steps back to P5 and clears the
' loaded tables.
Imports IXRIREN.Common

Public Class frmWizard
    ''' <summary>
    ''' The order of these values matters: navigation adds or subtracts one, so None is 0, P1 is 1
    ''' and Start is 7, and Back from PInfo (2) lands on P1 (1).
    ''' </summary>
    Public Enum Page
        None
        P1
        PInfo
        P2
        P3
        P4
        P5
        Start
    End Enum
    ''' <summary>
    ''' Starts at None so that the constructor's assignment to P1 is a real change and runs the
    ''' None-to-P1 branch that sets up the first panel.
    ''' </summary>
    Private _Current As Page = Page.None
    Private _app As App

    Public Event PageChanging As EventHandler(Of PageChangingEventArgs)
    Public Event PageChanged As EventHandler

    ''' <summary>
    ''' The migration record shared by all pages: it is loaded into PInfo and P3, gets its fiscal
    ''' year from P4, and is replaced by the record that the start call returns.
    ''' </summary>
    Private drTraspaso As MigrationDataSet.MigrationsRow

    Public Property Current As Page
        Get
            Return _Current
        End Get
        Set(value As Page)
            ' Assigning the page that is already current raises no event.
            If Current <> value Then
                ' The handler contains no Await, so it runs to completion before RaiseEvent
                ' returns, and Cancel can be read right after.
                Dim e As New PageChangingEventArgs With {.CurrentPage = Current, .NextPage = value, .Cancel = False}
                RaiseEvent PageChanging(Me, e)
                If Not e.Cancel Then
                    _Current = value
                End If
            End If
        End Set
    End Property

    Public Sub New(ByVal drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, app As App)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.drTraspaso = drTraspaso
        ' Set before _app is assigned, which is fine because the P1 branch does not touch _app.
        Current = Page.P1
        Me._app = app
    End Sub

    Private Sub ButtonAnterior_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAnterior.Click
        Current = CType(Current - 1, Page)
    End Sub
    Private Sub ButtonSiguiente_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSiguiente.Click
        ' From P5 (6) this gives Start (7), which triggers the confirmation and start sequence.
        Current = CType(Current + 1, Page)
    End Sub

    Private Sub ButtonCancelar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancelar.Click
        ' Ends the whole application, not just this form.
        Application.Exit()
    End Sub

    Private Sub frmWizard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Appends the application version to the designer-set title.
        Text = $"{Text} (v. {_app.GetVersion()})"
    End Sub

    Private Async Sub Me_PageChanging(ByVal sender As Object, ByVal e As PageChangingEventArgs) Handles Me.PageChanging
        ' And binds tighter than Or, so each condition reads as two transitions: the forward step
        ' into a page and the backward step from the page after it.
        If e.CurrentPage = Page.None And e.NextPage = Page.P1 Or e.CurrentPage = Page.PInfo And e.NextPage = Page.P1 Then
            'P1
            ButtonCancelar.Visible = True
            ButtonAnterior.Visible = False
            ButtonSiguiente.Visible = True
            ButtonSiguiente.Text = "Siguiente >"

            P1.Visible = True
            P1.BringToFront()
            PInfo.Visible = False
            P2.Visible = False
            P3.Visible = False
            P4.Visible = False
            P5.Visible = False
            P6.Visible = False
        ElseIf e.CurrentPage = Page.P1 And e.NextPage = Page.PInfo Or e.CurrentPage = Page.P2 And e.NextPage = Page.PInfo Then
            'PInfo
            ButtonCancelar.Visible = True
            ButtonAnterior.Visible = True
            ButtonSiguiente.Visible = True
            ButtonSiguiente.Text = "Siguiente >"
            P1.Visible = False
            PInfo.Visible = True
            PInfo.BringToFront()
            P2.Visible = False
            P3.Visible = False
            P4.Visible = False
            P5.Visible = False
            P6.Visible = False
            ' The record's data is reloaded into PInfo each time the page is entered, whether
            ' moving forward or backward.
            PInfo.LoadData(drTraspaso)
        ElseIf e.CurrentPage = Page.PInfo And e.NextPage = Page.P2 Or e.CurrentPage = Page.P3 And e.NextPage = Page.P2 Then
            'P2
            ButtonCancelar.Visible = True
            ButtonAnterior.Visible = True
            ButtonSiguiente.Visible = True
            ButtonSiguiente.Text = "Siguiente >"
            P1.Visible = False
            PInfo.Visible = False
            P2.Visible = True
            P2.BringToFront()
            P3.Visible = False
            P4.Visible = False
            P5.Visible = False
            P6.Visible = False
        ElseIf e.CurrentPage = Page.P2 And e.NextPage = Page.P3 Or e.CurrentPage = Page.P4 And e.NextPage = Page.P3 Then
            'P3
            If (Not P2.CheckBoxAceptoTerminosCondiciones.Checked) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Debes aceptar los términos y condiciones para continuar", "¡Atención!", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                e.Cancel = True
            Else
                ButtonCancelar.Visible = True
                ButtonAnterior.Visible = True
                ButtonSiguiente.Visible = True
                ButtonSiguiente.Text = "Siguiente >"
                P1.Visible = False
                PInfo.Visible = False
                P2.Visible = False
                P3.Visible = True
                P3.BringToFront()
                P4.Visible = False
                P5.Visible = False
                P6.Visible = False
                P3.LoadData(drTraspaso)
            End If
        ElseIf e.CurrentPage = Page.P3 And e.NextPage = Page.P4 Or e.CurrentPage = Page.P5 And e.NextPage = Page.P4 Then
            ' The move is blocked if any selected row has an empty NIF. For example, one selected
            ' row with NIF "" gives a count of 1, so Cancel is set.
            If CType(P3.BindingSource1.DataSource, DataTable).Select().Where(Function(x) String.IsNullOrEmpty(CStr(x.Item("NIF"))) And CBool(x.Item("SELECCIONADA"))).Count() > 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Existen empresas con el NIF vacío, debe rellenarlos en la aplicación del Club del Asesor para poder continuar.", "¡Atención!", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                e.Cancel = True
            ElseIf String.IsNullOrEmpty(CStr(P3.LookUpEditAsesoria.EditValue)) AndAlso DevExpress.XtraEditors.XtraMessageBox.Show("No se ha seleccionado la empresa de la asesoría. En caso de no proporcionarse este código tendrá que realizar manualmente algunos procesos cuando inicie la aplicación. ¿Desea continuar?", "¡Atención!", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                ' Reached only when the advisory lookup is empty and the user answers No; AndAlso
                ' keeps the question from being shown when a value is chosen.
                e.Cancel = True
            Else
                'P4
                ButtonCancelar.Visible = True
                ButtonAnterior.Visible = True
                ButtonSiguiente.Visible = True
                ButtonSiguiente.Text = "Siguiente >"
                P1.Visible = False
                PInfo.Visible = False
                P2.Visible = False
                P3.Visible = False
                P4.Visible = True
                P4.BringToFront()
                P5.Visible = False
                P6.Visible = False
            End If
        ElseIf e.CurrentPage = Page.P4 And e.NextPage = Page.P5 Or e.CurrentPage = Page.Start And e.NextPage = Page.P5 Then
            'P5
            ButtonCancelar.Visible = True
            ButtonAnterior.Visible = True
            ButtonSiguiente.Visible = True
            ' The next click goes to Start, so the button is relabelled to mark the final step.
            ButtonSiguiente.Text = "Comenzar"
            P1.Visible = False
            PInfo.Visible = False
            P2.Visible = False
            P3.Visible = False
            P4.Visible = False
            P5.Visible = True
            P5.BringToFront()
            P6.Visible = False
        ElseIf e.CurrentPage = Page.P5 And e.NextPage = Page.Start Then
            'P6
            ButtonCancelar.Visible = False
            ButtonAnterior.Visible = False
            ButtonSiguiente.Visible = False
            P1.Visible = False
            PInfo.Visible = False
            P2.Visible = False
            P3.Visible = False
            P4.Visible = False
            ' Every button is hidden and P5 stays visible behind the modal dialogs while the start
            ' runs.
            P5.Visible = True
            P6.Visible = False

            Dim rows As DataRow() = CType(P3.BindingSource1.DataSource, DataTable).Select()
            ' Rows whose SELECCIONADA column is true are the companies passed on for migration.
            Dim companies As DataRow() = rows.Where(Function(x) Convert.ToBoolean(x.Item("SELECCIONADA"))).ToArray

            ' The fiscal year is copied onto the record before the confirmation dialog receives
            ' it.
            Me.drTraspaso.FiscalYearFrom = P4.FiscalYearFrom

            ' OK continues to Iniciar; any other dialog result exits the application.
            Using frm As New frmAvisoPreTraspaso(Me._app, Me.drTraspaso, companies, CStr(P3.LookUpEditAsesoria.EditValue))
                If frm.ShowDialog() = DialogResult.OK Then
                    Iniciar()
                Else
                    Application.Exit()
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The start call runs only when the record is in the PreError state; in any other state the
    ''' main form opens directly with the current record.
    ''' </summary>
    Private Async Sub Iniciar()
        ' Stays Nothing unless one of the two caught exceptions occurs; other exceptions are not
        ' handled here.
        Dim tipo As frmErrorEnviar.Tipo? = Nothing
        Dim mensaje As String = String.Empty
        Try
            If Me.drTraspaso.State = MigrationDataSet.MigrationsRow.GetStates.PreError Then
                Dim rows As DataRow() = CType(P3.BindingSource1.DataSource, DataTable).Select()
                Dim companies As DataRow() = rows.Where(Function(x) Convert.ToBoolean(x.Item("SELECCIONADA"))).ToArray
                Me.drTraspaso.FiscalYearFrom = P4.FiscalYearFrom
                ' The record returned by the start call replaces the local one, and later steps,
                ' including the main form, use the returned record.
                Me.drTraspaso = Await Me._app.Iniciar(Me.drTraspaso, companies, CStr(P3.LookUpEditAsesoria.EditValue))
                Me.Close()
            End If
            Using frmPrincipal As New MainForm(Me.drTraspaso, True, Me._app)
                frmPrincipal.ShowDialog()
                ' Closing the main form ends the application.
                Application.Exit()
            End Using
        Catch ex As OperationCanceledException
            tipo = frmErrorEnviar.Tipo.Inicio
            mensaje = ex.Message
        Catch ex As DuplicateNameException
            ' No message is kept for a duplicate migration, so the error form gets an empty
            ' string.
            tipo = frmErrorEnviar.Tipo.MigracionDuplicada
        End Try
        If tipo.HasValue Then
            ' After the error dialog, the code steps back from Start to P5 through the Start-to-P5
            ' branch. It then sets the record to PreError so that the next Comenzar repeats the
            ' start call, and empties the tables filled during loading.
            Using error_migracion As New frmErrorEnviar(tipo.Value, mensaje, Me.drTraspaso.CDAUser)
                error_migracion.ShowDialog()
            End Using
            'P5
            ButtonAnterior_Click(ButtonAnterior, EventArgs.Empty)
            'metemos en preerror
            Me.drTraspaso.State = MigrationDataSet.MigrationsRow.GetStates.PreError
            'vaciamos los datos cargados
            CType(drTraspaso.Table.DataSet, MigrationDataSet).DatabasesCDA.Clear()
            ' Each of these tables is reached through the record's parent dataset and cleared in
            ' place.
            CType(drTraspaso.Table.DataSet, MigrationDataSet).Images.Clear()
            CType(drTraspaso.Table.DataSet, MigrationDataSet).Companies.Clear()
            CType(drTraspaso.Table.DataSet, MigrationDataSet).FiscalYears.Clear()
            CType(drTraspaso.Table.DataSet, MigrationDataSet).Payrolls.Clear()
        End If
    End Sub
End Class
