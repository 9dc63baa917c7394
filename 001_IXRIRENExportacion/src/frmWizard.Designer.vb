' ReSharper disable once CheckNamespace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWizard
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
        Me.P1 = New IXRIREN.Exportacion.P1()
        Me.P3 = New IXRIREN.Exportacion.P3()
        Me.P2 = New IXRIREN.Exportacion.P2()
        Me.PInfo = New IXRIREN.Exportacion.PInfo()
        Me.PanelBotones = New DevExpress.XtraEditors.PanelControl()
        Me.ButtonAnterior = New DevExpress.XtraEditors.SimpleButton()
        Me.ButtonSiguiente = New DevExpress.XtraEditors.SimpleButton()
        Me.ButtonCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.P6 = New IXRIREN.Exportacion.P6()
        Me.P5 = New IXRIREN.Exportacion.P5()
        Me.P4 = New IXRIREN.Exportacion.P4()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PanelBotones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBotones.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.P1)
        Me.Panel1.Controls.Add(Me.P3)
        Me.Panel1.Controls.Add(Me.P2)
        Me.Panel1.Controls.Add(Me.PInfo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(763, 540)
        Me.Panel1.TabIndex = 0
        '
        'P1
        '
        Me.P1.BackColor = System.Drawing.Color.White
        Me.P1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.P1.Location = New System.Drawing.Point(2, 2)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(759, 536)
        Me.P1.TabIndex = 0
        '
        'P3
        '
        Me.P3.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.P3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.P3.Location = New System.Drawing.Point(2, 2)
        Me.P3.Name = "P3"
        Me.P3.Size = New System.Drawing.Size(759, 536)
        Me.P3.TabIndex = 2
        '
        'P2
        '
        Me.P2.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.P2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.P2.Location = New System.Drawing.Point(2, 2)
        Me.P2.Name = "P2"
        Me.P2.Size = New System.Drawing.Size(759, 536)
        Me.P2.TabIndex = 1
        '
        'PInfo
        '
        Me.PInfo.BackColor = System.Drawing.Color.White
        Me.PInfo.Location = New System.Drawing.Point(0, 0)
        Me.PInfo.Name = "PInfo"
        Me.PInfo.Size = New System.Drawing.Size(760, 480)
        Me.PInfo.TabIndex = 3
        '
        'PanelBotones
        '
        Me.PanelBotones.Controls.Add(Me.ButtonAnterior)
        Me.PanelBotones.Controls.Add(Me.ButtonSiguiente)
        Me.PanelBotones.Controls.Add(Me.ButtonCancelar)
        Me.PanelBotones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBotones.Location = New System.Drawing.Point(0, 483)
        Me.PanelBotones.Name = "PanelBotones"
        Me.PanelBotones.Size = New System.Drawing.Size(763, 57)
        Me.PanelBotones.TabIndex = 1
        '
        'ButtonAnterior
        '
        Me.ButtonAnterior.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonAnterior.Appearance.Options.UseFont = True
        Me.ButtonAnterior.Location = New System.Drawing.Point(527, 15)
        Me.ButtonAnterior.Name = "ButtonAnterior"
        Me.ButtonAnterior.Size = New System.Drawing.Size(94, 28)
        Me.ButtonAnterior.TabIndex = 2
        Me.ButtonAnterior.Text = "< Anterior"
        '
        'ButtonSiguiente
        '
        Me.ButtonSiguiente.Appearance.BackColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Question
        Me.ButtonSiguiente.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonSiguiente.Appearance.ForeColor = System.Drawing.Color.White
        Me.ButtonSiguiente.Appearance.Options.UseBackColor = True
        Me.ButtonSiguiente.Appearance.Options.UseFont = True
        Me.ButtonSiguiente.Appearance.Options.UseForeColor = True
        Me.ButtonSiguiente.Location = New System.Drawing.Point(627, 15)
        Me.ButtonSiguiente.Name = "ButtonSiguiente"
        Me.ButtonSiguiente.Size = New System.Drawing.Size(120, 28)
        Me.ButtonSiguiente.TabIndex = 1
        Me.ButtonSiguiente.Text = "Siguiente >"
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ButtonCancelar.Appearance.Options.UseFont = True
        Me.ButtonCancelar.Location = New System.Drawing.Point(12, 15)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(94, 28)
        Me.ButtonCancelar.TabIndex = 0
        Me.ButtonCancelar.Text = "Cancelar"
        '
        'P6
        '
        Me.P6.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.P6.Location = New System.Drawing.Point(0, 0)
        Me.P6.Name = "P6"
        Me.P6.Size = New System.Drawing.Size(760, 480)
        Me.P6.TabIndex = 4
        '
        'P5
        '
        Me.P5.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.P5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.P5.Location = New System.Drawing.Point(0, 0)
        Me.P5.Name = "P5"
        Me.P5.Size = New System.Drawing.Size(763, 540)
        Me.P5.TabIndex = 3
        '
        'P4
        '
        Me.P4.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.P4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.P4.Location = New System.Drawing.Point(0, 0)
        Me.P4.Name = "P4"
        Me.P4.Size = New System.Drawing.Size(763, 540)
        Me.P4.TabIndex = 2
        '
        'frmWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 540)
        Me.Controls.Add(Me.PanelBotones)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.P6)
        Me.Controls.Add(Me.P5)
        Me.Controls.Add(Me.P4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IXRIREN ERP Despachos - Asistente de migración de datos"
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PanelBotones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBotones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelBotones As DevExpress.XtraEditors.PanelControl
    Friend WithEvents P1 As P1
    Friend WithEvents PInfo As PInfo
    Friend WithEvents ButtonSiguiente As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonAnterior As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents P2 As P2
    Friend WithEvents P3 As P3
    Friend WithEvents P4 As P4
    Friend WithEvents P5 As P5
    Friend WithEvents P6 As P6
End Class
