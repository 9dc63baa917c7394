''' <summary>
''' Opens the portal page when the link is clicked; its plain Click handler does nothing.
''' </summary>
Public Class P5



    Private Sub lnkPortal_HyperlinkClick(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles lnkPortal.HyperlinkClick
        Process.Start("https://portal.example/mi-evolucion/")
    End Sub

    Private Sub lnkPortal_Click(sender As Object, e As EventArgs) Handles lnkPortal.Click

    End Sub
End Class
