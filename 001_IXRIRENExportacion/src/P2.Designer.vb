<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.CheckBoxAceptoTerminosCondiciones = New DevExpress.XtraEditors.CheckEdit()
        Me.PictureBoxIXRIREN = New System.Windows.Forms.PictureBox()
        Me.PdfViewer1 = New DevExpress.XtraPdfViewer.PdfViewer()
        CType(Me.CheckBoxAceptoTerminosCondiciones.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.Label1.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label1.Appearance.Options.UseFont = True
        Me.Label1.Appearance.Options.UseForeColor = True
        Me.Label1.Location = New System.Drawing.Point(32, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(331, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Para continuar debes aceptar los términos y condiciones"
        '
        'CheckBoxAceptoTerminosCondiciones
        '
        Me.CheckBoxAceptoTerminosCondiciones.Location = New System.Drawing.Point(35, 424)
        Me.CheckBoxAceptoTerminosCondiciones.Name = "CheckBoxAceptoTerminosCondiciones"
        Me.CheckBoxAceptoTerminosCondiciones.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.CheckBoxAceptoTerminosCondiciones.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.CheckBoxAceptoTerminosCondiciones.Properties.Appearance.Options.UseFont = True
        Me.CheckBoxAceptoTerminosCondiciones.Properties.Appearance.Options.UseForeColor = True
        Me.CheckBoxAceptoTerminosCondiciones.Properties.Caption = "Acepto los términos y condiciones"
        Me.CheckBoxAceptoTerminosCondiciones.Size = New System.Drawing.Size(340, 21)
        Me.CheckBoxAceptoTerminosCondiciones.TabIndex = 1
        '
        'PictureBoxIXRIREN
        '
        Me.PictureBoxIXRIREN.Image = Global.IXRIREN.Exportacion.My.Resources.Resources.ixriren_logo_blue
        Me.PictureBoxIXRIREN.InitialImage = Global.IXRIREN.Exportacion.My.Resources.Resources.ixriren
        Me.PictureBoxIXRIREN.Location = New System.Drawing.Point(649, 412)
        Me.PictureBoxIXRIREN.Name = "PictureBoxIXRIREN"
        Me.PictureBoxIXRIREN.Size = New System.Drawing.Size(92, 50)
        Me.PictureBoxIXRIREN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxIXRIREN.TabIndex = 12
        Me.PictureBoxIXRIREN.TabStop = False
        '
        'PdfViewer1
        '
        Me.PdfViewer1.Location = New System.Drawing.Point(35, 53)
        Me.PdfViewer1.Name = "PdfViewer1"
        Me.PdfViewer1.NavigationPaneInitialVisibility = DevExpress.XtraPdfViewer.PdfNavigationPaneVisibility.Visible
        Me.PdfViewer1.NavigationPanePageVisibility = DevExpress.XtraPdfViewer.PdfNavigationPanePageVisibility.Thumbnails
        Me.PdfViewer1.Size = New System.Drawing.Size(706, 353)
        Me.PdfViewer1.TabIndex = 13
        Me.PdfViewer1.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToWidth
        '
        'P2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PdfViewer1)
        Me.Controls.Add(Me.PictureBoxIXRIREN)
        Me.Controls.Add(Me.CheckBoxAceptoTerminosCondiciones)
        Me.Controls.Add(Me.Label1)
        Me.Name = "P2"
        Me.Size = New System.Drawing.Size(760, 480)
        CType(Me.CheckBoxAceptoTerminosCondiciones.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxIXRIREN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CheckBoxAceptoTerminosCondiciones As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PictureBoxIXRIREN As PictureBox
    Friend WithEvents PdfViewer1 As DevExpress.XtraPdfViewer.PdfViewer
End Class
