' Fills an info panel's price label from a migration row and opens web, mailto: and tel: links
' when its labels are clicked. LoadData writes the price label only while it is empty, and
' PrecioTel_Click reads the phone number that LoadData stored in the label's Tag.
Imports IXRIREN.Common
Imports DevExpress.XtraEditors
Imports Intersoft.CLIENT.UTILIDADES

Public Class PInfo

    Public Sub LoadData(ByVal drTraspaso As MigrationDataSet.MigrationsRow)

        ' Only the first fill counts, so later calls keep the existing text.
        If String.IsNullOrEmpty(LabelPrecio.Text) Then

            If drTraspaso.Price > 0 Then
                ' N2 gives two decimals in the current culture, e.g. 12.5 shows as 12.50.
                LabelPrecio.Text = String.Format("Tras completar la migración, tu nueva tarifa es de {0} €/mes", drTraspaso.Price.ToString("N2"))
                LabelPrecio.Tag = Nothing
            Else
                ' The click handler is attached only when there is no positive price.
                If String.IsNullOrEmpty(LabelPrecio.Text) Then AddHandler LabelPrecio.Click, AddressOf PrecioTel_Click
                LabelPrecio.Text = "Para conocer tus condiciones contacta con Atención al cliente: <href=tel:900000002>900 000 002</href>"
                LabelPrecio.Tag = "900000002"
            End If


        End If

    End Sub

    Private Sub lnkPortal_Click(sender As Object, e As EventArgs) Handles lnkPortal.Click
        Process.Start("https://academia.example")
    End Sub
    Private Sub LabelEmail_Click(sender As Object, e As EventArgs) Handles LabelEmailLaboral.Click, LabelEmailFiscal.Click, LabelEmailATC.Click, LabelEmailOnboarding.Click
        ' The visible label text is the address, so editing the text changes the target.
        Dim email As String = CType(sender, HyperlinkLabelControl).Text
        Process.Start("mailto:" & email)
    End Sub

    Private Sub LabelTel_Click(sender As Object, e As EventArgs) Handles LabelTelLaboral.Click, LabelTelFiscal.Click, LabelTelSAT.Click, LabelTelATC.Click, LabelTelOnboarding.Click
        Dim tel As String = CType(sender, HyperlinkLabelControl).Text
        Process.Start("tel:" & tel)
    End Sub

    Private Sub PrecioTel_Click(sender As Object, e As EventArgs)
        ' This depends on LoadData having set Tag in its no-price branch.
        Dim strTel As String = CType(sender, LabelControl).Tag.ToString()
        Process.Start("tel:" & strTel)
    End Sub

End Class
