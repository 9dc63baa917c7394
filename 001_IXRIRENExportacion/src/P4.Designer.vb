<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class P4
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(P4))
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.RadioGroupOpciones = New DevExpress.XtraEditors.RadioGroup()
        Me.PictureBoxIXRIREN = New System.Windows.Forms.PictureBox()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroupOpciones.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Appearance.Font = New System.Drawing.Font("Segoe UI", 22.0!)
        Me.Label1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label1.Appearance.Options.UseFont = True
        Me.Label1.Appearance.Options.UseForeColor = True
        Me.Label1.Location = New System.Drawing.Point(30, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(397, 40)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Selección de ejercicios a migrar"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(27, 82)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(663, 51)
        Me.LabelControl2.TabIndex = 13
        Me.LabelControl2.Text = resources.GetString("LabelControl2.Text")
        '
        'ComboBoxEdit1
        '
        Me.ComboBoxEdit1.Location = New System.Drawing.Point(328, 296)
        Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
        Me.ComboBoxEdit1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.ComboBoxEdit1.Properties.Appearance.Options.UseFont = True
        Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEdit1.Size = New System.Drawing.Size(100, 24)
        Me.ComboBoxEdit1.TabIndex = 15
        '
        'RadioGroupOpciones
        '
        Me.RadioGroupOpciones.Location = New System.Drawing.Point(191, 207)
        Me.RadioGroupOpciones.Name = "RadioGroupOpciones"
        Me.RadioGroupOpciones.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.RadioGroupOpciones.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.RadioGroupOpciones.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.RadioGroupOpciones.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroupOpciones.Properties.Appearance.Options.UseFont = True
        Me.RadioGroupOpciones.Properties.Appearance.Options.UseForeColor = True
        Me.RadioGroupOpciones.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RadioGroupOpciones.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Todos los ejercicios"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "5 últimos Ejercicios  ¡Opción recomendada!"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Personalizado")})
        Me.RadioGroupOpciones.Size = New System.Drawing.Size(295, 124)
        Me.RadioGroupOpciones.TabIndex = 14
        '
        'PictureBoxIXRIREN
        '
        Me.PictureBoxIXRIREN.Image = My.Resources.Resources.ixriren_logo_blue
        Me.PictureBoxIXRIREN.InitialImage = My.Resources.Resources.ixriren
        Me.PictureBoxIXRIREN.Location = New System.Drawing.Point(649, 412)
        Me.PictureBoxIXRIREN.Name = "PictureBoxIXRIREN"
        Me.PictureBoxIXRIREN.Size = New System.Drawing.Size(92, 50)
        Me.PictureBoxIXRIREN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxIXRIREN.TabIndex = 16
        Me.PictureBoxIXRIREN.TabStop = False
        '
        'P4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PictureBoxIXRIREN)
        Me.Controls.Add(Me.ComboBoxEdit1)
        Me.Controls.Add(Me.RadioGroupOpciones)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "P4"
        Me.Size = New System.Drawing.Size(760, 480)
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroupOpciones.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RadioGroupOpciones As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PictureBoxIXRIREN As System.Windows.Forms.PictureBox
End Class
