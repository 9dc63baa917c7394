' Sends HTTP requests to a REST server whose base address comes from application settings,
' covering migrations, queue messages, images, databases, logs and transfer-management files. Each
' public Async function follows the same path: build a relative action, let GetHttpClient resolve
' it against the base address and return a new HttpClient carrying the decrypted API key header,
' send one request, then dispose the client at the end of its Using block. The key is
' AES-decrypted with the executing assembly's public key (or token) as Base64 key material, so the
' stored setting only decrypts under an assembly signed the same way. Results come back as raw
' body text, a status-code check, a parsed number or boolean, or the response itself.
Imports Club.RecursosComunes
Imports Intersoft.Biblioteca
Imports Intersoft.Biblioteca.MigracionGesClub
Imports Newtonsoft.Json
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Reflection
Imports System.Web
Imports System.Web.Script.Serialization
Imports IXRIREN.Common
Imports System.Text

''' <summary>
''' Holds no fields; every request builds its own client, so nothing is shared between calls except
''' the process-wide TLS setting.
''' </summary>
Public Class ClienteServicioWeb

    ''' <summary>
    ''' Replaces backslashes before escaping, so an instance name such as HOST\INST reaches the
    ''' server as HOST_INST; the rest is percent-escaped (a space becomes %20) so the value cannot
    ''' split a path segment or query. value must not be Nothing, or Replace throws.
    ''' </summary>
    Public Shared Function Sanitize(value As String) As String
        value = value.Replace("\", "_")

        Return Uri.EscapeDataString(value)
    End Function

    ''' <summary>
    ''' url is an output: callers pass Nothing and then read the absolute address from it. Relative
    ''' resolution follows Uri rules, so a base ending in /api/ keeps that segment, while one ending
    ''' in /api without the slash loses it.
    ''' </summary>
    Private Function GetHttpClient(ByRef url As Uri, action As String) As HttpClient
        Dim baseUri = New Uri(My.Settings.ApiServer)

        url = New Uri(baseUri, action)
        ' This setting is process-wide and affects every later connection, not only this client.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        ' The API key is decrypted again on every call rather than cached.
        Dim apikey As String = Encriptacion.AES.Desencriptar(My.Settings.ApiKey, Convert.ToBase64String(GetAssemblyEntropy))

        Dim client As New HttpClient

        client.DefaultRequestHeaders.Add("x-api-key", apikey)

        Return client
    End Function

    ''' <summary>
    ''' Prefers the full public key and falls back to the shorter token; an unsigned assembly has
    ''' neither and yields Nothing.
    ''' </summary>
    Private Function GetAssemblyEntropy() As Byte()
        Dim asm As AssemblyName = Reflection.Assembly.GetExecutingAssembly.GetName

        Dim entropy As Byte() = asm.GetPublicKey

        If entropy IsNot Nothing AndAlso entropy.Length > 0 Then Return entropy

        entropy = asm.GetPublicKeyToken

        If entropy IsNot Nothing AndAlso entropy.Length > 0 Then Return entropy

        Return Nothing
    End Function

    ''' <summary>
    ''' Lifts the serializer's default JSON length limit so very large responses can be
    ''' deserialized.
    ''' </summary>
    Public Shared Function CreateJavaScriptSerializer() As JavaScriptSerializer
        Return New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
    End Function

    ''' <summary>
    ''' A key with several values is repeated, so a=1, a=2 and b=3 become "?a=1&amp;a=2&amp;b=3"; an
    ''' empty collection gives just "?".
    ''' </summary>
    Private Function ToQueryString(nvc As System.Collections.Specialized.NameValueCollection) As String
        Dim list As New List(Of String)()

        For Each key In nvc.AllKeys
            For Each value In nvc.GetValues(key)
                list.Add(String.Format("{0}={1}", HttpUtility.UrlEncode(key), HttpUtility.UrlEncode(value)))
            Next
        Next

        ToQueryString = "?" & String.Join("&", list)
    End Function

    ''' <summary>
    ''' Returns the body text whatever the status code, so an error page or message comes back as if
    ''' it were data.
    ''' </summary>
    Public Async Function GET_Mensajes_PorIDTraspaso_Async(IDTraspaso As Guid) As Task(Of String)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        ' A Guid's default string holds only hex digits and hyphens, so UrlEncode leaves it
        ' unchanged.
        relativeAction = $"QueueMessage/{HttpUtility.UrlEncode(IDTraspaso.ToString)}"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Get, url)

            response = Await client.SendAsync(request)

            Return Await response.Content.ReadAsStringAsync
        End Using
    End Function

    ''' <summary>
    ''' Returns True only for 204 No Content; any other status, including 200, returns False, while
    ''' network failures propagate as exceptions.
    ''' </summary>
    Public Async Function DELETE_Messages_Async(IDTraspaso As Guid, messageId As String, popReceipt As String) As Task(Of Boolean)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        ' messageId and popReceipt are escaped, so a pop receipt's "/", "+" or "=" stays within its
        ' own path segment.
        relativeAction = $"QueueMessage/{IDTraspaso.ToString}/{Uri.EscapeDataString(messageId)}/{Uri.EscapeDataString(popReceipt)}"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Try
                Dim request = New HttpRequestMessage(HttpMethod.Delete, url)

                response = Await client.SendAsync(request)

                Return (response.StatusCode = HttpStatusCode.NoContent)
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Sends the enum's numeric value as {"state": n} and returns True only for 200 OK.
    ''' </summary>
    Public Async Function PUT_Image_Async(ID As Guid, state As ImageState) As Task(Of Boolean)
        Dim url As Uri, relativeAction As String, mResponse As HttpResponseMessage

        url = Nothing
        relativeAction = $"Image/{ID.ToString}"

        Using mClient As HttpClient = GetHttpClient(url, relativeAction)
            Try
                Dim mRequest As New HttpRequestMessage(HttpMethod.Put, url)
                Dim serialized As String

                serialized = Newtonsoft.Json.JsonConvert.SerializeObject(New With {.state = Convert.ToInt32(state)})
                ' With no encoding given, StringContent uses UTF-8.
                mRequest.Content = New StringContent(serialized, Nothing, "application/json")

                mResponse = Await mClient.SendAsync(mRequest)

                Return (mResponse.StatusCode = HttpStatusCode.OK)
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the whole response so the caller can inspect status and body; a missing idItem is
    ''' sent as JSON null, and statusCode and state are always sent as 0.
    ''' </summary>
    Public Async Function POST_Log_Async(migrationID As Guid, idItem As Guid?, logType As Integer, detail As String) As Task(Of HttpResponseMessage)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        relativeAction = "Log"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Post, url)

            Dim serialized As String
            serialized = Newtonsoft.Json.JsonConvert.SerializeObject(New With {.migrationID = migrationID.ToString, .idItem = If(idItem.HasValue, idItem.Value.ToString, Nothing), .logType = logType, .detail = detail, .statusCode = 0, .state = 0})
            request.Content = New StringContent(serialized, Nothing, "application/json")

            response = Await client.SendAsync(request)

            Return response
        End Using
    End Function

    ''' <summary>
    ''' Same shape as the image update: numeric state in a JSON body, True only on 200 OK.
    ''' </summary>
    Public Async Function PUT_Database_Async(ID As Guid, state As DatabaseState) As Task(Of Boolean)
        Dim url As Uri, relativeAction As String, mResponse As HttpResponseMessage

        url = Nothing
        relativeAction = $"Database/{ID.ToString}"

        Using mClient As HttpClient = GetHttpClient(url, relativeAction)
            Try
                Dim mRequest As New HttpRequestMessage(HttpMethod.Put, url)
                Dim serialized As String

                serialized = Newtonsoft.Json.JsonConvert.SerializeObject(New With {.state = Convert.ToInt32(state)})
                mRequest.Content = New StringContent(serialized, Nothing, "application/json")

                mResponse = Await mClient.SendAsync(mRequest)

                Return (mResponse.StatusCode = HttpStatusCode.OK)
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

#Region " Sanitize data "

    Public Async Function GET_Traspasos_PorCodigoAsesoria_ServidorSQL_Async(CodigoAsesoria As String, ServidorSQL As String) As Task(Of String)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        ' Both values are free text, such as an instance name with a backslash, so each goes
        ' through Sanitize before becoming a path segment.
        relativeAction = $"Migration/By_CDAUser_SQLServer/{Sanitize(CodigoAsesoria)}/{Sanitize(ServidorSQL)}"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Get, url)

            response = Await client.SendAsync(request)

            Return Await response.Content.ReadAsStringAsync
        End Using
    End Function

#End Region

    ''' <summary>
    ''' Returns the raw body for one migration without checking the status code.
    ''' </summary>
    Public Async Function GET_Traspasos_PorID_Async(IDTraspaso As Guid) As Task(Of String)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        relativeAction = $"Migration/{IDTraspaso.ToString}"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Get, url)

            response = Await client.SendAsync(request)

            Return Await response.Content.ReadAsStringAsync
        End Using
    End Function

#Region " Mejora para saber si existe un traspaso "

    Public Async Function GET_Traspasos_Exists_Async(CodigoAsesoria As String, ServidorSQL As String) As Task(Of Boolean)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        ' Sanitize escapes "&", "=" and "?" too, so neither value can add extra query parameters.
        relativeAction = $"Migration/Exists?CDAUser={Sanitize(CodigoAsesoria)}&SQLServer={Sanitize(ServidorSQL)}"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Get, url)

            response = Await client.SendAsync(request)

            Dim str As String = Await response.Content.ReadAsStringAsync
            Dim bol As Boolean = False

            ' TryParse accepts "true" or "false" in any case with surrounding whitespace; any
            ' other body, such as an error message or a quoted JSON string, leaves bol False.
            Boolean.TryParse(str, bol)

            Return bol
        End Using
    End Function

    ''' <summary>
    ''' Returns 0 when the body is not a plain integer, so a failed request cannot be told apart
    ''' from a prediction of 0.
    ''' </summary>
    Public Async Function GET_Traspasos_Prediction_Async(databases As Integer, fiscalYears As Integer, payrolls As Integer, images As Integer, companies As Integer) As Task(Of Integer)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        relativeAction = $"Migration/Prediction?databases={databases}&fiscalYears={fiscalYears}&payrolls={payrolls}&images={images}&companies={companies}"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Get, url)

            response = Await client.SendAsync(request)

            Dim str As String = Await response.Content.ReadAsStringAsync
            Dim result As Integer = 0

            If Integer.TryParse(str, result) Then
                Return result
            Else
                Return 0
            End If
        End Using
    End Function

    Public Async Function GET_Traspasos_Price_Async(CDAUser As String) As Task(Of Double)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        relativeAction = $"Migration/Price?CDAUser={CDAUser}"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Get, url)

            response = Await client.SendAsync(request)

            Dim str As String = Await response.Content.ReadAsStringAsync
            Dim result As Double = 0.0

            ' Parsed with the invariant culture, so "12.5" reads as 12.5 on any machine locale; a
            ' body that does not parse gives 0.0.
            If Double.TryParse(str, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, result) Then
                Return result
            Else
                Return 0.0
            End If
        End Using
    End Function

#End Region

    ''' <summary>
    ''' objContent must be a Stream or CType throws; the headers declare gzip-compressed UTF-8 XML
    ''' but nothing here compresses, so the stream must already hold compressed bytes. Disposing the
    ''' StreamContent also disposes that stream.
    ''' </summary>
    Public Async Function POST_Traspasos_Async(objContent As Object) As Task(Of HttpResponseMessage)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        relativeAction = "Migration"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Post, url)

            Using content = New StreamContent(CType(objContent, Stream))
                content.Headers.ContentType = New Headers.MediaTypeHeaderValue("application/xml") With {
                    .CharSet = "utf-8"
                }
                content.Headers.ContentEncoding.Add("gzip")

                request.Content = content

                response = Await client.SendAsync(request)

                Return response
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Updates a migration's state the same way as images and databases, returning True only on 200
    ''' OK.
    ''' </summary>
    Public Async Function PUT_Traspasos_Async(ID As Guid, state As MigrationState) As Task(Of Boolean)
        Dim url As Uri, relativeAction As String, mResponse As HttpResponseMessage

        url = Nothing
        relativeAction = $"Migration/{ID.ToString}"

        Using mClient As HttpClient = GetHttpClient(url, relativeAction)
            Try
                Dim mRequest As New HttpRequestMessage(HttpMethod.Put, url)
                Dim serialized As String

                serialized = Newtonsoft.Json.JsonConvert.SerializeObject(New With {.state = Convert.ToInt32(state)})
                mRequest.Content = New StringContent(serialized, Nothing, "application/json")

                mResponse = Await mClient.SendAsync(mRequest)

                Return (mResponse.StatusCode = HttpStatusCode.OK)
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    Public Async Function GET_TransferManagement_Write_Async(IDTraspaso As Guid) As Task(Of String)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage, str As String

        url = Nothing

        ' The action already ends in "?", so the single container parameter is appended directly
        ' after it.
        Const Action As String = "TransferManagement/GetFileWrite?"

        Dim sb = New StringBuilder
        sb.Append(Action)
        ' HtmlEncode leaves a Guid string unchanged, since it holds no HTML-special characters.
        sb.Append(String.Format("container={0}", HttpUtility.HtmlEncode(IDTraspaso.ToString)))
        relativeAction = sb.ToString

        Using mClient As HttpClient = GetHttpClient(url, relativeAction)
            Try
                Dim mRequest As New HttpRequestMessage(HttpMethod.Get, url)

                response = Await mClient.SendAsync(mRequest)
                str = Await response.Content.ReadAsStringAsync

                Return str
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Sends the same request as GET_Mensajes_PorIDTraspaso_Async and returns the body text the
    ''' same way.
    ''' </summary>
    Public Async Function GET_QueueMessage_PorIDTraspaso_Async(IDTraspaso As Guid) As Task(Of String)
        Dim url As Uri, relativeAction As String, response As HttpResponseMessage

        url = Nothing
        relativeAction = $"QueueMessage/{HttpUtility.UrlEncode(IDTraspaso.ToString)}"

        Using client As HttpClient = GetHttpClient(url, relativeAction)
            Dim request = New HttpRequestMessage(HttpMethod.Get, url)

            response = Await client.SendAsync(request)

            Return Await response.Content.ReadAsStringAsync
        End Using
    End Function

End Class
