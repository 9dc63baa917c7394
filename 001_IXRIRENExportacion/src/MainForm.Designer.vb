<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RibbonControlEmpresas = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.ApplicationMenuContabilidad = New DevExpress.XtraBars.Ribbon.ApplicationMenu(Me.components)
        Me.BarButtonItemSalir = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItemEstilo = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemImageComboBoxEstilo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RibbonGalleryBarItemSkins = New DevExpress.XtraBars.RibbonGalleryBarItem()
        Me.BarButtonItemSkin = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItemFecha = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItemSeleccionarServidorSQL = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemAcercade = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItemServidor = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItemVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItemConsultarEmpresas = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageEmpresas = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupAplicaciones = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageConfiguracion = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupServidorSQL = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageSalir = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupSalir = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemComboBox2 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemComboBox3 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RibbonStatusBarEmpresaActiva = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.RibbonPageGroupAcercade = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.XtraTabControlPestañas = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPageInicio = New DevExpress.XtraTab.XtraTabPage()
        Me.WebBrowser = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.TimerHora = New System.Windows.Forms.Timer(Me.components)
        Me.TimerReiniciar = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RibbonControlEmpresas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ApplicationMenuContabilidad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBoxEstilo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControlPestañas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlPestañas.SuspendLayout()
        Me.XtraTabPageInicio.SuspendLayout()
        CType(Me.WebBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControlEmpresas
        '
        Me.RibbonControlEmpresas.ApplicationButtonDropDownControl = Me.ApplicationMenuContabilidad
        Me.RibbonControlEmpresas.ApplicationButtonText = Nothing
        Me.RibbonControlEmpresas.ExpandCollapseItem.Id = 0
        Me.RibbonControlEmpresas.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControlEmpresas.ExpandCollapseItem, Me.RibbonControlEmpresas.SearchEditItem, Me.BarEditItemEstilo, Me.RibbonGalleryBarItemSkins, Me.BarButtonItemSalir, Me.BarButtonItemSkin, Me.BarStaticItemFecha, Me.BarButtonItemSeleccionarServidorSQL, Me.BarButtonItemAcercade, Me.BarStaticItemServidor, Me.BarStaticItemVersion, Me.BarButtonItemConsultarEmpresas})
        Me.RibbonControlEmpresas.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControlEmpresas.MaxItemId = 258
        Me.RibbonControlEmpresas.Name = "RibbonControlEmpresas"
        Me.RibbonControlEmpresas.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageEmpresas, Me.RibbonPageConfiguracion, Me.RibbonPageSalir})
        Me.RibbonControlEmpresas.QuickToolbarItemLinks.Add(Me.BarButtonItemSkin)
        Me.RibbonControlEmpresas.QuickToolbarItemLinks.Add(Me.BarButtonItemSalir)
        Me.RibbonControlEmpresas.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageComboBoxEstilo, Me.RepositoryItemComboBox1, Me.RepositoryItemComboBox2, Me.RepositoryItemComboBox3, Me.RepositoryItemCheckEdit1})
        Me.RibbonControlEmpresas.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2007
        Me.RibbonControlEmpresas.ShowToolbarCustomizeItem = False
        Me.RibbonControlEmpresas.Size = New System.Drawing.Size(1189, 158)
        Me.RibbonControlEmpresas.StatusBar = Me.RibbonStatusBarEmpresaActiva
        Me.RibbonControlEmpresas.Toolbar.ShowCustomizeItem = False
        '
        'ApplicationMenuContabilidad
        '
        Me.ApplicationMenuContabilidad.ItemLinks.Add(Me.BarButtonItemSalir)
        Me.ApplicationMenuContabilidad.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesText
        Me.ApplicationMenuContabilidad.Name = "ApplicationMenuContabilidad"
        Me.ApplicationMenuContabilidad.Ribbon = Me.RibbonControlEmpresas
        '
        'BarButtonItemSalir
        '
        Me.BarButtonItemSalir.Caption = "Salir"
        Me.BarButtonItemSalir.Hint = "Cierra la aplicación"
        Me.BarButtonItemSalir.Id = 7
        Me.BarButtonItemSalir.Name = "BarButtonItemSalir"
        Me.BarButtonItemSalir.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarEditItemEstilo
        '
        Me.BarEditItemEstilo.Caption = "Estilo"
        Me.BarEditItemEstilo.Edit = Me.RepositoryItemImageComboBoxEstilo
        Me.BarEditItemEstilo.EditWidth = 100
        Me.BarEditItemEstilo.Id = 5
        Me.BarEditItemEstilo.Name = "BarEditItemEstilo"
        '
        'RepositoryItemImageComboBoxEstilo
        '
        Me.RepositoryItemImageComboBoxEstilo.AutoHeight = False
        Me.RepositoryItemImageComboBoxEstilo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageComboBoxEstilo.Name = "RepositoryItemImageComboBoxEstilo"
        '
        'RibbonGalleryBarItemSkins
        '
        Me.RibbonGalleryBarItemSkins.Caption = "Skins"
        Me.RibbonGalleryBarItemSkins.Description = "Cambia la apariencia"
        Me.RibbonGalleryBarItemSkins.Id = 6
        Me.RibbonGalleryBarItemSkins.Name = "RibbonGalleryBarItemSkins"
        '
        'BarButtonItemSkin
        '
        Me.BarButtonItemSkin.ActAsDropDown = True
        Me.BarButtonItemSkin.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItemSkin.Caption = "Apariencia"
        Me.BarButtonItemSkin.Hint = "Cambia la apariencia"
        Me.BarButtonItemSkin.Id = 15
        Me.BarButtonItemSkin.Name = "BarButtonItemSkin"
        Me.BarButtonItemSkin.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'BarStaticItemFecha
        '
        Me.BarStaticItemFecha.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItemFecha.Caption = "Fecha"
        Me.BarStaticItemFecha.Id = 19
        Me.BarStaticItemFecha.Name = "BarStaticItemFecha"
        '
        'BarButtonItemSeleccionarServidorSQL
        '
        Me.BarButtonItemSeleccionarServidorSQL.Caption = "Cambiar Servidor  de Datos"
        Me.BarButtonItemSeleccionarServidorSQL.Id = 22
        Me.BarButtonItemSeleccionarServidorSQL.Name = "BarButtonItemSeleccionarServidorSQL"
        Me.BarButtonItemSeleccionarServidorSQL.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemAcercade
        '
        Me.BarButtonItemAcercade.Caption = "Contabilidad"
        Me.BarButtonItemAcercade.Id = 28
        Me.BarButtonItemAcercade.Name = "BarButtonItemAcercade"
        Me.BarButtonItemAcercade.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarStaticItemServidor
        '
        Me.BarStaticItemServidor.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItemServidor.Caption = "Servidor:"
        Me.BarStaticItemServidor.Id = 102
        Me.BarStaticItemServidor.Name = "BarStaticItemServidor"
        '
        'BarStaticItemVersion
        '
        Me.BarStaticItemVersion.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItemVersion.Id = 228
        Me.BarStaticItemVersion.Name = "BarStaticItemVersion"
        '
        'BarButtonItemConsultarEmpresas
        '
        Me.BarButtonItemConsultarEmpresas.Caption = "Consultar empresas"
        Me.BarButtonItemConsultarEmpresas.Id = 2
        Me.BarButtonItemConsultarEmpresas.Name = "BarButtonItemConsultarEmpresas"
        Me.BarButtonItemConsultarEmpresas.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonPageEmpresas
        '
        Me.RibbonPageEmpresas.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupAplicaciones})
        Me.RibbonPageEmpresas.Name = "RibbonPageEmpresas"
        Me.RibbonPageEmpresas.Text = "Empresas"
        '
        'RibbonPageGroupAplicaciones
        '
        Me.RibbonPageGroupAplicaciones.AllowTextClipping = False
        Me.RibbonPageGroupAplicaciones.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroupAplicaciones.ItemLinks.Add(Me.BarButtonItemConsultarEmpresas, True)
        Me.RibbonPageGroupAplicaciones.ItemsLayout = DevExpress.XtraBars.Ribbon.RibbonPageGroupItemsLayout.OneRow
        Me.RibbonPageGroupAplicaciones.Name = "RibbonPageGroupAplicaciones"
        Me.RibbonPageGroupAplicaciones.State = DevExpress.XtraBars.Ribbon.RibbonPageGroupState.Expanded
        Me.RibbonPageGroupAplicaciones.Text = "Empresas"
        '
        'RibbonPageConfiguracion
        '
        Me.RibbonPageConfiguracion.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupServidorSQL})
        Me.RibbonPageConfiguracion.Name = "RibbonPageConfiguracion"
        Me.RibbonPageConfiguracion.Text = "Configuración"
        '
        'RibbonPageGroupServidorSQL
        '
        Me.RibbonPageGroupServidorSQL.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroupServidorSQL.ItemLinks.Add(Me.BarButtonItemSeleccionarServidorSQL)
        Me.RibbonPageGroupServidorSQL.Name = "RibbonPageGroupServidorSQL"
        Me.RibbonPageGroupServidorSQL.Text = "Servidor de Datos"
        '
        'RibbonPageSalir
        '
        Me.RibbonPageSalir.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupSalir})
        Me.RibbonPageSalir.Name = "RibbonPageSalir"
        Me.RibbonPageSalir.Text = "Salir"
        '
        'RibbonPageGroupSalir
        '
        Me.RibbonPageGroupSalir.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroupSalir.ItemLinks.Add(Me.BarButtonItemSalir)
        Me.RibbonPageGroupSalir.Name = "RibbonPageGroupSalir"
        Me.RibbonPageGroupSalir.Text = "Salir"
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'RepositoryItemComboBox2
        '
        Me.RepositoryItemComboBox2.AutoHeight = False
        Me.RepositoryItemComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox2.Name = "RepositoryItemComboBox2"
        '
        'RepositoryItemComboBox3
        '
        Me.RepositoryItemComboBox3.AutoHeight = False
        Me.RepositoryItemComboBox3.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox3.Name = "RepositoryItemComboBox3"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RibbonStatusBarEmpresaActiva
        '
        Me.RibbonStatusBarEmpresaActiva.Dock = System.Windows.Forms.DockStyle.Top
        Me.RibbonStatusBarEmpresaActiva.ItemLinks.Add(Me.BarStaticItemServidor)
        Me.RibbonStatusBarEmpresaActiva.ItemLinks.Add(Me.BarStaticItemVersion)
        Me.RibbonStatusBarEmpresaActiva.ItemLinks.Add(Me.BarStaticItemFecha)
        Me.RibbonStatusBarEmpresaActiva.Location = New System.Drawing.Point(0, 158)
        Me.RibbonStatusBarEmpresaActiva.Name = "RibbonStatusBarEmpresaActiva"
        Me.RibbonStatusBarEmpresaActiva.Ribbon = Me.RibbonControlEmpresas
        Me.RibbonStatusBarEmpresaActiva.Size = New System.Drawing.Size(1189, 24)
        '
        'RibbonPageGroupAcercade
        '
        Me.RibbonPageGroupAcercade.AllowTextClipping = False
        Me.RibbonPageGroupAcercade.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroupAcercade.ItemLinks.Add(Me.BarButtonItemAcercade)
        Me.RibbonPageGroupAcercade.Name = "RibbonPageGroupAcercade"
        Me.RibbonPageGroupAcercade.Text = "Acerca de"
        '
        'XtraTabControlPestañas
        '
        Me.XtraTabControlPestañas.ClosePageButtonShowMode = DevExpress.XtraTab.ClosePageButtonShowMode.InTabControlHeader
        Me.XtraTabControlPestañas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControlPestañas.Location = New System.Drawing.Point(0, 182)
        Me.XtraTabControlPestañas.Name = "XtraTabControlPestañas"
        Me.XtraTabControlPestañas.SelectedTabPage = Me.XtraTabPageInicio
        Me.XtraTabControlPestañas.Size = New System.Drawing.Size(1189, 449)
        Me.XtraTabControlPestañas.TabIndex = 1
        Me.XtraTabControlPestañas.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageInicio})
        '
        'XtraTabPageInicio
        '
        Me.XtraTabPageInicio.Controls.Add(Me.WebBrowser)
        Me.XtraTabPageInicio.Name = "XtraTabPageInicio"
        Me.XtraTabPageInicio.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.XtraTabPageInicio.Size = New System.Drawing.Size(1187, 424)
        Me.XtraTabPageInicio.Text = "Inicio"
        '
        'WebBrowser
        '
        Me.WebBrowser.AllowExternalDrop = True
        Me.WebBrowser.CreationProperties = Nothing
        Me.WebBrowser.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(1187, 424)
        Me.WebBrowser.TabIndex = 0
        Me.WebBrowser.ZoomFactor = 1.0R
        '
        'TimerHora
        '
        Me.TimerHora.Enabled = True
        '
        'TimerReiniciar
        '
        Me.TimerReiniciar.Enabled = True
        Me.TimerReiniciar.Interval = 6000
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1189, 631)
        Me.Controls.Add(Me.XtraTabControlPestañas)
        Me.Controls.Add(Me.RibbonStatusBarEmpresaActiva)
        Me.Controls.Add(Me.RibbonControlEmpresas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "MainForm"
        Me.Ribbon = Me.RibbonControlEmpresas
        Me.StatusBar = Me.RibbonStatusBarEmpresaActiva
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControlEmpresas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ApplicationMenuContabilidad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBoxEstilo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControlPestañas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControlPestañas.ResumeLayout(False)
        Me.XtraTabPageInicio.ResumeLayout(False)
        CType(Me.WebBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonControlEmpresas As DevExpress.XtraBars.Ribbon.RibbonControl

    Friend WithEvents ApplicationMenuContabilidad As DevExpress.XtraBars.Ribbon.ApplicationMenu

    Friend WithEvents BarEditItemEstilo As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemImageComboBoxEstilo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents RibbonGalleryBarItemSkins As DevExpress.XtraBars.RibbonGalleryBarItem
    Friend WithEvents RibbonPageSalir As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents BarButtonItemSalir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupSalir As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemSkin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents XtraTabControlPestañas As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPageInicio As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents WebBrowser As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents BarStaticItemFecha As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents TimerHora As System.Windows.Forms.Timer
    Friend WithEvents RibbonPageConfiguracion As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupServidorSQL As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemSeleccionarServidorSQL As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemAcercade As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupAcercade As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarStaticItemServidor As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItemVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents TimerReiniciar As System.Windows.Forms.Timer
    Friend WithEvents RibbonStatusBarEmpresaActiva As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents RibbonPageEmpresas As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupAplicaciones As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemConsultarEmpresas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemComboBox3 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
