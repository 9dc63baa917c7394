Imports System.IO
Imports System.Reflection

Public Class P2
    Private Sub P2_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Set before LoadDocument: the Using block closes the stream afterwards, so the viewer
        ' must not keep reading from it.
        PdfViewer1.DetachStreamAfterLoadComplete = True
        ' Obtén el ensamblado actual
        Dim currentAssembly As Assembly = Assembly.GetExecutingAssembly()

        ' Nombre del recurso (ajusta el nombre del espacio de nombres)
        Dim resourceName As String = "IXRIREN.Exportacion.cgv-2024-Terminos-y-Condiciones-Ixriren-SMB.pdf"

        ' Verifica los nombres de recursos embebidos (para depuración)
        currentAssembly.GetManifestResourceNames()

        ' Lee el recurso embebido
        Using resourceStream As Stream = currentAssembly.GetManifestResourceStream(resourceName)
            ' A resource name that does not match exactly yields Nothing rather than an error.
            If resourceStream Is Nothing Then
                Throw New Exception(String.Format("Recurso no encontrado: {0}", resourceName))
            End If

            ' Carga el PDF desde el recurso
            PdfViewer1.LoadDocument(resourceStream)

        End Using
    End Sub
End Class
