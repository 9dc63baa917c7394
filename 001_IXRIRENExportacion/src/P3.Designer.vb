<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P3
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.RadioGroupOpciones = New DevExpress.XtraEditors.RadioGroup()
        Me.GridControlConsulta = New DevExpress.XtraGrid.GridControl()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridViewDefault = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RepositoryItemCheckEditSeleccion = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarEditItemEmpresaAsesoria = New DevExpress.XtraBars.BarEditItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.LookUpEditAsesoria = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureBoxIXRIREN = New System.Windows.Forms.PictureBox()
        Me.SimpleButtonMarcarDesmarcar = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.RadioGroupOpciones.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditAsesoria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Appearance.Font = New System.Drawing.Font("Segoe UI", 22.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label1.Appearance.Options.UseFont = True
        Me.Label1.Appearance.Options.UseForeColor = True
        Me.Label1.Location = New System.Drawing.Point(30, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(402, 40)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Selección de empresas a migrar"
        '
        'RadioGroupOpciones
        '
        Me.RadioGroupOpciones.Location = New System.Drawing.Point(18, 76)
        Me.RadioGroupOpciones.Name = "RadioGroupOpciones"
        Me.RadioGroupOpciones.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.RadioGroupOpciones.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.RadioGroupOpciones.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.RadioGroupOpciones.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroupOpciones.Properties.Appearance.Options.UseFont = True
        Me.RadioGroupOpciones.Properties.Appearance.Options.UseForeColor = True
        Me.RadioGroupOpciones.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RadioGroupOpciones.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Todas"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Solo activas"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Personalizada")})
        Me.RadioGroupOpciones.Properties.ItemsLayout = DevExpress.XtraEditors.RadioGroupItemsLayout.Flow
        Me.RadioGroupOpciones.Size = New System.Drawing.Size(326, 32)
        Me.RadioGroupOpciones.TabIndex = 8
        '
        'GridControlConsulta
        '
        Me.GridControlConsulta.DataSource = Me.BindingSource1
        Me.GridControlConsulta.Location = New System.Drawing.Point(18, 117)
        Me.GridControlConsulta.MainView = Me.GridViewDefault
        Me.GridControlConsulta.Name = "GridControlConsulta"
        Me.GridControlConsulta.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEditSeleccion})
        Me.GridControlConsulta.Size = New System.Drawing.Size(723, 289)
        Me.GridControlConsulta.TabIndex = 9
        Me.GridControlConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewDefault})
        '
        'GridViewDefault
        '
        Me.GridViewDefault.GridControl = Me.GridControlConsulta
        Me.GridViewDefault.Name = "GridViewDefault"
        Me.GridViewDefault.OptionsBehavior.Editable = False
        Me.GridViewDefault.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridViewDefault.OptionsView.ColumnAutoWidth = False
        Me.GridViewDefault.OptionsView.ShowAutoFilterRow = True
        Me.GridViewDefault.OptionsView.ShowGroupPanel = False
        Me.GridViewDefault.OptionsView.ShowIndicator = False
        '
        'RepositoryItemCheckEditSeleccion
        '
        Me.RepositoryItemCheckEditSeleccion.AutoHeight = False
        Me.RepositoryItemCheckEditSeleccion.Name = "RepositoryItemCheckEditSeleccion"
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
        Me.BarEditItemEmpresaAsesoria.Edit = Nothing
        Me.BarEditItemEmpresaAsesoria.Id = 15
        Me.BarEditItemEmpresaAsesoria.Name = "BarEditItemEmpresaAsesoria"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "Empresa de la asesoria"
        Me.BarStaticItem1.Id = 16
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Nothing
        Me.BarEditItem1.Id = 15
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'LookUpEditAsesoria
        '
        Me.LookUpEditAsesoria.Location = New System.Drawing.Point(675, 82)
        Me.LookUpEditAsesoria.Name = "LookUpEditAsesoria"
        Me.LookUpEditAsesoria.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LookUpEditAsesoria.Properties.NullText = ""
        Me.LookUpEditAsesoria.Size = New System.Drawing.Size(66, 20)
        Me.LookUpEditAsesoria.TabIndex = 10
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(532, 84)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(137, 17)
        Me.LabelControl1.TabIndex = 11
        Me.LabelControl1.Text = "Empresa de la asesoría"
        '
        'PictureBoxIXRIREN
        '
        Me.PictureBoxIXRIREN.Image = My.Resources.Resources.ixriren_logo_blue
        Me.PictureBoxIXRIREN.InitialImage = My.Resources.Resources.ixriren
        Me.PictureBoxIXRIREN.Location = New System.Drawing.Point(649, 412)
        Me.PictureBoxIXRIREN.Name = "PictureBoxIXRIREN"
        Me.PictureBoxIXRIREN.Size = New System.Drawing.Size(92, 50)
        Me.PictureBoxIXRIREN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxIXRIREN.TabIndex = 13
        Me.PictureBoxIXRIREN.TabStop = False
        '
        'SimpleButtonMarcarDesmarcar
        '
        Me.SimpleButtonMarcarDesmarcar.Location = New System.Drawing.Point(350, 82)
        Me.SimpleButtonMarcarDesmarcar.Name = "SimpleButtonMarcarDesmarcar"
        Me.SimpleButtonMarcarDesmarcar.Size = New System.Drawing.Size(130, 23)
        Me.SimpleButtonMarcarDesmarcar.TabIndex = 14
        Me.SimpleButtonMarcarDesmarcar.TabStop = False
        Me.SimpleButtonMarcarDesmarcar.Text = "Marcar/desmarcar todos"
        '
        'P3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.SimpleButtonMarcarDesmarcar)
        Me.Controls.Add(Me.PictureBoxIXRIREN)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LookUpEditAsesoria)
        Me.Controls.Add(Me.GridControlConsulta)
        Me.Controls.Add(Me.RadioGroupOpciones)
        Me.Controls.Add(Me.Label1)
        Me.Name = "P3"
        Me.Size = New System.Drawing.Size(760, 480)
        CType(Me.RadioGroupOpciones.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditAsesoria.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RadioGroupOpciones As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents GridControlConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewDefault As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemCheckEditSeleccion As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarEditItemEmpresaAsesoria As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents LookUpEditAsesoria As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureBoxIXRIREN As PictureBox
    Friend WithEvents SimpleButtonMarcarDesmarcar As DevExpress.XtraEditors.SimpleButton
End Class
