' Stand-in for the maker's migration web service, not the real service: written from its callers in
' this repository (ClienteServicioWeb, App, Module1). Holds the migrations in memory and hands out
' SAS addresses of Azurite for their blob container and queue.
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Text
Imports Azure.Storage
Imports Azure.Storage.Blobs
Imports Azure.Storage.Queues
Imports Azure.Storage.Sas
Imports IXRIREN.Common
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace ServicioWeb

    Public Class Servidor

        ' Azurite's well-known development account.
        Private Const Cuenta As String = "devstoreaccount1"
        Private Const Clave As String = "Eby8vdM02xNOcqFlqUwJPLlmEtlCDXJ1OUzFT50uSRZ6IFsuFq2UVErCz4I6tq/K1SZFPTOtr/KBHBeksoGMGw=="

        ''' <summary>All held migrations with their child rows. Lock it while reading it from another thread.</summary>
        Public ReadOnly Property Migraciones As New MigrationDataSet
        ''' <summary>The bodies posted to Log, in order.</summary>
        Public ReadOnly Property Logs As New List(Of JObject)
        ''' <summary>Price per CDAUser, from the seed.</summary>
        Public ReadOnly Property Precios As New Dictionary(Of String, Double)
        ''' <summary>The base address, e.g. http://127.0.0.1:5080/api/v1/.</summary>
        Public ReadOnly Property Prefijo As String
        ''' <summary>The file the prices and migrations are written back to, in the seed's format, after each change; none when Nothing.</summary>
        Public Property Archivo As String

        Private ReadOnly _listener As New HttpListener
        Private ReadOnly _apiKey, _blob, _cola As String
        Private ReadOnly _credencial As New StorageSharedKeyCredential(Cuenta, Clave)

        Public Sub New(semilla As String, prefijo As String, apiKey As String, Optional blob As String = Nothing, Optional cola As String = Nothing)
            Me.Prefijo = prefijo
            _apiKey = apiKey
            _blob = If(blob, "http://127.0.0.1:10000/" & Cuenta).TrimEnd("/"c)
            _cola = If(cola, "http://127.0.0.1:10001/" & Cuenta).TrimEnd("/"c)
            If String.IsNullOrEmpty(semilla) Then Return
            Dim j = JObject.Parse(File.ReadAllText(semilla))
            For Each p As JProperty In j("prices")
                Precios(p.Name) = CDbl(p.Value)
            Next
            Migraciones.ConvertToMigration(j("migrations"))
        End Sub

        Public Sub Start()
            _listener.Prefixes.Add(Prefijo)
            _listener.Start()
            Dim t As New Threading.Thread(AddressOf Escuchar) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub [Stop]()
            _listener.Close()
        End Sub

        Private Sub Escuchar()
            Do
                Dim ctx As HttpListenerContext
                Try
                    ctx = _listener.GetContext()
                Catch
                    Exit Do
                End Try
                Atender(ctx)
            Loop
        End Sub

        Private Sub Atender(ctx As HttpListenerContext)
            Dim codigo = 200, cuerpo As String = ""
            Try
                If ctx.Request.Headers("x-api-key") <> _apiKey Then
                    codigo = 401
                Else
                    SyncLock Migraciones
                        cuerpo = Responder(ctx.Request, codigo)
                    End SyncLock
                End If
            Catch ex As Azure.RequestFailedException
                codigo = ex.Status
                cuerpo = Detalle(ex.Message)
            Catch ex As Exception
                Console.WriteLine(ex)
                codigo = 500
                cuerpo = Detalle(ex.Message)
            End Try
            Dim bytes = Encoding.UTF8.GetBytes(cuerpo)
            ctx.Response.StatusCode = codigo
            ctx.Response.ContentType = "application/json; charset=utf-8"
            ctx.Response.ContentLength64 = bytes.Length
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        End Sub

        Private Function Responder(req As HttpListenerRequest, ByRef codigo As Integer) As String
            Dim p = req.Url.AbsolutePath.Substring(New Uri(Prefijo).AbsolutePath.Length).Split("/"c).Select(AddressOf Uri.UnescapeDataString).ToArray()
            Dim q = req.QueryString
            Dim ruta = req.HttpMethod & " " & String.Join("/", p)
            Dim id As Guid
            Select Case True
                Case ruta = "POST Migration"
                    Return Recibir(req, codigo)
                Case ruta = "GET Migration/Exists"
                    Return If(Migraciones.Migrations.Any(Function(m) Par(m, q("CDAUser"), q("SQLServer"))), "true", "false")
                Case ruta = "GET Migration/Price"
                    Dim precio As Double
                    Precios.TryGetValue(If(q("CDAUser"), ""), precio)
                    Return precio.ToString(CultureInfo.InvariantCulture)
                Case ruta = "GET Migration/Prediction"
                    Return CInt(Val(q("databases")) * 10 + Val(q("fiscalYears")) * 5 + Val(q("payrolls")) * 3 + Int(Val(q("images")) / 20) + Val(q("companies")) * 2).ToString()
                Case p.Length = 4 AndAlso ruta Like "GET Migration/By_CDAUser_SQLServer/*"
                    Return AJson(Migraciones.Migrations.Where(Function(m) Par(m, p(2), p(3)))).ToString(Formatting.None)
                Case p.Length = 2 AndAlso ruta Like "GET Migration/*" AndAlso Guid.TryParse(p(1), id)
                    Return AJson(Migraciones.Migrations.Select($"ID = '{id}'")).ToString(Formatting.None)
                Case p.Length = 2 AndAlso req.HttpMethod = "PUT" AndAlso Guid.TryParse(p(1), id) AndAlso {"Migration", "Database", "Image"}.Contains(p(0))
                    Dim filas = Migraciones.Tables(If(p(0) = "Database", "DatabasesCDA", p(0) & "s")).Select($"ID = '{id}'")
                    If filas.Length = 0 Then
                        codigo = 404
                        Return ""
                    End If
                    filas(0)("State") = CInt(Leer(req)("state"))
                    Guardar()
                    Return ""
                Case ruta = "POST Log"
                    Dim entrada = Leer(req)
                    Logs.Add(entrada)
                    Console.WriteLine("Log: " & entrada.ToString(Formatting.None))
                    Return ""
                Case ruta = "GET TransferManagement/GetFileWrite"
                    Dim contenedor As New BlobContainerClient(New Uri(_blob & "/" & q("container").ToLowerInvariant()), _credencial)
                    contenedor.CreateIfNotExists()
                    Return Destino(contenedor.GenerateSasUri(BlobContainerSasPermissions.Write Or BlobContainerSasPermissions.Create Or BlobContainerSasPermissions.Add Or BlobContainerSasPermissions.Tag, DateTimeOffset.UtcNow.AddDays(1)))
                Case p.Length = 2 AndAlso ruta Like "GET QueueMessage/*"
                    Dim colaMensajes = Cola(p(1))
                    colaMensajes.CreateIfNotExists()
                    Return Destino(colaMensajes.GenerateSasUri(QueueSasPermissions.Read Or QueueSasPermissions.Add Or QueueSasPermissions.Update Or QueueSasPermissions.Process, DateTimeOffset.UtcNow.AddDays(1)))
                Case p.Length >= 4 AndAlso ruta Like "DELETE QueueMessage/*"
                    ' A pop receipt may hold a slash, which Mono's HttpListener unescapes in Url even when
                    ' sent as %2F: the rest of the path is the receipt.
                    Cola(p(1)).DeleteMessage(p(2), String.Join("/", p.Skip(3)))
                    codigo = 204
                    Return ""
            End Select
            codigo = 404
            Return ""
        End Function

        ' The posted plan is accepted as a migration of the service: it replaces the held migration
        ' with its own ID or the one in Wizard state of its CDAUser and SQLServer, taking that ID, or
        ' else gets a new one.
        Private Function Recibir(req As HttpListenerRequest, ByRef codigo As Integer) As String
            Dim ds As New CDAMigrationDataSet
            Dim cuerpo = req.InputStream
            If req.Headers("Content-Encoding") = "gzip" Then cuerpo = New GZipStream(cuerpo, CompressionMode.Decompress)
            ds.ReadXml(cuerpo)
            Dim m = ds.Migrations(0)
            If ds.Companies.Count = 0 Then
                codigo = 406
                Return Detalle("El traspaso no tiene ninguna empresa seleccionada.")
            End If
            Dim mismos = Migraciones.Migrations.Where(Function(x) Par(x, m.CDAUser, m.SQLServer)).ToList()
            If mismos.Any(Function(x) x.ID <> m.ID AndAlso x.State <> MigrationState.Wizard AndAlso x.State <> MigrationState.Completed) Then
                codigo = 409
                Return Detalle("Ya hay un traspaso activo para este usuario y servidor.")
            End If
            Dim anterior = Migraciones.Migrations.FirstOrDefault(Function(x) x.ID = m.ID)
            If anterior Is Nothing Then anterior = mismos.FirstOrDefault(Function(x) x.State = MigrationState.Wizard)
            Dim nuevoId = Guid.NewGuid()
            If anterior IsNot Nothing Then
                nuevoId = anterior.ID
                Quitar(anterior)
            End If
            m.ID = nuevoId
            Migraciones.Merge(ds)
            Guardar()
            Return New JObject From {{"id", nuevoId.ToString()}}.ToString(Formatting.None)
        End Function

        Private Sub Guardar()
            If Archivo Is Nothing Then Return
            File.WriteAllText(Archivo, New JObject From {{"prices", JObject.FromObject(Precios)}, {"migrations", AJson(Migraciones.Migrations)}}.ToString())
        End Sub

        Private Shared Sub Quitar(fila As DataRow)
            For Each rel As DataRelation In fila.Table.ChildRelations
                For Each hija In fila.GetChildRows(rel)
                    Quitar(hija)
                Next
            Next
            fila.Table.Rows.Remove(fila)
        End Sub

        ' The client sends the SQL server in its sanitized form (backslash as underscore, escaped).
        Private Shared Function Par(m As DataRow, usuario As String, servidor As String) As Boolean
            Return m("CDAUser").ToString() = usuario AndAlso Limpio(m("SQLServer").ToString()) = Limpio(servidor)
        End Function

        Private Shared Function Limpio(valor As String) As String
            Return Uri.UnescapeDataString(If(valor, "")).Replace("\", "_")
        End Function

        ' One object per row, its columns under lower-cased names and its child rows as arrays
        ' named after their tables (companies, databasescda, images, fiscalyears, payrolls).
        Private Shared Function AJson(filas As IEnumerable(Of DataRow)) As JArray
            Dim lista As New JArray
            For Each fila In filas
                Dim o As New JObject
                For Each c As DataColumn In fila.Table.Columns
                    o(c.ColumnName.ToLowerInvariant()) = If(IsDBNull(fila(c)), JValue.CreateNull(), New JValue(fila(c)))
                Next
                For Each rel As DataRelation In fila.Table.ChildRelations
                    o(rel.ChildTable.TableName.ToLowerInvariant()) = AJson(fila.GetChildRows(rel))
                Next
                lista.Add(o)
            Next
            Return lista
        End Function

        Private Function Cola(id As String) As QueueClient
            Return New QueueClient(New Uri(_cola & "/" & id.ToLowerInvariant()), _credencial)
        End Function

        Private Shared Function Destino(sas As Uri) As String
            Return New JObject From {{"destinationUrl", sas.AbsoluteUri}}.ToString(Formatting.None)
        End Function

        Private Shared Function Detalle(texto As String) As String
            Return New JObject From {{"detail", texto}}.ToString(Formatting.None)
        End Function

        Private Shared Function Leer(req As HttpListenerRequest) As JObject
            Using lector As New StreamReader(req.InputStream, Encoding.UTF8)
                Return JObject.Parse(lector.ReadToEnd())
            End Using
        End Function

    End Class

End Namespace
