' Stand-in for the maker's Club.RecursosComunes user-interface pieces (TabController, the
' IFormularioConsultas interface and the dialogs frmAcercade, frmSeleccionServidorSQL and
' frmCierreAplicacion), not the real library: written from their callers in this repository.
Imports DevExpress.XtraTab

Namespace Club.RecursosComunes.Interfaces

    Public Interface IFormularioConsultas
        Sub MostrarAyuda()
        Sub AsignarIconos()
        Sub Nuevo()
        Sub Modificar()
        Sub Eliminar()
        Sub Imprimir()
        Sub ControlesSoloLectura()
        Sub Configurar()
        Sub CambiarVista()
    End Interface

End Namespace

Namespace Club.RecursosComunes

    ' Shows forms inside pages of an XtraTabControl, one page per name.
    Public Class TabController

        Private ReadOnly pestañas As XtraTabControl

        Public Sub New(tabControl As XtraTabControl)
            pestañas = tabControl
        End Sub

        ' 1-based position of the page with that name, 0 when it is not open.
        Public Function BuscarTab(nombre As String, formulario As Object) As Integer
            For i = 0 To pestañas.TabPages.Count - 1
                If pestañas.TabPages(i).Name = nombre Then Return i + 1
            Next
            Return 0
        End Function

        Public Sub AñadirTab(nombre As String, formulario As Form)
            Dim pagina As New XtraTabPage With {.Name = nombre, .Text = nombre}
            formulario.TopLevel = False
            formulario.FormBorderStyle = FormBorderStyle.None
            formulario.Dock = DockStyle.Fill
            pagina.Controls.Add(formulario)
            pestañas.TabPages.Add(pagina)
            formulario.Show()
            pestañas.SelectedTabPage = pagina
        End Sub

        ' Closes the page at that (0-based) index and the form it shows.
        Public Sub CerrarTab(indice As Integer)
            Dim pagina = pestañas.TabPages(indice)
            For Each formulario In pagina.Controls.OfType(Of Form)().ToList()
                formulario.Close()
            Next
            pestañas.TabPages.Remove(pagina)
        End Sub

    End Class

    Public Class frmAcercade
        Inherits Form

        Public Sub New()
            Dialogo.Componer(Me, "Acerca de", $"{Application.ProductName}{vbCrLf}Versión {Application.ProductVersion}", False)
        End Sub

    End Class

    Public Class frmSeleccionServidorSQL
        Inherits Form

        Public Sub New()
            Dialogo.Componer(Me, "Servidor SQL", $"Servidor SQL: {Configuracion.ServidorSQL.Nombre}", True)
        End Sub

    End Class

    Public Class frmCierreAplicacion
        Inherits Form

        Public Sub New()
            Dialogo.Componer(Me, "Cierre de la aplicación", "La aplicación se va a cerrar para reiniciarse. ¿Desea cerrarla ahora?", True)
        End Sub

    End Class

    ' A small dialog: a text, OK and, when asked, Cancel.
    Friend Module Dialogo

        Friend Sub Componer(formulario As Form, titulo As String, texto As String, conCancelar As Boolean)
            formulario.Text = titulo
            formulario.FormBorderStyle = FormBorderStyle.FixedDialog
            formulario.StartPosition = FormStartPosition.CenterParent
            formulario.MinimizeBox = False
            formulario.MaximizeBox = False
            formulario.ClientSize = New Size(380, 130)
            Dim botones As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
            If conCancelar Then
                formulario.CancelButton = New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
                botones.Controls.Add(formulario.CancelButton)
            End If
            formulario.AcceptButton = New Button With {.Text = "Aceptar", .DialogResult = DialogResult.OK}
            botones.Controls.Add(formulario.AcceptButton)
            formulario.Controls.Add(New Label With {.Text = texto, .Dock = DockStyle.Fill, .Padding = New Padding(12), .TextAlign = ContentAlignment.MiddleLeft})
            formulario.Controls.Add(botones)
        End Sub

    End Module

End Namespace
