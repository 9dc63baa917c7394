<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorEnviar
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New DevExpress.XtraEditors.PanelControl()
        Me.HyperlinkLabelControl1 = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAviso1 = New DevExpress.XtraEditors.LabelControl()
        Me.ButtonSiguiente = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.HyperlinkLabelControl1)
        Me.Panel1.Controls.Add(Me.LabelControl1)
        Me.Panel1.Controls.Add(Me.LabelControl4)
        Me.Panel1.Controls.Add(Me.lblAviso1)
        Me.Panel1.Controls.Add(Me.ButtonSiguiente)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(503, 247)
        Me.Panel1.TabIndex = 0
        '
        'HyperlinkLabelControl1
        '
        Me.HyperlinkLabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HyperlinkLabelControl1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.HyperlinkLabelControl1.Appearance.Options.UseFont = True
        Me.HyperlinkLabelControl1.Appearance.Options.UseForeColor = True
        Me.HyperlinkLabelControl1.Location = New System.Drawing.Point(115, 132)
        Me.HyperlinkLabelControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.HyperlinkLabelControl1.Name = "HyperlinkLabelControl1"
        Me.HyperlinkLabelControl1.Size = New System.Drawing.Size(254, 21)
        Me.HyperlinkLabelControl1.TabIndex = 19
        Me.HyperlinkLabelControl1.Text = "<href=implantaciones@empresa.example>implantaciones@empresa.example</href>"
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(13, 168)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(482, 34)
        Me.LabelControl1.TabIndex = 18
        Me.LabelControl1.Text = "Nuestro equipo revisará tu caso de inmediato para guiarte en el inicio de la migra" & _
    "ción."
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
        Me.LabelControl4.Size = New System.Drawing.Size(482, 51)
        Me.LabelControl4.TabIndex = 16
        Me.LabelControl4.Text = "Ha ocurrido un inconveniente al intentar comenzar la transferencia de tus datos." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Para ayudarte a iniciar el " & _
    "proceso correctamente, por favor ponte en contacto con nuestro equipo de implant" & _
    "aciones:"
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
        Me.lblAviso1.Size = New System.Drawing.Size(322, 17)
        Me.lblAviso1.TabIndex = 12
        Me.lblAviso1.Text = "<b>No se ha podido iniciar la migración de tu software.</b>"
        '
        'ButtonSiguiente
        '
        Me.ButtonSiguiente.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonSiguiente.Appearance.BackColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Question
        Me.ButtonSiguiente.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonSiguiente.Appearance.ForeColor = System.Drawing.Color.White
        Me.ButtonSiguiente.Appearance.Options.UseBackColor = True
        Me.ButtonSiguiente.Appearance.Options.UseFont = True
        Me.ButtonSiguiente.Appearance.Options.UseForeColor = True
        Me.ButtonSiguiente.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonSiguiente.Location = New System.Drawing.Point(186, 208)
        Me.ButtonSiguiente.Name = "ButtonSiguiente"
        Me.ButtonSiguiente.Size = New System.Drawing.Size(120, 28)
        Me.ButtonSiguiente.TabIndex = 1
        Me.ButtonSiguiente.Text = "Aceptar"
        '
        'frmErrorEnviar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(503, 247)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmErrorEnviar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IXRIREN ERP Despachos - Asistente de migración de datos"
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ButtonSiguiente As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblAviso1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents HyperlinkLabelControl1 As DevExpress.XtraEditors.HyperlinkLabelControl
End Class
