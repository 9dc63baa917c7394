' Plain data holder grouping a file's identifier, type, file system details, name and path.
Imports IXRIREN.Common
Imports System.IO
Public Class ArchivoSubir
    Property ID As System.Guid
    Property TipoArchivo As FileType
    Property FileInfo As FileInfo
    Property Nombre As String
    Property Path As String
End Class
