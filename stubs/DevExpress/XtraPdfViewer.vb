' Stand-in for DevExpress.XtraPdfViewer (DevExpress WinForms), not the real library: written from its callers in this repository.
' PDF pages are not rendered: the viewer takes the document and says how big it is.
Imports System.IO

Namespace DevExpress.XtraPdfViewer

    Public Enum PdfZoomMode
        FitToWidth
    End Enum

    Public Enum PdfNavigationPaneVisibility
        Visible
    End Enum

    Public Enum PdfNavigationPanePageVisibility
        Thumbnails
    End Enum

    Public Class PdfViewer
        Inherits Label

        Public Property ZoomMode As PdfZoomMode
        Public Property NavigationPaneInitialVisibility As PdfNavigationPaneVisibility
        Public Property NavigationPanePageVisibility As PdfNavigationPanePageVisibility
        Public Property DetachStreamAfterLoadComplete As Boolean

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
            BackColor = Color.White
            TextAlign = ContentAlignment.MiddleCenter
        End Sub

        ''' <summary>Reads the whole stream, so it can be closed right after; throws when it is not a PDF.</summary>
        Public Sub LoadDocument(stream As Stream)
            Dim data As New MemoryStream()
            stream.CopyTo(data)
            Dim bytes = data.ToArray()
            If bytes.Length < 4 OrElse System.Text.Encoding.ASCII.GetString(bytes, 0, 4) <> "%PDF" Then
                Throw New InvalidDataException("El documento no es un PDF.")
            End If
            Text = String.Format("Documento PDF cargado ({0} bytes).", bytes.Length)
        End Sub
    End Class

End Namespace
