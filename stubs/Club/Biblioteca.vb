' Stand-in for the maker's libraries (Intersoft.Biblioteca.Encriptacion, Club.RecursosComunes
' configuration and database creation, GesClub.Clases, Conexiones), not the real libraries: written
' from their callers in this repository. Settings come from the program's appSettings; databases are
' created on the SQL Server stand-in (AccesoSQL).
Imports System.Configuration
Imports System.Security.Cryptography
Imports System.Text
Imports Intersoft.Biblioteca.AccesoDatos

Namespace Intersoft.Biblioteca.Encriptacion

    Public Class AES

        ' AES-256-CBC, PKCS7; key SHA256(UTF8(password)), IV MD5(UTF8(password)); Base64 in, UTF8 out.
        ' Text that is not Base64 raises FormatException.
        Public Shared Function Desencriptar(texto As String, password As String) As String
            Dim datos = Convert.FromBase64String(texto)
            Dim clave = Encoding.UTF8.GetBytes(password)
            Using cifrado = System.Security.Cryptography.Aes.Create()
                cifrado.Mode = CipherMode.CBC
                cifrado.Padding = PaddingMode.PKCS7
                cifrado.Key = SHA256.Create().ComputeHash(clave)
                cifrado.IV = MD5.Create().ComputeHash(clave)
                Using descifrador = cifrado.CreateDecryptor()
                    Return Encoding.UTF8.GetString(descifrador.TransformFinalBlock(datos, 0, datos.Length))
                End Using
            End Using
        End Function

    End Class

End Namespace

Namespace Club.RecursosComunes.Configuracion

    Public Class ServidorSQL

        Public Shared ReadOnly Property Nombre As String
            Get
                Return ConfigurationManager.AppSettings("ServidorSQL.Nombre")
            End Get
        End Property

        Public Shared ReadOnly Property BaseDatosEmpresas As String
            Get
                Return ConfigurationManager.AppSettings("ServidorSQL.BaseDatosEmpresas")
            End Get
        End Property

        Public Shared ReadOnly Property Usuario As String
            Get
                Return ConfigurationManager.AppSettings("ServidorSQL.Usuario")
            End Get
        End Property

        Public Shared ReadOnly Property Password As String
            Get
                Return ConfigurationManager.AppSettings("ServidorSQL.Password")
            End Get
        End Property

        Public Shared Function GetNombreBaseDatosEmpresaGeneral(codigo As String) As String
            Return $"GesClub_{codigo}_General"
        End Function

        Public Shared Function GetNombreBaseDatosEmpresaComun(codigo As String) As String
            Return $"Empresa_{codigo}_Comun"
        End Function

        Public Shared Function GetNombreBaseDatosEmpresaAño(codigo As String, ejercicio As Integer) As String
            Return $"Club_{codigo}_{ejercicio}"
        End Function

    End Class

End Namespace

Namespace Club.RecursosComunes

    Public Class BaseDatos

        Public Shared Sub CrearBaseDatosEmpresaGeneral(servidor As String, nombre As String, usuario As String, password As String)
            AccesoSQL.CrearBaseDatos(nombre)
        End Sub

        Public Shared Sub CrearBaseDatosEmpresaComun(servidor As String, nombre As String, usuario As String, password As String)
            AccesoSQL.CrearBaseDatos(nombre)
        End Sub

        Public Shared Sub CrearBaseDatosEmpresaAño(servidor As String, nombre As String, usuario As String, password As String)
            AccesoSQL.CrearBaseDatos(nombre)
        End Sub

    End Class

End Namespace

Namespace GesClub.Clases

    Public Class BaseDatos

        Public Shared Sub CrearBaseDatosEmpresaGeneral(servidor As String, nombre As String, usuario As String, password As String)
            AccesoSQL.CrearBaseDatos(nombre)
        End Sub

    End Class

End Namespace

Namespace Conexiones

    Public Class Seguridad

        Public Shared Function ObtenerPK() As String
            Return ConfigurationManager.AppSettings("Seguridad.PK")
        End Function

    End Class

End Namespace
