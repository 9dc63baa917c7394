Public Class frmAvisoPreTraspaso

    Dim _app As App
    Dim _drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow
    Dim _empresas As DataRow()
    Dim _codigoEmpresaAsesor As String

    Public Sub New(ByVal app As App, ByVal drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, ByVal empresas As DataRow(), ByVal codigoEmpresaAsesor As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Añadir cualquier inicialización después de la llamada a InitializeComponent().
        Me._app = app
        Me._drTraspaso = drTraspaso
        Me._empresas = empresas
        Me._codigoEmpresaAsesor = codigoEmpresaAsesor
    End Sub

    ''' <summary>
    ''' The form is already visible while this is awaited, so the time label shows its designer text
    ''' until the estimate arrives.
    ''' </summary>
    Private Async Sub frmAvisoPreTraspaso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Obtenemos la predicción de tiempo que va a requerir el traspaso para mostrarsela al usuario.
        Dim ps As TimeSpan = Await _app.PrediccionDeTiempoAsync(Me._drTraspaso, Me._empresas, Me._codigoEmpresaAsesor)
        Dim txt As String = "desconocido"
        If ps.TotalDays >= 1 Then
            ' For example, 26 h 10 min shows as "1 días 02 horas 10 minutos"; seconds are dropped.
            txt = String.Format("{0} días {1:D2} horas {2:D2} minutos", ps.Days, ps.Hours, ps.Minutes)
        ElseIf ps.TotalHours >= 1 Then
            txt = String.Format("{0} horas y {1} minutos", ps.Hours, ps.Minutes)
        Else
            txt = String.Format("{0} minutos", ps.Minutes)
        End If
        ' The bold tags render only because the label allows HTML.
        Me.LabelControl6.Text = String.Format("<b>{0}</b>", txt)
    End Sub
End Class
