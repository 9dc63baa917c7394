' Stand-in for the maker's Club.Apariencia library (look of forms, grid columns, icons and images),
' not the real library: written from its callers in this repository. Images and the icon are blank
' placeholders.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace Club.Apariencia

    Public Class Formulario

        Public Shared Sub Cambiar(formulario As Form)
            formulario.BackColor = SystemColors.Control
        End Sub

        Public Shared Sub Cambiar(componentes As ComponentCollection)
            For Each c In componentes.OfType(Of Control)()
                c.BackColor = SystemColors.Control
            Next
        End Sub

        Public Shared Sub CrearColumnna(view As GridView, campo As String, titulo As String, ancho As Integer, alineacion As DevExpress.Utils.HorzAlignment)
            Dim col As New GridColumn With {.FieldName = campo, .Caption = titulo, .Width = ancho, .Visible = True}
            col.AppearanceCell.TextOptions.HAlignment = alineacion
            view.Columns.Add(col)
        End Sub

    End Class

    Public Class Iconos
        Public Class Club
            Public Shared ReadOnly Property LogoClub32 As Icon = Icon.FromHandle(New Bitmap(32, 32).GetHicon())
        End Class
    End Class

    Public Class Imagenes

        Public Class Club
            Public Shared ReadOnly Property logoClubBlanco24 As Bitmap = New Bitmap(24, 24)
            Public Shared ReadOnly Property LogoClubTrasparente As Bitmap = New Bitmap(32, 32)
        End Class

        Public Class MenuContabilidad
            Public Class Iconos32x32
                Public Shared ReadOnly Property CambiarServidorSQL As Bitmap = New Bitmap(32, 32)
                Public Shared ReadOnly Property Revisar As Bitmap = New Bitmap(32, 32)
                Public Shared ReadOnly Property Salir As Bitmap = New Bitmap(32, 32)
            End Class
        End Class

        Public Class Mantenimiento
            Public Shared ReadOnly Property Salir As Bitmap = New Bitmap(16, 16)
            Public Shared ReadOnly Property Actualizar As Bitmap = New Bitmap(16, 16)
        End Class

        Public Class GesClub
            Public Shared ReadOnly Property SeleccionEmpresaActiva16 As Bitmap = New Bitmap(16, 16)
        End Class

        Public Class CopiasDeSeguridad
            Public Class Iconos16x16
                Public Shared ReadOnly Property Realizar As Bitmap = New Bitmap(16, 16)
            End Class
        End Class

    End Class

End Namespace
