<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PInfo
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
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.lnkPortal = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelTelFiscal = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelTelLaboral = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelTelATC = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelTelSAT = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelTelOnboarding = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelEmailFiscal = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelEmailLaboral = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelEmailATC = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl29 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl30 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl32 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelEmailOnboarding = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl34 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl36 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelPrecio = New DevExpress.XtraEditors.LabelControl()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(44, 59)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(621, 17)
        Me.LabelControl1.TabIndex = 24
        Me.LabelControl1.Text = "Una vez finalizada la actualización, recibirás un correo automático de <b>no-repl" & _
    "y@correo.example</b> con:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.Location = New System.Drawing.Point(23, 33)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(329, 17)
        Me.LabelControl2.TabIndex = 16
        Me.LabelControl2.Text = "1.¿Cómo recibo mis accesos y descargo el  programa)"
        '
        'LabelControl4
        '
        Me.LabelControl4.AllowHtmlString = True
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl4.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Appearance.Options.UseForeColor = True
        Me.LabelControl4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl4.Location = New System.Drawing.Point(44, 79)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(621, 17)
        Me.LabelControl4.TabIndex = 26
        Me.LabelControl4.Text = "· Tu <b>usuario</b> y <b>contraseña</b> de acceso al programa."
        '
        'LabelControl5
        '
        Me.LabelControl5.AllowHtmlString = True
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Appearance.Options.UseForeColor = True
        Me.LabelControl5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl5.Location = New System.Drawing.Point(44, 98)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(621, 17)
        Me.LabelControl5.TabIndex = 27
        Me.LabelControl5.Text = "· El <b>enlace de descarga</b> del programa."
        '
        'LabelControl6
        '
        Me.LabelControl6.AllowHtmlString = True
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl6.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Appearance.Options.UseForeColor = True
        Me.LabelControl6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl6.Location = New System.Drawing.Point(44, 116)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(621, 17)
        Me.LabelControl6.TabIndex = 28
        Me.LabelControl6.Text = "· Un archivo adjunto con el <b>resultado de la importación de datos</b>."
        '
        'LabelControl7
        '
        Me.LabelControl7.AllowHtmlString = True
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Appearance.Options.UseForeColor = True
        Me.LabelControl7.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl7.Location = New System.Drawing.Point(44, 136)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(621, 15)
        Me.LabelControl7.TabIndex = 29
        Me.LabelControl7.Text = "Si no encuentras el correo, revisa la carpeta de spam o correo no deseado."
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Appearance.Options.UseForeColor = True
        Me.LabelControl8.Location = New System.Drawing.Point(23, 159)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(224, 17)
        Me.LabelControl8.TabIndex = 30
        Me.LabelControl8.Text = "2. ¿Cómo accedo al área de clientes?"
        '
        'LabelControl3
        '
        Me.LabelControl3.AllowHtmlString = True
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl3.Location = New System.Drawing.Point(44, 183)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(621, 34)
        Me.LabelControl3.TabIndex = 31
        Me.LabelControl3.Text = "El mismo correo automático de <b>no-reply@correo.example</b> incluye el <b>enla" & _
    "ce al área de clientes</b> y las <b>instrucciones para acceder. Consulta ese men" & _
    "saje y sigue los pasos indicados."
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Appearance.Options.UseForeColor = True
        Me.LabelControl9.Location = New System.Drawing.Point(23, 222)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(293, 17)
        Me.LabelControl9.TabIndex = 32
        Me.LabelControl9.Text = "3. ¿Cómo accedo a la plataforma de e-learning?"
        '
        'lnkPortal
        '
        Me.lnkPortal.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPortal.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lnkPortal.Appearance.Options.UseFont = True
        Me.lnkPortal.Appearance.Options.UseForeColor = True
        Me.lnkPortal.LinkVisited = True
        Me.lnkPortal.Location = New System.Drawing.Point(44, 242)
        Me.lnkPortal.Name = "lnkPortal"
        Me.lnkPortal.Size = New System.Drawing.Size(159, 17)
        Me.lnkPortal.TabIndex = 33
        Me.lnkPortal.Text = "Acceder a Ixriren Academy" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelControl10
        '
        Me.LabelControl10.AllowHtmlString = True
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl10.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Appearance.Options.UseForeColor = True
        Me.LabelControl10.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl10.Location = New System.Drawing.Point(44, 265)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(621, 17)
        Me.LabelControl10.TabIndex = 34
        Me.LabelControl10.Text = "<b>Usuario</b>: utiliza el usuario con el que te diste de alta en la plataforma."
        '
        'LabelControl11
        '
        Me.LabelControl11.AllowHtmlString = True
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl11.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Appearance.Options.UseForeColor = True
        Me.LabelControl11.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl11.Location = New System.Drawing.Point(44, 283)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(621, 17)
        Me.LabelControl11.TabIndex = 35
        Me.LabelControl11.Text = "<b>Contraseña</b>: créala cuando accedas por primera vez."
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Appearance.Options.UseForeColor = True
        Me.LabelControl12.Location = New System.Drawing.Point(23, 307)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(264, 17)
        Me.LabelControl12.TabIndex = 36
        Me.LabelControl12.Text = "4. ¿Con quién contacto según mi consulta?"
        '
        'LabelControl13
        '
        Me.LabelControl13.AllowHtmlString = True
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl13.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Appearance.Options.UseForeColor = True
        Me.LabelControl13.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl13.Location = New System.Drawing.Point(44, 333)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(90, 17)
        Me.LabelControl13.TabIndex = 37
        Me.LabelControl13.Text = "<b>Departamento</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelControl14
        '
        Me.LabelControl14.AllowHtmlString = True
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl14.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Appearance.Options.UseForeColor = True
        Me.LabelControl14.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl14.Location = New System.Drawing.Point(238, 333)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(56, 17)
        Me.LabelControl14.TabIndex = 38
        Me.LabelControl14.Text = "<b>Teléfono</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelControl15
        '
        Me.LabelControl15.AllowHtmlString = True
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl15.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl15.Appearance.Options.UseFont = True
        Me.LabelControl15.Appearance.Options.UseForeColor = True
        Me.LabelControl15.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl15.Location = New System.Drawing.Point(354, 333)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl15.TabIndex = 39
        Me.LabelControl15.Text = "<b>Extensión</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelControl16
        '
        Me.LabelControl16.AllowHtmlString = True
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl16.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.Appearance.Options.UseForeColor = True
        Me.LabelControl16.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl16.Location = New System.Drawing.Point(495, 333)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(114, 17)
        Me.LabelControl16.TabIndex = 40
        Me.LabelControl16.Text = "<b>Correo electrónico</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelControl17
        '
        Me.LabelControl17.AllowHtmlString = True
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl17.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl17.Appearance.Options.UseFont = True
        Me.LabelControl17.Appearance.Options.UseForeColor = True
        Me.LabelControl17.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl17.Location = New System.Drawing.Point(44, 356)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(144, 17)
        Me.LabelControl17.TabIndex = 41
        Me.LabelControl17.Text = "Soporte contable y fiscal"
        '
        'LabelTelFiscal
        '
        Me.LabelTelFiscal.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelTelFiscal.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelTelFiscal.Appearance.Options.UseFont = True
        Me.LabelTelFiscal.Appearance.Options.UseForeColor = True
        Me.LabelTelFiscal.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelTelFiscal.Location = New System.Drawing.Point(238, 356)
        Me.LabelTelFiscal.Name = "LabelTelFiscal"
        Me.LabelTelFiscal.Size = New System.Drawing.Size(75, 17)
        Me.LabelTelFiscal.TabIndex = 42
        Me.LabelTelFiscal.Text = "900 000 001"
        '
        'LabelTelLaboral
        '
        Me.LabelTelLaboral.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelTelLaboral.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelTelLaboral.Appearance.Options.UseFont = True
        Me.LabelTelLaboral.Appearance.Options.UseForeColor = True
        Me.LabelTelLaboral.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelTelLaboral.Location = New System.Drawing.Point(238, 379)
        Me.LabelTelLaboral.Name = "LabelTelLaboral"
        Me.LabelTelLaboral.Size = New System.Drawing.Size(75, 17)
        Me.LabelTelLaboral.TabIndex = 46
        Me.LabelTelLaboral.Text = "900 000 001"
        '
        'LabelTelATC
        '
        Me.LabelTelATC.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelTelATC.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelTelATC.Appearance.Options.UseFont = True
        Me.LabelTelATC.Appearance.Options.UseForeColor = True
        Me.LabelTelATC.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelTelATC.Location = New System.Drawing.Point(238, 402)
        Me.LabelTelATC.Name = "LabelTelATC"
        Me.LabelTelATC.Size = New System.Drawing.Size(75, 17)
        Me.LabelTelATC.TabIndex = 50
        Me.LabelTelATC.Text = "900 000 002"
        '
        'LabelTelSAT
        '
        Me.LabelTelSAT.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelTelSAT.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelTelSAT.Appearance.Options.UseFont = True
        Me.LabelTelSAT.Appearance.Options.UseForeColor = True
        Me.LabelTelSAT.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelTelSAT.Location = New System.Drawing.Point(238, 424)
        Me.LabelTelSAT.Name = "LabelTelSAT"
        Me.LabelTelSAT.Size = New System.Drawing.Size(71, 17)
        Me.LabelTelSAT.TabIndex = 54
        Me.LabelTelSAT.Text = "900 000 003"
        '
        'LabelTelOnboarding
        '
        Me.LabelTelOnboarding.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelTelOnboarding.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelTelOnboarding.Appearance.Options.UseFont = True
        Me.LabelTelOnboarding.Appearance.Options.UseForeColor = True
        Me.LabelTelOnboarding.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelTelOnboarding.Location = New System.Drawing.Point(238, 447)
        Me.LabelTelOnboarding.Name = "LabelTelOnboarding"
        Me.LabelTelOnboarding.Size = New System.Drawing.Size(75, 17)
        Me.LabelTelOnboarding.TabIndex = 58
        Me.LabelTelOnboarding.Text = "900 000 004"
        '
        'LabelControl19
        '
        Me.LabelControl19.AllowHtmlString = True
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl19.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl19.Appearance.Options.UseFont = True
        Me.LabelControl19.Appearance.Options.UseForeColor = True
        Me.LabelControl19.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl19.Location = New System.Drawing.Point(354, 356)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(7, 17)
        Me.LabelControl19.TabIndex = 43
        Me.LabelControl19.Text = "1"
        '
        'LabelEmailFiscal
        '
        Me.LabelEmailFiscal.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelEmailFiscal.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelEmailFiscal.Appearance.Options.UseFont = True
        Me.LabelEmailFiscal.Appearance.Options.UseForeColor = True
        Me.LabelEmailFiscal.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelEmailFiscal.Location = New System.Drawing.Point(495, 356)
        Me.LabelEmailFiscal.Name = "LabelEmailFiscal"
        Me.LabelEmailFiscal.Size = New System.Drawing.Size(122, 17)
        Me.LabelEmailFiscal.TabIndex = 44
        Me.LabelEmailFiscal.Text = "gp_fiscal@soporte.example"
        '
        'LabelEmailLaboral
        '
        Me.LabelEmailLaboral.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelEmailLaboral.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelEmailLaboral.Appearance.Options.UseFont = True
        Me.LabelEmailLaboral.Appearance.Options.UseForeColor = True
        Me.LabelEmailLaboral.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelEmailLaboral.Location = New System.Drawing.Point(495, 379)
        Me.LabelEmailLaboral.Name = "LabelEmailLaboral"
        Me.LabelEmailLaboral.Size = New System.Drawing.Size(134, 17)
        Me.LabelEmailLaboral.TabIndex = 48
        Me.LabelEmailLaboral.Text = "gp_laboral@soporte.example"
        '
        'LabelControl22
        '
        Me.LabelControl22.AllowHtmlString = True
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl22.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl22.Appearance.Options.UseFont = True
        Me.LabelControl22.Appearance.Options.UseForeColor = True
        Me.LabelControl22.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl22.Location = New System.Drawing.Point(354, 379)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(7, 17)
        Me.LabelControl22.TabIndex = 47
        Me.LabelControl22.Text = "2"
        '
        'LabelControl24
        '
        Me.LabelControl24.AllowHtmlString = True
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl24.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl24.Appearance.Options.UseFont = True
        Me.LabelControl24.Appearance.Options.UseForeColor = True
        Me.LabelControl24.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl24.Location = New System.Drawing.Point(44, 379)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(104, 17)
        Me.LabelControl24.TabIndex = 45
        Me.LabelControl24.Text = "Soporte laboral   "
        '
        'LabelEmailATC
        '
        Me.LabelEmailATC.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelEmailATC.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelEmailATC.Appearance.Options.UseFont = True
        Me.LabelEmailATC.Appearance.Options.UseForeColor = True
        Me.LabelEmailATC.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelEmailATC.Location = New System.Drawing.Point(495, 402)
        Me.LabelEmailATC.Name = "LabelEmailATC"
        Me.LabelEmailATC.Size = New System.Drawing.Size(136, 17)
        Me.LabelEmailATC.TabIndex = 52
        Me.LabelEmailATC.Text = "gp_clientes@soporte.example"
        '
        'LabelControl26
        '
        Me.LabelControl26.AllowHtmlString = True
        Me.LabelControl26.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl26.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl26.Appearance.Options.UseFont = True
        Me.LabelControl26.Appearance.Options.UseForeColor = True
        Me.LabelControl26.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl26.Location = New System.Drawing.Point(354, 402)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(0, 17)
        Me.LabelControl26.TabIndex = 51
        '
        'LabelControl28
        '
        Me.LabelControl28.AllowHtmlString = True
        Me.LabelControl28.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl28.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl28.Appearance.Options.UseFont = True
        Me.LabelControl28.Appearance.Options.UseForeColor = True
        Me.LabelControl28.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl28.Location = New System.Drawing.Point(44, 402)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(105, 17)
        Me.LabelControl28.TabIndex = 49
        Me.LabelControl28.Text = "Atención al cliente"
        '
        'LabelControl29
        '
        Me.LabelControl29.AllowHtmlString = True
        Me.LabelControl29.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl29.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl29.Appearance.Options.UseFont = True
        Me.LabelControl29.Appearance.Options.UseForeColor = True
        Me.LabelControl29.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl29.Location = New System.Drawing.Point(495, 424)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(0, 17)
        Me.LabelControl29.TabIndex = 56
        '
        'LabelControl30
        '
        Me.LabelControl30.AllowHtmlString = True
        Me.LabelControl30.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl30.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl30.Appearance.Options.UseFont = True
        Me.LabelControl30.Appearance.Options.UseForeColor = True
        Me.LabelControl30.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl30.Location = New System.Drawing.Point(354, 424)
        Me.LabelControl30.Name = "LabelControl30"
        Me.LabelControl30.Size = New System.Drawing.Size(124, 17)
        Me.LabelControl30.TabIndex = 55
        Me.LabelControl30.Text = "Directo, sin extensión"
        '
        'LabelControl32
        '
        Me.LabelControl32.AllowHtmlString = True
        Me.LabelControl32.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl32.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl32.Appearance.Options.UseFont = True
        Me.LabelControl32.Appearance.Options.UseForeColor = True
        Me.LabelControl32.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl32.Location = New System.Drawing.Point(44, 424)
        Me.LabelControl32.Name = "LabelControl32"
        Me.LabelControl32.Size = New System.Drawing.Size(92, 17)
        Me.LabelControl32.TabIndex = 53
        Me.LabelControl32.Text = "Soporte técnico"
        '
        'LabelEmailOnboarding
        '
        Me.LabelEmailOnboarding.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelEmailOnboarding.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelEmailOnboarding.Appearance.Options.UseFont = True
        Me.LabelEmailOnboarding.Appearance.Options.UseForeColor = True
        Me.LabelEmailOnboarding.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelEmailOnboarding.Location = New System.Drawing.Point(495, 447)
        Me.LabelEmailOnboarding.Name = "LabelEmailOnboarding"
        Me.LabelEmailOnboarding.Size = New System.Drawing.Size(209, 17)
        Me.LabelEmailOnboarding.TabIndex = 60
        Me.LabelEmailOnboarding.Text = "gp_implantaciones@soporte.example"
        '
        'LabelControl34
        '
        Me.LabelControl34.AllowHtmlString = True
        Me.LabelControl34.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl34.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl34.Appearance.Options.UseFont = True
        Me.LabelControl34.Appearance.Options.UseForeColor = True
        Me.LabelControl34.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl34.Location = New System.Drawing.Point(354, 447)
        Me.LabelControl34.Name = "LabelControl34"
        Me.LabelControl34.Size = New System.Drawing.Size(5, 17)
        Me.LabelControl34.TabIndex = 59
        Me.LabelControl34.Text = "-"
        '
        'LabelControl36
        '
        Me.LabelControl36.AllowHtmlString = True
        Me.LabelControl36.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LabelControl36.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelControl36.Appearance.Options.UseFont = True
        Me.LabelControl36.Appearance.Options.UseForeColor = True
        Me.LabelControl36.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl36.Location = New System.Drawing.Point(44, 447)
        Me.LabelControl36.Name = "LabelControl36"
        Me.LabelControl36.Size = New System.Drawing.Size(173, 17)
        Me.LabelControl36.TabIndex = 57
        Me.LabelControl36.Text = "Onboarding e implantaciones"
        '
        'LabelPrecio
        '
        Me.LabelPrecio.AllowHtmlString = True
        Me.LabelPrecio.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPrecio.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LabelPrecio.Appearance.Options.UseFont = True
        Me.LabelPrecio.Appearance.Options.UseForeColor = True
        Me.LabelPrecio.Location = New System.Drawing.Point(44, 8)
        Me.LabelPrecio.Name = "LabelPrecio"
        Me.LabelPrecio.Size = New System.Drawing.Size(0, 17)
        Me.LabelPrecio.TabIndex = 61
        '
        'PInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LabelPrecio)
        Me.Controls.Add(Me.LabelEmailOnboarding)
        Me.Controls.Add(Me.LabelControl34)
        Me.Controls.Add(Me.LabelTelOnboarding)
        Me.Controls.Add(Me.LabelControl36)
        Me.Controls.Add(Me.LabelControl29)
        Me.Controls.Add(Me.LabelControl30)
        Me.Controls.Add(Me.LabelTelSAT)
        Me.Controls.Add(Me.LabelControl32)
        Me.Controls.Add(Me.LabelEmailATC)
        Me.Controls.Add(Me.LabelControl26)
        Me.Controls.Add(Me.LabelTelATC)
        Me.Controls.Add(Me.LabelControl28)
        Me.Controls.Add(Me.LabelEmailLaboral)
        Me.Controls.Add(Me.LabelControl22)
        Me.Controls.Add(Me.LabelTelLaboral)
        Me.Controls.Add(Me.LabelControl24)
        Me.Controls.Add(Me.LabelEmailFiscal)
        Me.Controls.Add(Me.LabelControl19)
        Me.Controls.Add(Me.LabelTelFiscal)
        Me.Controls.Add(Me.LabelControl17)
        Me.Controls.Add(Me.LabelControl16)
        Me.Controls.Add(Me.LabelControl15)
        Me.Controls.Add(Me.LabelControl14)
        Me.Controls.Add(Me.LabelControl13)
        Me.Controls.Add(Me.LabelControl12)
        Me.Controls.Add(Me.LabelControl11)
        Me.Controls.Add(Me.LabelControl10)
        Me.Controls.Add(Me.lnkPortal)
        Me.Controls.Add(Me.LabelControl9)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LabelControl2)
        Me.Name = "PInfo"
        Me.Size = New System.Drawing.Size(760, 480)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lnkPortal As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelEmailFiscal As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelEmailATC As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl29 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl30 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelTelATC As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelTelSAT As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelTelOnboarding As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelTelLaboral As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelTelFiscal As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelControl32 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelEmailOnboarding As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LabelControl34 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl36 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelPrecio As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelEmailLaboral As DevExpress.XtraEditors.HyperlinkLabelControl

End Class
