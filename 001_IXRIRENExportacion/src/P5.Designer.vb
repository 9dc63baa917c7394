<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class P5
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
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.picIcono = New System.Windows.Forms.PictureBox()
        Me.lnkPortal = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.lblInfoPie = New DevExpress.XtraEditors.LabelControl()
        Me.PictureBoxIXRIREN = New System.Windows.Forms.PictureBox()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.picIcono, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label1.Size = New System.Drawing.Size(273, 40)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Inicio de la migración"
        '
        'picIcono
        '
        Me.picIcono.BackColor = System.Drawing.Color.Transparent
        Me.picIcono.Image = My.Resources.Resources.incidencia32
        Me.picIcono.Location = New System.Drawing.Point(17, 105)
        Me.picIcono.Name = "picIcono"
        Me.picIcono.Size = New System.Drawing.Size(48, 48)
        Me.picIcono.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIcono.TabIndex = 29
        Me.picIcono.TabStop = False
        '
        'lnkPortal
        '
        Me.lnkPortal.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lnkPortal.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lnkPortal.Appearance.Options.UseFont = True
        Me.lnkPortal.Appearance.Options.UseForeColor = True
        Me.lnkPortal.Location = New System.Drawing.Point(77, 418)
        Me.lnkPortal.Name = "lnkPortal"
        Me.lnkPortal.Size = New System.Drawing.Size(244, 17)
        Me.lnkPortal.TabIndex = 31
        Me.lnkPortal.Text = "Portal de evolución Ixriren ERP Despachos"
        '
        'lblInfoPie
        '
        Me.lblInfoPie.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.lblInfoPie.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblInfoPie.Appearance.Options.UseFont = True
        Me.lblInfoPie.Appearance.Options.UseForeColor = True
        Me.lblInfoPie.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblInfoPie.Location = New System.Drawing.Point(31, 398)
        Me.lblInfoPie.Name = "lblInfoPie"
        Me.lblInfoPie.Size = New System.Drawing.Size(560, 40)
        Me.lblInfoPie.TabIndex = 32
        Me.lblInfoPie.Text = "Si necesitas más información, recuerda que puedes encontrar todo lo necesario en" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nuestro "
        '
        'PictureBoxIXRIREN
        '
        Me.PictureBoxIXRIREN.Image = My.Resources.Resources.ixriren_logo_blue
        Me.PictureBoxIXRIREN.InitialImage = My.Resources.Resources.ixriren
        Me.PictureBoxIXRIREN.Location = New System.Drawing.Point(649, 412)
        Me.PictureBoxIXRIREN.Name = "PictureBoxIXRIREN"
        Me.PictureBoxIXRIREN.Size = New System.Drawing.Size(92, 50)
        Me.PictureBoxIXRIREN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxIXRIREN.TabIndex = 33
        Me.PictureBoxIXRIREN.TabStop = False
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(71, 112)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(669, 17)
        Me.LabelControl1.TabIndex = 34
        Me.LabelControl1.Text = "Recuerda que <b>a partir de ese momento puede comenzar a trabajar en la nueva herra" &
    "mienta Ixriren despachos</b>."
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LabelControl4.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Appearance.Options.UseForeColor = True
        Me.LabelControl4.Location = New System.Drawing.Point(71, 132)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(547, 17)
        Me.LabelControl4.TabIndex = 37
        Me.LabelControl4.Text = "Cuando la migración finalice y reciba una notificación de confirmación por correo" &
    " electrónico."
        '
        'P5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.PictureBoxIXRIREN)
        Me.Controls.Add(Me.lnkPortal)
        Me.Controls.Add(Me.lblInfoPie)
        Me.Controls.Add(Me.picIcono)
        Me.Controls.Add(Me.Label1)
        Me.Name = "P5"
        Me.Size = New System.Drawing.Size(760, 480)
        CType(Me.picIcono, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents picIcono As System.Windows.Forms.PictureBox
    Friend WithEvents lnkPortal As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents lblInfoPie As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureBoxIXRIREN As System.Windows.Forms.PictureBox
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
End Class
