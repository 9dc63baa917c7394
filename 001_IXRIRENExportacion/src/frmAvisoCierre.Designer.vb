<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvisoCierre
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New DevExpress.XtraEditors.PanelControl()
        Me.SimpleButtonNO = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAviso1 = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButtonSI = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SimpleButtonNO)
        Me.Panel1.Controls.Add(Me.LabelControl1)
        Me.Panel1.Controls.Add(Me.LabelControl2)
        Me.Panel1.Controls.Add(Me.LabelControl4)
        Me.Panel1.Controls.Add(Me.lblAviso1)
        Me.Panel1.Controls.Add(Me.SimpleButtonSI)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(503, 232)
        Me.Panel1.TabIndex = 0
        '
        'SimpleButtonNO
        '
        Me.SimpleButtonNO.Appearance.BackColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Question
        Me.SimpleButtonNO.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.SimpleButtonNO.Appearance.ForeColor = System.Drawing.Color.White
        Me.SimpleButtonNO.Appearance.Options.UseBackColor = True
        Me.SimpleButtonNO.Appearance.Options.UseFont = True
        Me.SimpleButtonNO.Appearance.Options.UseForeColor = True
        Me.SimpleButtonNO.DialogResult = System.Windows.Forms.DialogResult.No
        Me.SimpleButtonNO.Location = New System.Drawing.Point(295, 184)
        Me.SimpleButtonNO.Name = "SimpleButtonNO"
        Me.SimpleButtonNO.Size = New System.Drawing.Size(120, 28)
        Me.SimpleButtonNO.TabIndex = 22
        Me.SimpleButtonNO.Text = "No"
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(9, 144)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(482, 17)
        Me.LabelControl1.TabIndex = 21
        Me.LabelControl1.Text = "¿Está seguro que desea cerrar el formulario?"
        '
        'LabelControl2
        '
        Me.LabelControl2.AllowHtmlString = True
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(9, 93)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(482, 34)
        Me.LabelControl2.TabIndex = 20
        Me.LabelControl2.Text = "Una vez se haya realizado el envio de datos, podrá cerrar esta ventana y el proce" &
    "so seguirá en un segundo plano."
        '
        'LabelControl4
        '
        Me.LabelControl4.AllowHtmlString = True
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LabelControl4.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Appearance.Options.UseForeColor = True
        Me.LabelControl4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl4.Location = New System.Drawing.Point(13, 48)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(482, 34)
        Me.LabelControl4.TabIndex = 16
        Me.LabelControl4.Text = "Si cierra la ventana en este momento, el proceso de envio de datos se detendrá ha" &
    "sta que vuelva a abrir la ventana."
        '
        'lblAviso1
        '
        Me.lblAviso1.AllowHtmlString = True
        Me.lblAviso1.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblAviso1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblAviso1.Appearance.Options.UseFont = True
        Me.lblAviso1.Appearance.Options.UseForeColor = True
        Me.lblAviso1.Location = New System.Drawing.Point(13, 17)
        Me.lblAviso1.Name = "lblAviso1"
        Me.lblAviso1.Size = New System.Drawing.Size(318, 17)
        Me.lblAviso1.TabIndex = 12
        Me.lblAviso1.Text = "<b>No se puede continuar la migración de tu software.</b>"
        '
        'SimpleButtonSI
        '
        Me.SimpleButtonSI.Appearance.BackColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Question
        Me.SimpleButtonSI.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.SimpleButtonSI.Appearance.ForeColor = System.Drawing.Color.White
        Me.SimpleButtonSI.Appearance.Options.UseBackColor = True
        Me.SimpleButtonSI.Appearance.Options.UseFont = True
        Me.SimpleButtonSI.Appearance.Options.UseForeColor = True
        Me.SimpleButtonSI.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.SimpleButtonSI.Location = New System.Drawing.Point(71, 184)
        Me.SimpleButtonSI.Name = "SimpleButtonSI"
        Me.SimpleButtonSI.Size = New System.Drawing.Size(120, 28)
        Me.SimpleButtonSI.TabIndex = 1
        Me.SimpleButtonSI.Text = "Sí"
        '
        'frmAvisoCierre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(503, 232)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvisoCierre"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IXRIREN ERP Despachos - Asistente de migración de datos"
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SimpleButtonSI As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblAviso1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButtonNO As DevExpress.XtraEditors.SimpleButton
End Class
