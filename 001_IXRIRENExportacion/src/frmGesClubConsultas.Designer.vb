<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGesClubConsultas
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GridControlConsulta = New DevExpress.XtraGrid.GridControl()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewDefault = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RepositoryItemCheckEditSeleccion = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemProgressBarEstado = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.BarManagerConsultas = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarMenuConsultas = New DevExpress.XtraBars.Bar()
        Me.BarButtonItemActualizar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItemEjercicioDesde = New DevExpress.XtraBars.BarStaticItem()
        Me.BarEditItemEjercicioDesde = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemComboBox2 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarEditItemEmpresaAsesoria = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.BarButtonItemSeleccionarTodos = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemTraspasar = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemCheckEditActiva = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditInactiva = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.TimerProgreso = New System.Windows.Forms.Timer(Me.components)
        Me.RepositoryItemMarqueeProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        CType(Me.GridControlConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBarEstado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManagerConsultas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditActiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditInactiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControlConsulta
        '
        Me.GridControlConsulta.DataSource = Me.BindingSource1
        Me.GridControlConsulta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlConsulta.Location = New System.Drawing.Point(0, 41)
        Me.GridControlConsulta.MainView = Me.GridViewDefault
        Me.GridControlConsulta.Name = "GridControlConsulta"
        Me.GridControlConsulta.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEditSeleccion, Me.RepositoryItemProgressBarEstado, Me.RepositoryItemMarqueeProgressBar1})
        Me.GridControlConsulta.Size = New System.Drawing.Size(1280, 585)
        Me.GridControlConsulta.TabIndex = 0
        Me.GridControlConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewDefault})
        '
        'GridViewDefault
        '
        Me.GridViewDefault.GridControl = Me.GridControlConsulta
        Me.GridViewDefault.Name = "GridViewDefault"
        Me.GridViewDefault.OptionsBehavior.Editable = False
        Me.GridViewDefault.OptionsView.ColumnAutoWidth = False
        '
        'RepositoryItemCheckEditSeleccion
        '
        Me.RepositoryItemCheckEditSeleccion.AutoHeight = False
        Me.RepositoryItemCheckEditSeleccion.Name = "RepositoryItemCheckEditSeleccion"
        '
        'RepositoryItemProgressBarEstado
        '
        Me.RepositoryItemProgressBarEstado.Name = "RepositoryItemProgressBarEstado"
        '
        'BarManagerConsultas
        '
        Me.BarManagerConsultas.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarMenuConsultas, Me.Bar2})
        Me.BarManagerConsultas.DockControls.Add(Me.barDockControlTop)
        Me.BarManagerConsultas.DockControls.Add(Me.barDockControlBottom)
        Me.BarManagerConsultas.DockControls.Add(Me.barDockControlLeft)
        Me.BarManagerConsultas.DockControls.Add(Me.barDockControlRight)
        Me.BarManagerConsultas.Form = Me
        Me.BarManagerConsultas.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemActualizar, Me.BarButtonItemSeleccionarTodos, Me.BarButtonItemTraspasar, Me.BarStaticItemEjercicioDesde, Me.BarEditItemEjercicioDesde, Me.BarStaticItem1, Me.BarEditItemEmpresaAsesoria, Me.BarStaticItem2})
        Me.BarManagerConsultas.MainMenu = Me.BarMenuConsultas
        Me.BarManagerConsultas.MaxItemId = 17
        Me.BarManagerConsultas.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemComboBox1, Me.RepositoryItemComboBox2, Me.RepositoryItemCheckEditActiva, Me.RepositoryItemCheckEditInactiva, Me.RepositoryItemLookUpEdit1})
        '
        'BarMenuConsultas
        '
        Me.BarMenuConsultas.BarName = "Menú principal"
        Me.BarMenuConsultas.DockCol = 0
        Me.BarMenuConsultas.DockRow = 0
        Me.BarMenuConsultas.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarMenuConsultas.FloatLocation = New System.Drawing.Point(569, 346)
        Me.BarMenuConsultas.FloatSize = New System.Drawing.Size(541, 29)
        Me.BarMenuConsultas.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemActualizar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItemEjercicioDesde, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarEditItemEjercicioDesde), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.BarEditItemEmpresaAsesoria, "", False, True, True, 59), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemSeleccionarTodos, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemTraspasar, True)})
        Me.BarMenuConsultas.OptionsBar.MultiLine = True
        Me.BarMenuConsultas.OptionsBar.UseWholeRow = True
        Me.BarMenuConsultas.Text = "Menú principal"
        '
        'BarButtonItemActualizar
        '
        Me.BarButtonItemActualizar.Caption = "&Actualizar"
        Me.BarButtonItemActualizar.Id = 0
        Me.BarButtonItemActualizar.Name = "BarButtonItemActualizar"
        Me.BarButtonItemActualizar.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarStaticItemEjercicioDesde
        '
        Me.BarStaticItemEjercicioDesde.Caption = "Desde el ejercicio"
        Me.BarStaticItemEjercicioDesde.Id = 6
        Me.BarStaticItemEjercicioDesde.Name = "BarStaticItemEjercicioDesde"
        '
        'BarEditItemEjercicioDesde
        '
        Me.BarEditItemEjercicioDesde.Caption = "Desde el ejercicio"
        Me.BarEditItemEjercicioDesde.Edit = Me.RepositoryItemComboBox2
        Me.BarEditItemEjercicioDesde.Id = 7
        Me.BarEditItemEjercicioDesde.Name = "BarEditItemEjercicioDesde"
        '
        'RepositoryItemComboBox2
        '
        Me.RepositoryItemComboBox2.AutoHeight = False
        Me.RepositoryItemComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox2.Name = "RepositoryItemComboBox2"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Caption = "Empresa de la asesoria"
        Me.BarStaticItem2.Id = 16
        Me.BarStaticItem2.Name = "BarStaticItem2"
        '
        'BarEditItemEmpresaAsesoria
        '
        Me.BarEditItemEmpresaAsesoria.Caption = "BarEditItem1"
        Me.BarEditItemEmpresaAsesoria.Edit = Me.RepositoryItemLookUpEdit1
        Me.BarEditItemEmpresaAsesoria.Id = 15
        Me.BarEditItemEmpresaAsesoria.Name = "BarEditItemEmpresaAsesoria"
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'BarButtonItemSeleccionarTodos
        '
        Me.BarButtonItemSeleccionarTodos.Caption = "Marcar/Desmarcar todos"
        Me.BarButtonItemSeleccionarTodos.Id = 1
        Me.BarButtonItemSeleccionarTodos.Name = "BarButtonItemSeleccionarTodos"
        Me.BarButtonItemSeleccionarTodos.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItemTraspasar
        '
        Me.BarButtonItemTraspasar.Caption = "&Traspasar"
        Me.BarButtonItemTraspasar.Id = 2
        Me.BarButtonItemTraspasar.Name = "BarButtonItemTraspasar"
        Me.BarButtonItemTraspasar.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'Bar2
        '
        Me.Bar2.BarName = "Personalizada 4"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 1
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.Text = "Personalizada 4"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManagerConsultas
        Me.barDockControlTop.Size = New System.Drawing.Size(1280, 41)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 626)
        Me.barDockControlBottom.Manager = Me.BarManagerConsultas
        Me.barDockControlBottom.Size = New System.Drawing.Size(1280, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 41)
        Me.barDockControlLeft.Manager = Me.BarManagerConsultas
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 585)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1280, 41)
        Me.barDockControlRight.Manager = Me.BarManagerConsultas
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 585)
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "Imágenes"
        Me.BarStaticItem1.Id = 13
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'RepositoryItemCheckEditActiva
        '
        Me.RepositoryItemCheckEditActiva.AutoHeight = False
        Me.RepositoryItemCheckEditActiva.Name = "RepositoryItemCheckEditActiva"
        '
        'RepositoryItemCheckEditInactiva
        '
        Me.RepositoryItemCheckEditInactiva.AutoHeight = False
        Me.RepositoryItemCheckEditInactiva.Caption = ""
        Me.RepositoryItemCheckEditInactiva.Name = "RepositoryItemCheckEditInactiva"
        '
        'TimerProgreso
        '
        Me.TimerProgreso.Interval = 2000
        '
        'RepositoryItemMarqueeProgressBar1
        '
        Me.RepositoryItemMarqueeProgressBar1.Name = "RepositoryItemMarqueeProgressBar1"
        '
        'frmGesClubConsultas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1280, 626)
        Me.Controls.Add(Me.GridControlConsulta)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmGesClubConsultas"
        Me.Text = "Empresas"
        CType(Me.GridControlConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBarEstado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManagerConsultas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditActiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditInactiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControlConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewDefault As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarManagerConsultas As DevExpress.XtraBars.BarManager
    Friend WithEvents BarMenuConsultas As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItemActualizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemCheckEditSeleccion As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarButtonItemSeleccionarTodos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemTraspasar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItemEjercicioDesde As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarEditItemEjercicioDesde As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemCheckEditActiva As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditInactiva As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents TimerProgreso As System.Windows.Forms.Timer
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarEditItemEmpresaAsesoria As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents RepositoryItemProgressBarEstado As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents RepositoryItemMarqueeProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar
End Class
