' The main ribbon window hosts a tab control in which a query form is opened as a tab, and lets
' the user change ribbon style and skin, open dialogs and exit. The constructor applies global
' skin settings and stores the migration row, wizard flag and app object, which are passed on to
' the query form. Load runs Configurar for captions, icons and server status text, then builds the
' TabController over the tab pages and calls the query click handler so the "Empresas" tab opens.
' Closing hands over to that query form's closing logic so it can cancel the shutdown. One timer
' refreshes the clock and another offers a close prompt at 04:01.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports Intersoft.Biblioteca.AccesoDatos
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.Skins
Imports DevExpress.UserSkins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraTab
Imports Club
Imports Club.VisorWebExterno
Imports Club.RecursosComunes
Imports DevExpress.XtraBars.Helpers
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports IXRIREN.Common

Partial Public Class MainForm
    Inherits RibbonForm

    ''' <summary>
    ''' Assigned in MainForm_Load, so any handler that uses it must run after Load has created it.
    ''' </summary>
    Public WithEvents _TabsControl As Club.RecursosComunes.TabController
    ''' <summary>
    ''' These three fields are only stored here and are passed unchanged to frmGesClubConsultas when
    ''' the query tab is built.
    ''' </summary>
    Private drTraspaso As MigrationDataSet.MigrationsRow
    ''' <summary>
    ''' Stays Nothing until the query tab is created; MainForm_Closing checks for that.
    ''' </summary>
    Private frm As frmGesClubConsultas = Nothing
    Private fromWizard As Boolean
    Private app As App

    Protected Overrides ReadOnly Property SupportAdvancedTitlePainting As Boolean
        Get
            ' Turns off DevExpress advanced title painting for this form.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Global editor settings and skin registration run before InitializeComponent; the registered
    ''' bonus skins are what the gallery lists and what SetSkinStyle below can select.
    ''' </summary>
    Public Sub New(drTraspaso As MigrationDataSet.MigrationsRow, fromWizard As Boolean, app As App)
        WindowsFormsSettings.AllowAutoFilterConditionChange = DefaultBoolean.[False]

        BonusSkins.Register()
        SkinManager.EnableFormSkins()

        Me.InitializeComponent()
        Me.InitSkinGallery()
        Me.InitEditors()
        Me.BarEditItemEstilo.EditValue = Me.RibbonControlEmpresas.RibbonStyle
        UserLookAndFeel.Default.SetSkinStyle("IxrirenSkin")
        ' With Style set to Skin, controls draw with the skin chosen on the line above.
        UserLookAndFeel.Default.Style = LookAndFeelStyle.Skin

        Me.drTraspaso = drTraspaso
        Me.fromWizard = fromWizard
        Me.app = app
    End Sub

    'Inicializar el skin para RibbonForm
    Private Sub InitSkinGallery()
        SkinHelper.InitSkinGallery(Me.RibbonGalleryBarItemSkins, True)
    End Sub

    Public Sub InitEditors()
        ' Each item's value is a RibbonControlStyle, which BarEditItemEstilo_EditValueChanged
        ' casts back; -1 means the item has no image.
        Me.RepositoryItemImageComboBoxEstilo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Office 2007", RibbonControlStyle.Office2007, -1))
        Me.RepositoryItemImageComboBoxEstilo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Office 2010", RibbonControlStyle.Office2010, -1))

        Me.BarEditItemEstilo.EditValue = Me.RibbonControlEmpresas.RibbonStyle
    End Sub

    ''' <summary>
    ''' Configurar runs first and rethrows any failure. The TabController is created next, before
    ''' the query handler is called, because that handler calls BuscarTab on _TabsControl.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Configurar()

        ' Suscribir TabsControl
        Me._TabsControl = New Club.RecursosComunes.TabController(Me.XtraTabControlPestañas)

        '' Al cargar el formulario, se abre el formulario de consulta de empresas
        Me.BarButtonItemConsultarEmpresas_ItemClick(Me, New ItemClickEventArgs(Nothing, Nothing))
    End Sub

    Private Sub TimerHora_Tick(sender As Object, e As EventArgs) Handles TimerHora.Tick
        ' Shows the current date and time in the current culture's default format.
        Me.BarStaticItemFecha.Caption = DateTime.Now.ToString()
    End Sub

    Private Sub XtraTabControlPestañas_CloseButtonClick(sender As Object, e As EventArgs) Handles XtraTabControlPestañas.CloseButtonClick
        ' The index to select is computed before CerrarTab changes the tabs: closing the tab at
        ' index 3 selects 2, and closing the tab at index 0 keeps 0.
        Try
            'Determinamos el control activo después de cerrar la pestaña
            Dim Indice As Integer = CInt(IIf(Me.XtraTabControlPestañas.SelectedTabPageIndex = 0, 0, Me.XtraTabControlPestañas.SelectedTabPageIndex - 1))

            'Cerrar Pestaña
            Me._TabsControl.CerrarTab(Me.XtraTabControlPestañas.SelectedTabPageIndex)

            'Restablecer el control activo
            Me.XtraTabControlPestañas.SelectedTabPageIndex = Indice
        Catch ex As Exception
            ' Errors are shown to the user instead of leaving the event handler.
            XtraMessageBox.Show(ex.Message, "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Configurar()
        Try
            Apariencia.Formulario.Cambiar(Me)
            'Inicializamos variables con datos de configuración de la Aplicación
            Me.RibbonControlEmpresas.ApplicationCaption = String.Format("Exportacion del Club del Asesor Ver. {0}", Application.ProductVersion)
            Me.Icon = Apariencia.Iconos.Club.LogoClub32
            Me.RibbonControlEmpresas.ApplicationIcon = Apariencia.Imagenes.Club.logoClubBlanco24
            'Inicializamos variables con datos de seguridad
            Me.BarButtonItemSeleccionarServidorSQL.Glyph = Apariencia.Imagenes.MenuContabilidad.Iconos32x32.CambiarServidorSQL
            ' The button is disabled again at the end of this method, so it only stays enabled if
            ' a step in between throws.
            Me.BarButtonItemSeleccionarServidorSQL.Enabled = True
            Me.BarButtonItemConsultarEmpresas.Glyph = Apariencia.Imagenes.MenuContabilidad.Iconos32x32.Revisar
            Me.BarButtonItemAcercade.Glyph = Apariencia.Imagenes.Club.LogoClubTrasparente
            Me.BarButtonItemSalir.LargeGlyph = Apariencia.Imagenes.MenuContabilidad.Iconos32x32.Salir
            Me.BarButtonItemSalir.Glyph = Apariencia.Imagenes.Mantenimiento.Salir

            'Skins
            Me.RibbonControlEmpresas.ForceInitialize()
            ' ForceInitialize runs first so the ribbon is ready. The drop-down gallery is then
            ' tied to it, filled with skins and attached to BarButtonItemSkin.
            Dim PopupGallery = New DevExpress.XtraBars.Ribbon.GalleryDropDown()
            PopupGallery.Ribbon = Me.RibbonControlEmpresas
            SkinHelper.InitSkinGalleryDropDown(PopupGallery)
            Me.BarButtonItemSkin.DropDownControl = PopupGallery

            ' Placeholder order differs from argument order: the user code comes first, then the
            ' server name, then the version in parentheses.
            Me.BarStaticItemServidor.Caption = String.Format(" {1} Servidor: {0} (v. {2}) ", Configuracion.ServidorSQL.Nombre, New Usuario().Code, Me.app.GetVersion())

            Me.RibbonControlEmpresas.SelectedPage = Me.RibbonPageEmpresas
            'Inhabilitamos la opción de Servidores de datos.
            Me.BarButtonItemSeleccionarServidorSQL.Enabled = False
        Catch ex As Exception
            ' Rethrows with the original stack, so the failure reaches MainForm_Load.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Walks backwards so that each removal does not shift the indices of pages not yet visited;
    ''' only pages named "XtraTabPageInicio" or "Empresas" are kept.
    ''' </summary>
    Friend Sub CerrarPestañasYCambiarEmpresa()
        'Recorremos las pestañas abiertas y las eliminamos

        For i As Integer = Me.XtraTabControlPestañas.TabPages.Count - 1 To 0 Step -1
            With Me.XtraTabControlPestañas.TabPages.[Item](i)
                If Not (.Name.Equals("XtraTabPageInicio") OrElse .Name.Equals("Empresas")) Then
                    Me.XtraTabControlPestañas.TabPages.Remove(Me.XtraTabControlPestañas.TabPages(i))
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Checks the Name of every open form and returns True on the first match, False if none
    ''' matches.
    ''' </summary>
    Public Function FormularioAbierto(ByVal NombreFormulario As String) As Boolean
        For Each Formulario As Form In Application.OpenForms
            If Formulario.Name = NombreFormulario Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads the path of the master database's first file and cuts it just before "master.mdf", so
    ''' 'C:\Data\master.mdf' yields 'C:\Data\'. LOWER makes the file name match case-insensitive.
    ''' </summary>
    Private Function ObtenerRutaSql() As String
        Dim sl As String = String.Empty
        Try
            Using DB As New AccesoSQL(Configuracion.ServidorSQL.Nombre, Configuracion.ServidorSQL.Usuario, Configuracion.ServidorSQL.Password)
                Dim dtInfo As DataTable

                Dim sql As New StringBuilder()

                sql.Append("SELECT SUBSTRING(physical_name, 1, CHARINDEX(N'master.mdf', LOWER(physical_name)) - 1) AS RutaSql ")
                sql.Append("FROM master.sys.master_files ")
                sql.Append("WHERE database_id = 1 AND file_id = 1")

                dtInfo = DB.SeleccionarSQL(sql.ToString())

                ' If no row is returned, or the query or connection fails (SQL Server rejects the
                ' -1 length when "master.mdf" is not found), the result is an empty string.
                If dtInfo.Rows.Count > 0 Then
                    sl = dtInfo.Rows(0).Item("RutaSql").ToString()
                Else
                    ' No utilizo ningun MessageBox.Show ya que los TPV no tienen Interface visual.
                End If
            End Using
        Catch ex As Exception
            sl = String.Empty
        End Try
        Return sl
    End Function

    ''' <summary>
    ''' As an Async Sub it cannot be awaited by callers. The WebView2 user data folder is placed
    ''' under the local application data folder, with one subfolder per application name.
    ''' </summary>
    Public Shared Async Sub IniciarNavegador(ByVal Navegador As WebView2, ByVal NombreAplicacion As String)
        Try
            Dim RaizTemporal As String = Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Club_del_Asesor")
            Dim CarpetaTemporales As String = Path.Combine(RaizTemporal, String.Format("{0}_Webview2", NombreAplicacion))

            ' Awaited, not blocked on, so its completion can come back through the UI thread's
            ' message loop.
            Dim wvEvn As CoreWebView2Environment = Await CoreWebView2Environment.CreateAsync(Nothing, CarpetaTemporales, Nothing)

            ' Binds the control to the environment created above, so it uses the data folder
            ' chosen here.
            Navegador.EnsureCoreWebView2Async(wvEvn)
        Catch ex As Exception
        End Try
    End Sub

#Region "Métodos de interfaz de usuario"
    ''' <summary>
    ''' The selected value is cast back to RibbonControlStyle. Office2007 shows the transparent
    ''' logo, Office2010 clears the icon, and any other style leaves the icon as it is.
    ''' </summary>
    Private Sub BarEditItemEstilo_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BarEditItemEstilo.EditValueChanged
        Try
            Me.RibbonControlEmpresas.RibbonStyle = CType(Me.BarEditItemEstilo.EditValue, RibbonControlStyle)

            Select Case Me.RibbonControlEmpresas.RibbonStyle
                Case RibbonControlStyle.Office2007
                    Me.RibbonControlEmpresas.ApplicationIcon = Apariencia.Imagenes.Club.LogoClubTrasparente
                Case RibbonControlStyle.Office2010
                    Me.RibbonControlEmpresas.ApplicationIcon = Nothing
            End Select

        Catch ex As Exception
            XtraMessageBox.Show(String.Format("Excepción: {0}", ex.Message), "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is modal and owned by this form. Finally restores the cursor even if the dialog
    ''' throws, and this local frm is separate from the field of the same name.
    ''' </summary>
    Private Sub BarButtonItemSeleccionarServidorSQL_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemSeleccionarServidorSQL.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor
            Using frm As Form = New frmSeleccionServidorSQL()
                frm.Owner = Me
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(String.Format("Excepción: {0}", ex.Message), "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the server dialog: modal, owned, disposed by Using, cursor restored in
    ''' Finally.
    ''' </summary>
    Private Sub BarButtonItemAcercade_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemAcercade.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor
            Using frm As Form = New frmAcercade()
                frm.Owner = Me
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(String.Format("Excepción: {0}", ex.Message), "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BarButtonItemSalir_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemSalir.ItemClick
        ' Closing raises MainForm_Closing, where the query form may cancel it.
        Me.Close()
    End Sub

    Private Sub TimerReiniciar_Tick(sender As Object, e As EventArgs) Handles TimerReiniciar.Tick
        Try
            ' Acts only during 04:01, and only when the number of open forms equals the tab page
            ' count minus one, for example 3 tab pages and 2 open forms.
            If DateTime.Now.Hour = 4 And DateTime.Now.Minute = 1 Then
                If Application.OpenForms.Count >= 1 Then
                    If Application.OpenForms.Count = Me.XtraTabControlPestañas.TabPages.Count - 1 Then
                        Using frm As Form = New frmCierreAplicacion
                            ' The main form closes only if the prompt returns OK.
                            If frm.ShowDialog() = DialogResult.OK Then
                                Me.Close()
                            End If
                        End Using
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Calls the query form's closing handler with a user-closing reason and copies its Cancel
    ''' back, so that form can stop the shutdown. Without a query form, closing proceeds.
    ''' </summary>
    Private Sub MainForm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Not Me.frm Is Nothing Then
            Dim args As New FormClosingEventArgs(CloseReason.UserClosing, False)

            Me.frm.frmGesClubConsultas_FormClosing(Me.frm, args)

            e.Cancel = args.Cancel
        End If

    End Sub

    ''' <summary>
    ''' BuscarTab returning 0 is taken to mean no "Empresas" tab exists yet. An existing tab is left
    ''' as is, so repeat clicks do not open duplicates.
    ''' </summary>
    Private Async Sub BarButtonItemConsultarEmpresas_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemConsultarEmpresas.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor
            'Inicializar Control
            If Me._TabsControl.BuscarTab("Empresas", Nothing) = 0 Then
                Me.frm = New frmGesClubConsultas(Me.drTraspaso, Me.fromWizard, Me.app)
                ' InitializeAsync is awaited before the form is added as a tab, so the tab only
                ' shows a form whose setup has finished. When called from Load, Load continues at
                ' this await.
                Await Me.frm.InitializeAsync()

                Me.frm.Owner = Me
                Me._TabsControl.AñadirTab("Empresas", Me.frm)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(String.Format("Excepción: {0}", ex.Message), "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs after the await completes or fails, so the wait cursor stays on for the whole
            ' setup.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region


End Class
