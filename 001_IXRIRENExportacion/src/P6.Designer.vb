<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P6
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
        Me.pnlFondo = New DevExpress.XtraEditors.PanelControl()
        Me.AyudaLabel1 = New IXRIREN.Exportacion.AyudaLabel()
        Me.lblAviso3 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureBoxIXRIREN = New System.Windows.Forms.PictureBox()
        Me.lblAviso2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAviso1 = New DevExpress.XtraEditors.LabelControl()
        Me.progressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.picIcono = New System.Windows.Forms.PictureBox()
        Me.lblProgreso = New DevExpress.XtraEditors.LabelControl()
        Me.lblTitulo = New DevExpress.XtraEditors.LabelControl()
        CType(Me.pnlFondo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFondo.SuspendLayout()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.progressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIcono, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFondo
        '
        Me.pnlFondo.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlFondo.Appearance.Options.UseBackColor = True
        Me.pnlFondo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlFondo.Controls.Add(Me.AyudaLabel1)
        Me.pnlFondo.Controls.Add(Me.lblAviso3)
        Me.pnlFondo.Controls.Add(Me.PictureBoxIXRIREN)
        Me.pnlFondo.Controls.Add(Me.lblAviso2)
        Me.pnlFondo.Controls.Add(Me.lblAviso1)
        Me.pnlFondo.Controls.Add(Me.progressBar)
        Me.pnlFondo.Controls.Add(Me.picIcono)
        Me.pnlFondo.Controls.Add(Me.lblProgreso)
        Me.pnlFondo.Controls.Add(Me.lblTitulo)
        Me.pnlFondo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFondo.Location = New System.Drawing.Point(0, 0)
        Me.pnlFondo.Name = "pnlFondo"
        Me.pnlFondo.Size = New System.Drawing.Size(760, 480)
        Me.pnlFondo.TabIndex = 0
        '
        'AyudaLabel1
        '
        Me.AyudaLabel1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.AyudaLabel1.Location = New System.Drawing.Point(710, 30)
        Me.AyudaLabel1.Name = "AyudaLabel1"
        Me.AyudaLabel1.Size = New System.Drawing.Size(31, 30)
        Me.AyudaLabel1.TabIndex = 29
        Me.AyudaLabel1.Text = "Ayuda"
        '
        'lblAviso3
        '
        Me.lblAviso3.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblAviso3.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblAviso3.Appearance.Options.UseFont = True
        Me.lblAviso3.Appearance.Options.UseForeColor = True
        Me.lblAviso3.Location = New System.Drawing.Point(105, 172)
        Me.lblAviso3.Name = "lblAviso3"
        Me.lblAviso3.Size = New System.Drawing.Size(163, 17)
        Me.lblAviso3.TabIndex = 13
        Me.lblAviso3.Text = "• No apagues tu ordenador"
        '
        'PictureBoxIXRIREN
        '
        Me.PictureBoxIXRIREN.Image = My.Resources.Resources.ixriren_logo_blue
        Me.PictureBoxIXRIREN.InitialImage = My.Resources.Resources.ixriren
        Me.PictureBoxIXRIREN.Location = New System.Drawing.Point(649, 412)
        Me.PictureBoxIXRIREN.Name = "PictureBoxIXRIREN"
        Me.PictureBoxIXRIREN.Size = New System.Drawing.Size(92, 50)
        Me.PictureBoxIXRIREN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxIXRIREN.TabIndex = 11
        Me.PictureBoxIXRIREN.TabStop = False
        '
        'lblAviso2
        '
        Me.lblAviso2.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblAviso2.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblAviso2.Appearance.Options.UseFont = True
        Me.lblAviso2.Appearance.Options.UseForeColor = True
        Me.lblAviso2.Location = New System.Drawing.Point(105, 148)
        Me.lblAviso2.Name = "lblAviso2"
        Me.lblAviso2.Size = New System.Drawing.Size(142, 17)
        Me.lblAviso2.TabIndex = 12
        Me.lblAviso2.Text = "• No desconectes tu red"
        '
        'lblAviso1
        '
        Me.lblAviso1.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblAviso1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblAviso1.Appearance.Options.UseFont = True
        Me.lblAviso1.Appearance.Options.UseForeColor = True
        Me.lblAviso1.Location = New System.Drawing.Point(105, 124)
        Me.lblAviso1.Name = "lblAviso1"
        Me.lblAviso1.Size = New System.Drawing.Size(150, 17)
        Me.lblAviso1.TabIndex = 11
        Me.lblAviso1.Text = "• No cierres esta ventana."
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(105, 252)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.progressBar.Properties.AppearanceFocused.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.progressBar.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.progressBar.Properties.ShowTitle = True
        Me.progressBar.Size = New System.Drawing.Size(595, 28)
        Me.progressBar.TabIndex = 10
        '
        'picIcono
        '
        Me.picIcono.BackColor = System.Drawing.Color.Transparent
        Me.picIcono.Image = My.Resources.Resources.incidencia32
        Me.picIcono.Location = New System.Drawing.Point(45, 131)
        Me.picIcono.Name = "picIcono"
        Me.picIcono.Size = New System.Drawing.Size(48, 48)
        Me.picIcono.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIcono.TabIndex = 9
        Me.picIcono.TabStop = False
        '
        'lblProgreso
        '
        Me.lblProgreso.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.lblProgreso.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblProgreso.Appearance.Options.UseFont = True
        Me.lblProgreso.Appearance.Options.UseForeColor = True
        Me.lblProgreso.Location = New System.Drawing.Point(40, 255)
        Me.lblProgreso.Name = "lblProgreso"
        Me.lblProgreso.Size = New System.Drawing.Size(54, 17)
        Me.lblProgreso.TabIndex = 0
        Me.lblProgreso.Text = "Progreso"
        '
        'lblTitulo
        '
        Me.lblTitulo.Appearance.Font = New System.Drawing.Font("Segoe UI", 22.0!)
        Me.lblTitulo.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTitulo.Appearance.Options.UseFont = True
        Me.lblTitulo.Appearance.Options.UseForeColor = True
        Me.lblTitulo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblTitulo.Location = New System.Drawing.Point(30, 30)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(600, 50)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Migración de datos en curso"
        '
        'P6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.pnlFondo)
        Me.Name = "P6"
        Me.Size = New System.Drawing.Size(760, 480)
        CType(Me.pnlFondo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFondo.ResumeLayout(False)
        Me.pnlFondo.PerformLayout()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.progressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIcono, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlFondo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblTitulo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents picIcono As System.Windows.Forms.PictureBox
    Friend WithEvents lblAviso3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAviso2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAviso1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblProgreso As DevExpress.XtraEditors.LabelControl
    Friend WithEvents progressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents PictureBoxIXRIREN As System.Windows.Forms.PictureBox

    Friend WithEvents AyudaLabel1 As IXRIREN.Exportacion.AyudaLabel
End Class
