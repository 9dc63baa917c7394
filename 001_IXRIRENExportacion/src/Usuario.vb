Imports System.IO
''' <summary>
''' Builds the current user's profile in the constructor. It reads a user code from
''' DATOS\CUsuario.dat, then uses that code as the second key to decrypt an XML configuration stored
''' in Club.Configuracion.dll. From that XML it fills the name and email, and maps numbered
''' APLICACION_ elements onto App.Applications flags. Without a code, the XML is never read and the
''' other properties keep their defaults.
''' </summary>
Public Class Usuario
    Public Property Code As String
    Public Property Name As String
    Public Property SqlServer As String
    Public Property Email As String
    Public Property Phone As String
    Public Property AllowApplications As App.Applications

    Friend Sub New()

        Dim nombreFichero = Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "DATOS"), "CUsuario.dat")

        If File.Exists(nombreFichero) Then

            ' Opened with FileShare.ReadWrite so it can be read while another process has it open
            ' for writing.
            Dim fs As New FileStream(nombreFichero, FileMode.Open, FileAccess.Read, FileShare.ReadWrite) : Dim sr As New StreamReader(fs) : Dim texto = sr.ReadToEnd() : fs.Flush() : sr.Close() : fs.Close()
            If Not String.IsNullOrEmpty(texto) Then
                ' The first five characters, trimmed, form the code: "0042 xyz" gives "0042".
                Me.Code = texto.Substring(0, 5).Trim()
                Me.SqlServer = Club.RecursosComunes.Configuracion.ServidorSQL.Nombre
            End If
        End If

        If Not String.IsNullOrEmpty(Me.Code) Then
            Dim texto As String = ""
            Try

                ' Decrypts twice, first with the ObtenerPK key and then with the user code.
                texto = Intersoft.Biblioteca.Encriptacion.AES.Desencriptar(File.ReadAllText(Path.Combine(My.Application.Info.DirectoryPath, "Club.Configuracion.dll")), Conexiones.Seguridad.ObtenerPK())
                texto = Intersoft.Biblioteca.Encriptacion.AES.Desencriptar(texto, Me.Code)
            Catch ex As System.FormatException

                ' On FormatException, if 0005.txt exists the file is read as plain XML; otherwise
                ' texto stays empty.
                Dim datos As New FileInfo((Path.Combine(My.Application.Info.DirectoryPath, "0005.txt")))
                If datos.Exists Then
                    texto = File.ReadAllText(Path.Combine(My.Application.Info.DirectoryPath, "Club.Configuracion.dll"))
                End If

            End Try

            Dim fich = System.Xml.Linq.XDocument.Parse(texto)
            ' Matching uses the upper-cased local name, so namespaces and letter case are ignored.
            Dim datosUsuario = fich.Descendants().Where(Function(x) x.Name.LocalName.ToUpper() = "DATOS_USUARIO").FirstOrDefault()
            If datosUsuario IsNot Nothing Then
                Me.Name = datosUsuario.Descendants().Where(Function(x) x.Name.LocalName.ToUpper() = "NOMBRE").First().Value
                Me.Email = datosUsuario.Descendants().Where(Function(x) x.Name.LocalName.ToUpper() = "EMAIL").First().Value
                Me.Phone = ""
            End If


            ' Every element under APLICACIONES, upper-cased with its prefix removed: aplicacion_06
            ' becomes "06".
            Dim apis = fich.Descendants().Where(Function(x) x.Name.LocalName.ToUpper() = "APLICACIONES").Descendants().Select(Function(x) x.Name.LocalName.ToUpper().Replace("APLICACION_", "")).ToList()
            ' Flags start at None and are OR-ed, so both can be granted.
            Me.AllowApplications = App.Applications.None
            If apis.Contains("19") Or apis.Contains("16") Then
                Me.AllowApplications = Me.AllowApplications Or App.Applications.Gesclub
            End If
            If apis.Contains("06") Or apis.Contains("03") Or apis.Contains("04") Or apis.Contains("10") Then
                Me.AllowApplications = Me.AllowApplications Or App.Applications.PayRoll
            End If
        End If
    End Sub

End Class
