' Stand-in for Intersoft.Biblioteca.AccesoDatos.AccesoSQL and for the SQL Server behind it, not the
' real library: written from its callers in this repository. SQL Server cannot be had here, so this is
' a plain stand-in of the server, not a SQL engine. Its state is the JSON file named by appSettings
' "ServidorSQL.Datos" (relative to the program's folder), read on each call. SeleccionarSQL recognises
' each query the program sends by its text and computes the answer from that state with the query's
' own conditions; any other query fails as a server error would. EjecutarSQL only appends the
' statement to a journal (the data file's path + ".journal", statements separated by "GO").
Imports System.Configuration
Imports System.IO
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq

Namespace Intersoft.Biblioteca.AccesoDatos

    Public Class AccesoSQL
        Implements IDisposable

        Private Shared ReadOnly Cerrojo As New Object
        Private Const CI As StringComparison = StringComparison.OrdinalIgnoreCase
        Private Const Inactiva = "CAST((CASE ACTIVADANOMINAS WHEN 0 THEN 1 ELSE 0 END) AS BIT)"
        Private Const Empresas = "SELECT CODIGO, NOMBREFISCAL AS NOMBRE, IDENTIFICADORFISCAL AS NIF, CONTABILIDAD, AUTONOMOS, FACTURAS, " &
            "CAST((CASE (SELECT COUNT(*) from SYS.DATABASES DB WHERE SUBSTRING(DB.NAME,{n},{n}) COLLATE Modern_Spanish_CI_AS = E.CODIGO COLLATE Modern_Spanish_CI_AS AND DB.NAME LIKE {s}) WHEN 0 THEN 0 ELSE 1 END) AS BIT) AS LABORAL, " &
            "@ AS INACTIVALABORAL, EMPRESAINACTIVAGESCLUB AS INACTIVA, CAST(0 AS BIT) AS CORRUPTA FROM EMPRESAS.DBO.EMPRESASGENERAL E"

        ' Query templates ({n} a number, {s} a string literal, both passed to the answer in order).
        Private Shared ReadOnly Consultas As New Dictionary(Of String, Func(Of String(), JObject, DataTable)) From {
            {"SELECT SERVERPROPERTY({s}) AS VersionProducto", AddressOf Propiedad},
            {"Select MIN(SUBSTRING(DB.NAME,{n},{n})) FROM SYS.DATABASES DB WHERE DB.NAME Like {s}", AddressOf MinimoNombre},
            {"Select name FROM SYS.DATABASES WHERE database_id > {n} And name Like {s}", AddressOf Nombres},
            {Empresas.Replace("@", Inactiva), Function(a, e) EmpresasGeneral(a, e, True)},
            {Empresas.Replace("@", "CAST(0 AS BIT)"), Function(a, e) EmpresasGeneral(a, e, False)},
            {";WITH Ultimo AS (SELECT *, ROW_NUMBER() OVER (PARTITION BY NombreBD ORDER BY FechaRevision DESC) AS rn, " &
             "CASE WHEN NombreBD = {s} THEN {s} WHEN NombreBD LIKE {s} THEN SUBSTRING(NombreBD,{n},{n}) WHEN NombreBD LIKE {s} THEN SUBSTRING(NombreBD,{n},{n}) " &
             "WHEN NombreBD LIKE {s} THEN SUBSTRING(NombreBD,{n},{n}) ELSE {s} END AS Codigo FROM MonitoreoBackups.dbo.EstadoBasesDatos) " &
             "SELECT CODIGO FROM Ultimo WHERE rn = {n} AND (EstadoParaBackup = {s} OR EstadoParaBackup = {s}) GROUP BY CODIGO", AddressOf Danadas},
            {"Select e.codigo from Empresas.dbo.EmpresasGeneral e where e.IdentificadorFiscal = {s}", AddressOf SinNif},
            {"SELECT CODIGO, NOMBREFISCAL AS NOMBRE FROM EMPRESAS.DBO.EMPRESASGENERAL E where (SELECT COUNT(*) from SYS.DATABASES DB " &
             "WHERE DB.NAME collate Modern_Spanish_CI_AI LIKE {s}+E.CODIGO+{s} collate Modern_Spanish_CI_AI) = {n}", AddressOf ConBases},
            {"SELECT ROW_NUMBER() OVER (ORDER BY db.name) AS Id, db.name AS DbName, SUBSTRING(db.name,{n},{n}) AS Codigo, SUBSTRING(db.name,{n},{n}) AS Ejercicio " &
             "FROM sys.databases db JOIN Empresas.dbo.EmpresasGeneral e ON e.Codigo COLLATE Modern_Spanish_CI_AS = SUBSTRING(db.name,{n},{n}) COLLATE Modern_Spanish_CI_AS " &
             "LEFT JOIN Empresas.dbo.MiTablaControl mc ON mc.DbName COLLATE Modern_Spanish_CI_AS = db.name COLLATE Modern_Spanish_CI_AS " &
             "WHERE db.name LIKE {s} AND (e.Contabilidad = {n} AND e.Autonomos = {n}) AND db.state_desc = {s} AND mc.DbName IS NULL", AddressOf Revisables}
        }

        Public Sub New(servidor As String, usuario As String, password As String)
        End Sub

        Public Sub New(servidor As String, baseDatos As String, usuario As String, password As String)
        End Sub

        Public Function SeleccionarSQL(sql As String) As DataTable
            Dim texto = Normalizar(sql)
            For Each c In Consultas
                Dim patron = "^" & Regex.Escape(Normalizar(c.Key)).Replace("\{n}", "(-?\d+)").Replace("\{s}", "N?'((?:[^']|'')*)'") & "$"
                Dim m = Regex.Match(texto, patron, RegexOptions.IgnoreCase)
                If m.Success Then
                    Return c.Value(m.Groups.Cast(Of Group)().Skip(1).Select(Function(g) g.Value.Replace("''", "'")).ToArray(), Estado())
                End If
            Next
            Throw New InvalidOperationException("SQL Server stand-in: query not supported: " & sql)
        End Function

        Public Sub EjecutarSQL(sql As String)
            SyncLock Cerrojo
                ' Nothing is parsed or run, so a statement SQL Server would reject is journaled
                ' without error. The data file is left untouched, so no later SeleccionarSQL or
                ' HacerCopia sees the statement's effect.
                File.AppendAllText(RutaDatos & ".journal", sql.TrimEnd() & vbLf & "GO" & vbLf)
            End SyncLock
        End Sub

        Public Sub HacerCopia(baseDatos As String, fichero As String)
            Dim db = Filas(Estado(), "sys.databases").FirstOrDefault(Function(d) Igual(Texto(d, "name"), baseDatos))
            If db Is Nothing Then Throw New InvalidOperationException($"Database '{baseDatos}' does not exist. BACKUP DATABASE is terminating abnormally.")
            If Not Igual(Texto(db, "state_desc"), "ONLINE") Then Throw New InvalidOperationException($"Database '{baseDatos}' cannot be opened ({Texto(db, "state_desc")}). BACKUP DATABASE is terminating abnormally.")
            ' SQL Server fails a backup whose folder does not exist, but here the folder is
            ' created. A relative fichero is also resolved against this process's working
            ' directory, not on the server machine.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(fichero)))
            ' The file is a short text marker padded with 4,096 dots, not a backup SQL Server
            ' could restore.
            File.WriteAllText(fichero, $"Backup of database [{Texto(db, "name")}] taken {DateTime.Now:s}" & vbLf & New String("."c, 4096))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' Adds the database (ONLINE, next database_id) to the data file; an existing one is left as it is.
        Friend Shared Sub CrearBaseDatos(nombre As String)
            SyncLock Cerrojo
                Dim e = Estado()
                Dim bases As JArray = e.GetValue("sys.databases", CI)
                If bases.Any(Function(d) Igual(Texto(d, "name"), nombre)) Then Return
                bases.Add(New JObject From {{"name", nombre}, {"database_id", bases.Max(Function(d) d.Value(Of Integer)("database_id")) + 1}, {"state_desc", "ONLINE"}})
                File.WriteAllText(RutaDatos, e.ToString())
            End SyncLock
        End Sub

        Private Shared ReadOnly Property RutaDatos As String
            Get
                Dim ruta = ConfigurationManager.AppSettings("ServidorSQL.Datos")
                If String.IsNullOrEmpty(ruta) Then Throw New InvalidOperationException("SQL Server stand-in: appSettings key 'ServidorSQL.Datos' is not set.")
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ruta)
            End Get
        End Property

        Private Shared Function Estado() As JObject
            SyncLock Cerrojo
                Return JObject.Parse(File.ReadAllText(RutaDatos))
            End SyncLock
        End Function

        ' Whitespace collapsed and dropped around punctuation, so layout does not matter.
        Private Shared Function Normalizar(sql As String) As String
            ' Text inside string literals is normalised too, unlike on SQL Server. A literal 'a
            ' b' is matched and passed on as 'a b', and 'x , y' as 'x,y', so a {s} value can
            ' differ from what the program sent.
            Return Regex.Replace(Regex.Replace(sql, "\s+", " ").Trim(), " ?([(),+=<>*;-]) ?", "$1")
        End Function

        Private Shared Function Filas(e As JObject, tabla As String) As IEnumerable(Of JObject)
            Dim t = e.GetValue(tabla, CI)
            If t Is Nothing Then Throw New InvalidOperationException($"Invalid object name '{tabla}'.")
            Return t.Cast(Of JObject)()
        End Function

        Private Shared Function Columna(r As JToken, nombre As String) As JToken
            Dim v = CType(r, JObject).GetValue(nombre, CI)
            If v Is Nothing Then Throw New InvalidOperationException($"Invalid column name '{nombre}'.")
            Return v
        End Function

        Private Shared Function Texto(r As JToken, nombre As String) As String
            Return Columna(r, nombre).Value(Of String)()
        End Function

        ' A bit column: Boolean, or DBNull for NULL.
        Private Shared Function Bit(r As JToken, nombre As String) As Object
            Dim v = Columna(r, nombre)
            Return If(v.Type = JTokenType.Null, DBNull.Value, CObj(v.Value(Of Boolean)()))
        End Function

        ' bit = number, false for NULL.
        Private Shared Function BitEs(r As JToken, nombre As String, n As String) As Boolean
            Dim v = Bit(r, nombre)
            Return v IsNot DBNull.Value AndAlso CBool(v) = (CInt(n) <> 0)
        End Function

        ' String equality of the server's collation: case-insensitive, trailing blanks ignored, NULL equals nothing.
        Private Shared Function Igual(a As String, b As String) As Boolean
            Return a IsNot Nothing AndAlso b IsNot Nothing AndAlso String.Equals(a.TrimEnd(), b.TrimEnd(), CI)
        End Function

        ' SUBSTRING with 1-based start.
        Private Shared Function Subcadena(s As String, inicio As Integer, largo As Integer) As String
            Dim desde = Math.Max(inicio, 1), hasta = Math.Min(inicio + largo, s.Length + 1)
            ' SQL Server raises an error for a negative length, but here any length that leaves no
            ' characters gives an empty string. For example, with s "abcd", inicio 3 and largo -1,
            ' desde is 3 and hasta is 2, so the result is "".
            Return If(hasta > desde, s.Substring(desde - 1, hasta - desde), "")
        End Function

        ' T-SQL LIKE: % any run, _ one character, [...] a set or range ([_] a literal underscore), case-insensitive.
        Private Shared Function Como(valor As String, patron As String) As Boolean
            If valor Is Nothing OrElse patron Is Nothing Then Return False
            Dim rx As New Text.StringBuilder("^")
            Dim i = 0
            While i < patron.Length
                Dim c = patron(i)
                Dim cierre = If(c = "["c, patron.IndexOf("]"c, i + 1), -1)
                If c = "%"c Then
                    rx.Append(".*")
                ElseIf c = "_"c Then
                    rx.Append(".")
                ElseIf cierre > 0 Then
                    rx.Append("[" & patron.Substring(i + 1, cierre - i - 1).Replace("\", "\\").Replace("[", "\[") & "]")
                    i = cierre
                Else
                    rx.Append(Regex.Escape(c))
                End If
                i += 1
            End While
            Return Regex.IsMatch(valor, rx.Append("\z").ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        End Function

        Private Shared Function Nulo(v As Object) As Object
            Return If(v, DBNull.Value)
        End Function

        Private Shared Function Tabla(ParamArray columnas() As Object) As DataTable
            Dim dt As New DataTable
            For i = 0 To columnas.Length - 1 Step 2
                dt.Columns.Add(CStr(columnas(i)), CType(columnas(i + 1), Type))
            Next
            Return dt
        End Function

        Private Shared Function Propiedad(a() As String, e As JObject) As DataTable
            Dim dt = Tabla("VersionProducto", GetType(String))
            dt.Rows.Add(Nulo(e.GetValue(a(0), CI)?.ToString()))
            Return dt
        End Function

        Private Shared Function MinimoNombre(a() As String, e As JObject) As DataTable
            Dim dt = Tabla("Column1", GetType(String))
            Dim valores = Filas(e, "sys.databases").Select(Function(d) Texto(d, "name")).Where(Function(n) Como(n, a(2))).Select(Function(n) Subcadena(n, a(0), a(1))).ToList()
            dt.Rows.Add(Nulo(valores.OrderBy(Function(v) v, StringComparer.OrdinalIgnoreCase).FirstOrDefault()))
            Return dt
        End Function

        Private Shared Function Nombres(a() As String, e As JObject) As DataTable
            Dim dt = Tabla("name", GetType(String))
            For Each d In Filas(e, "sys.databases")
                If Columna(d, "database_id").Value(Of Integer)() > CInt(a(0)) AndAlso Como(Texto(d, "name"), a(1)) Then dt.Rows.Add(Texto(d, "name"))
            Next
            Return dt
        End Function

        Private Shared Function EmpresasGeneral(a() As String, e As JObject, leeNominas As Boolean) As DataTable
            Dim dt = Tabla("CODIGO", GetType(String), "NOMBRE", GetType(String), "NIF", GetType(String), "CONTABILIDAD", GetType(Boolean), "AUTONOMOS", GetType(Boolean),
                           "FACTURAS", GetType(Boolean), "LABORAL", GetType(Boolean), "INACTIVALABORAL", GetType(Boolean), "INACTIVA", GetType(Boolean), "CORRUPTA", GetType(Boolean))
            Dim bases = Filas(e, "sys.databases").Select(Function(d) Texto(d, "name")).ToList()
            For Each r In Filas(e, "Empresas.dbo.EmpresasGeneral")
                Dim codigo = Texto(r, "Codigo")
                Dim laboral = bases.Any(Function(n) Igual(Subcadena(n, a(0), a(1)), codigo) AndAlso Como(n, a(2)))
                dt.Rows.Add(Nulo(codigo), Nulo(Texto(r, "NombreFiscal")), Nulo(Texto(r, "IdentificadorFiscal")),
                            Bit(r, "Contabilidad"), Bit(r, "Autonomos"), Bit(r, "Facturas"), laboral,
                            leeNominas AndAlso BitEs(r, "ActivadaNominas", "0"), Bit(r, "EmpresaInactivaGesClub"), False)
            Next
            Return dt
        End Function

        Private Shared Function Danadas(a() As String, e As JObject) As DataTable
            Dim codigo = Function(n As String) As String
                             If Igual(n, a(0)) Then Return a(1)
                             For i = 2 To 8 Step 3
                                 If Como(n, a(i)) Then Return Subcadena(n, a(i + 1), a(i + 2))
                             Next
                             Return a(11)
                         End Function
            Dim dt = Tabla("CODIGO", GetType(String))
            Dim ultimas = Filas(e, "MonitoreoBackups.dbo.EstadoBasesDatos").
                GroupBy(Function(r) Texto(r, "NombreBD").TrimEnd(), StringComparer.OrdinalIgnoreCase).
                Select(Function(g) g.OrderByDescending(Function(r) Columna(r, "FechaRevision").Value(Of DateTime)()).ElementAtOrDefault(CInt(a(12)) - 1)).
                Where(Function(r) r IsNot Nothing AndAlso (Igual(Texto(r, "EstadoParaBackup"), a(13)) OrElse Igual(Texto(r, "EstadoParaBackup"), a(14))))
            For Each c In ultimas.Select(Function(r) codigo(Texto(r, "NombreBD"))).Distinct(StringComparer.OrdinalIgnoreCase)
                dt.Rows.Add(c)
            Next
            Return dt
        End Function

        Private Shared Function SinNif(a() As String, e As JObject) As DataTable
            Dim dt = Tabla("codigo", GetType(String))
            For Each r In Filas(e, "Empresas.dbo.EmpresasGeneral")
                If Igual(Texto(r, "IdentificadorFiscal"), a(0)) Then dt.Rows.Add(Texto(r, "Codigo"))
            Next
            Return dt
        End Function

        Private Shared Function ConBases(a() As String, e As JObject) As DataTable
            Dim dt = Tabla("CODIGO", GetType(String), "NOMBRE", GetType(String))
            Dim bases = Filas(e, "sys.databases").Select(Function(d) Texto(d, "name")).ToList()
            For Each r In Filas(e, "Empresas.dbo.EmpresasGeneral")
                Dim codigo = Texto(r, "Codigo")
                ' The query compares with Modern_Spanish_CI_AI, which ignores accents, but Como is
                ' accent-sensitive. A database name that differs from the pattern only by an
                ' accent is counted by SQL Server and not here.
                Dim cuenta = If(codigo Is Nothing, 0, bases.Where(Function(n) Como(n, a(0) & codigo & a(1))).Count())
                If cuenta = CInt(a(2)) Then dt.Rows.Add(Nulo(codigo), Nulo(Texto(r, "NombreFiscal")))
            Next
            Return dt
        End Function

        Private Shared Function Revisables(a() As String, e As JObject) As DataTable
            Dim dt = Tabla("Id", GetType(Long), "DbName", GetType(String), "Codigo", GetType(String), "Ejercicio", GetType(String))
            Dim empresas = Filas(e, "Empresas.dbo.EmpresasGeneral").ToList()
            Dim mcs = Filas(e, "Empresas.dbo.MiTablaControl").ToList()
            Dim id = 0L
            For Each d In Filas(e, "sys.databases").OrderBy(Function(x) Texto(x, "name"), StringComparer.OrdinalIgnoreCase)
                Dim n = Texto(d, "name")
                If Not Como(n, a(6)) OrElse Not Igual(Texto(d, "state_desc"), a(9)) OrElse mcs.Any(Function(x) Igual(Texto(x, "DbName"), n)) Then Continue For
                For Each r In empresas.Where(Function(x) Igual(Texto(x, "Codigo"), Subcadena(n, a(4), a(5))) AndAlso BitEs(x, "Contabilidad", a(7)) AndAlso BitEs(x, "Autonomos", a(8)))
                    id += 1
                    dt.Rows.Add(id, n, Subcadena(n, a(0), a(1)), Subcadena(n, a(2), a(3)))
                Next
            Next
            Return dt
        End Function

    End Class

End Namespace
