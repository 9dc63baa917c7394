' Runs a data migration of this SQL Server installation to a remote web service. It turns company
' rows, database names and image files into a MigrationDataSet and posts it gzip-compressed. It
' then backs up and uploads databases and images to Azure Blob Storage in parallel, while a queue
' receiver applies the state messages sent back. The MigrationDataSet that owns the migration row
' is shared by the upload tasks and the receiver, which take its lock before writing to it, and
' _cts ties the background loops to the latest ContinuarProceso call. RepairData fixes company
' master data and appends database health snapshots, and GetEmpresas reads those snapshots to mark
' companies as corrupt.
Imports System.IO
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Text
Imports System.Web
Imports System.Threading
Imports IXRIREN.Common.MigrationDataSet
Imports Azure.Storage.Queues.Models
Imports Azure.Storage.Queues
Imports Azure
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Specialized
Imports Intersoft.Biblioteca.AccesoDatos
Imports DevExpress.Utils.Extensions

''' <summary>
''' Hosts the whole migration workflow. Each operation creates its own ClienteServicioWeb and SQL
''' access objects, so the only state kept between calls is _cts.
''' </summary>
Public Class App


#Region "Variables"

    ''' <summary>
    ''' Source handed to the loops started by the last background ContinuarProceso. It is Nothing
    ''' until the first such call, hence the ?. before Cancel.
    ''' </summary>
    Private _cts As CancellationTokenSource


#End Region

    ''' <summary>
    ''' With Flags, the implicit values None = 0, Gesclub = 1 and PayRoll = 2 act as separate bits.
    ''' A value of 3 therefore holds both, and HasFlag(PayRoll) tests bit 2.
    ''' </summary>
    <Flags>
    Public Enum Applications
        None
        Gesclub
        PayRoll
    End Enum

#Region "Metodos Privados"


    ''' <summary>
    ''' Fills the data set that owns drTraspaso, in memory only, with one company row per input row,
    ''' plus payroll, fiscal year, database and image rows derived from the server's database names
    ''' and the local folders. Iniciar calls it before sending. PrediccionDeTiempoAsync calls it on
    ''' a copy, so it must not touch anything outside the given data set.
    ''' </summary>
    Private Sub SetDataSetIniciar(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, empresas() As System.Data.DataRow, codigoEmpresaAsesor As String)

        ' Every row below is added to this data set, which is the copy when
        ' PrediccionDeTiempoAsync is the caller.
        Dim dsMigration As IXRIREN.Common.MigrationDataSet = drTraspaso.Table.DataSet

        ' Rellenar las bases de datos
        Dim databaseNames = GetBasesDatos()
        ' The user's allowed applications are read once, before the company loop.
        Dim allowApplications = (New Usuario()).AllowApplications
        For Each dr In empresas
            Dim drEmpresa As IXRIREN.Common.MigrationDataSet.CompaniesRow = dsMigration.Companies.NewCompaniesRow()
            drEmpresa.ID = Guid.NewGuid
            drEmpresa.MigrationID = drTraspaso.ID
            ' Columns are looked up by name, and DataTable column lookup falls back to a
            ' case-insensitive match, so GetEmpresas's CODIGO, NOMBRE and NIF are found.
            drEmpresa.Code = dr.Item("Codigo")
            drEmpresa.Name = dr.Item("Nombre")
            drEmpresa.VATID = dr.Item("NIF")
            drEmpresa.State = IXRIREN.Common.CompanyState.Pending
            ' String.Equals is an ordinal, case-sensitive comparison, so at most the exact code of
            ' the advisor's company becomes Owner.
            If drEmpresa.Code.Equals(codigoEmpresaAsesor) Then
                drEmpresa.Owner = True
            Else
                drEmpresa.Owner = False
            End If
            dsMigration.Companies.AddCompaniesRow(drEmpresa)


            ' A payroll row is added only when the user's AllowApplications includes PayRoll and
            ' the company row's LABORAL column is true.
            If allowApplications.HasFlag(IXRIREN.Exportacion.App.Applications.PayRoll) AndAlso dr.Item("LABORAL") Then
                Dim drNomina As IXRIREN.Common.MigrationDataSet.PayrollsRow = dsMigration.Payrolls.NewPayrollsRow()
                drNomina.ID = Guid.NewGuid
                drNomina.CompanyID = drEmpresa.ID
                drNomina.State = IXRIREN.Common.PayrollState.Pending
                dsMigration.Payrolls.AddPayrollsRow(drNomina)
            End If

            ' Ejercicios
            For Each databaseName As String In databaseNames
                Dim ejercicio As Integer = 0

                ' The last four characters are read as the year. TryParse leaves 0 when they are
                ' not digits. GetBasesDatos names match '%[_]_____[_]%', so they are at least
                ' eight characters long and the Substring start is never negative. For example,
                ' CLUB_00012_2021 gives 2021.
                Integer.TryParse(databaseName.Substring(databaseName.Length - 4, 4), ejercicio)
                ' Contains is case-sensitive here, while the NOMINAS test is not, thanks to
                ' ToUpper. With FiscalYearFrom 2019, a name ending in 2018 is skipped, and so is
                ' one ending in letters (year 0). A company with an empty Code matches every name.
                If databaseName.Contains(drEmpresa.Code) AndAlso Not databaseName.ToUpper().Contains("NOMINAS") AndAlso ejercicio > 0 AndAlso ejercicio >= drTraspaso.FiscalYearFrom Then


                    Dim drEjercicio As IXRIREN.Common.MigrationDataSet.FiscalYearsRow = dsMigration.FiscalYears.NewFiscalYearsRow()
                    drEjercicio.ID = Guid.NewGuid
                    drEjercicio.CompanyID = drEmpresa.ID
                    drEjercicio.Year = ejercicio
                    drEjercicio.State = IXRIREN.Common.FiscalYearState.Pending
                    ' Every new year starts as not last. The single newest one is flagged once the
                    ' loop has seen all names.
                    drEjercicio.Last = False
                    dsMigration.FiscalYears.AddFiscalYearsRow(drEjercicio)
                End If
            Next
            ' Only this company's rows carry the new drEmpresa.ID, so the highest year among them
            ' is picked. Years 2019, 2021 and 2020 flag 2021, and a company with no years flags
            ' nothing.
            Dim lastYear = dsMigration.FiscalYears.Where(Function(x) x.CompanyID = drEmpresa.ID).OrderBy(Function(x) x.Year).LastOrDefault()
            If lastYear IsNot Nothing Then lastYear.Last = True
        Next

        ' Base de datos
        Dim drDatabase As IXRIREN.Common.MigrationDataSet.DatabasesCDARow = Nothing
        ' Keeps the names containing the code of at least one company in the set. Because an empty
        ' code is contained in every string, a company with Code "" lets every listed database
        ' through.
        For Each databaseName In databaseNames.Where(Function(x) dsMigration.Companies.Where(Function(y) x.Contains(y.Code)).Count() > 0)
            drDatabase = dsMigration.DatabasesCDA.NewDatabasesCDARow()
            drDatabase.ID = Guid.NewGuid
            drDatabase.MigrationID = drTraspaso.ID
            drDatabase.Name = databaseName
            drDatabase.State = IXRIREN.Common.DatabaseState.PendingBackup
            ' Upload order comes from Priority, ascending. The Empresas row gets 1, names without
            ' a year suffix are raised to 2 below, and then NOMINAS databases (3) come before the
            ' rest (4).
            If databaseName.ToUpper().Contains("NOMINAS") Then
                drDatabase.Priority = 3
            Else
                drDatabase.Priority = 4
            End If
            dsMigration.DatabasesCDA.AddDatabasesCDARow(drDatabase)
        Next

        ' Eliminar las copias que no pertenecen al ejercicio mínimo
        For Each drDatabase In dsMigration.DatabasesCDA.Select()
            Dim year As Integer = 0
            ' A name ending in a four-digit year below FiscalYearFrom is dropped. With
            ' FiscalYearFrom 2019, CLUB_00012_2018 goes and a name ending in letters stays.
            If Integer.TryParse(drDatabase.Name.Substring(drDatabase.Name.Length - 4, 4), year) Then
                If (year < drTraspaso.FiscalYearFrom) Then
                    drDatabase.Delete()
                End If
            End If
        Next
        For Each dbcda In dsMigration.DatabasesCDA
            Dim year As Integer = 0
            ' Any surviving name without a numeric suffix, NOMINAS or not, is moved to Priority 2,
            ' overriding the 3 or 4 set above.
            If Not Integer.TryParse(dbcda.Name.Substring(dbcda.Name.Length - 4, 4), year) Then
                dbcda.Priority = 2
            End If
        Next

        ' Fichero de empresas
        drDatabase = dsMigration.DatabasesCDA.NewDatabasesCDARow()
        drDatabase.ID = Guid.NewGuid
        drDatabase.MigrationID = drTraspaso.ID
        drDatabase.Name = "Empresas"
        drDatabase.State = IXRIREN.Common.DatabaseState.PendingBackup
        drDatabase.Priority = 1 ' Mas Alta Prioridad 
        dsMigration.DatabasesCDA.AddDatabasesCDARow(drDatabase)

        ' Imagenes
        For Each imageName In GetImagenes(dsMigration.Companies.Select())
            Dim drImage = dsMigration.Images.NewImagesRow()
            drImage.ID = Guid.NewGuid
            drImage.MigrationID = drTraspaso.ID
            drImage.Name = Path.GetFileName(imageName)
            ' Path keeps only the part below the executable's folder. With that folder at C:\APP
            ' and an image at C:\APP\IMAGENES\LOGO.000, Path becomes IMAGENES and Name becomes
            ' LOGO.000.
            drImage.Path = Path.GetDirectoryName(imageName).ToUpper.Replace(DirectorioInterweb.FullName.ToUpper() & "\", "")
            drImage.State = IXRIREN.Common.ImageState.Pending
            dsMigration.Images.AddImagesRow(drImage)
        Next
    End Sub

    ''' <summary>
    ''' Streams rutaOriginal through a GZipStream into rutaDestinoGz, creating or truncating that
    ''' file, then deletes the original. The output is a raw GZip stream, not a zip archive.
    ''' </summary>
    Public Sub ComprimirBackup(ByVal rutaOriginal As String, ByVal rutaDestinoGz As String)

        Using originalFile As FileStream = New FileStream(rutaOriginal, FileMode.Open, FileAccess.Read)

            Using compressedFile As FileStream = New FileStream(rutaDestinoGz, FileMode.Create, FileAccess.Write)

                Using gzipStream As GZipStream = New GZipStream(compressedFile, CompressionMode.Compress)

                    ' VB sizes arrays by their upper bound, so this buffer holds 4097 bytes. Read
                    ' fills up to buffer.Length each time.
                    Dim buffer(4096) As Byte
                    Dim bytesRead As Integer = originalFile.Read(buffer, 0, buffer.Length)

                    ' Read returns 0 only at end of file, so every byte is passed to the
                    ' compressor before the loop ends.
                    While bytesRead > 0
                        gzipStream.Write(buffer, 0, bytesRead)
                        bytesRead = originalFile.Read(buffer, 0, buffer.Length)
                    End While

                End Using
            End Using
        End Using

        ' The delete runs only after all three Using blocks have closed. Disposing gzipStream
        ' first writes the GZip footer, and the closed handles let the file be removed. If
        ' compression throws, this line is never reached and the original stays on disk.
        File.Delete(rutaOriginal)

    End Sub


    ''' <summary>
    ''' FormD splits each accented letter into its base letter plus a combining mark. The marks
    ''' (NonSpacingMark) are dropped and the rest is recomposed with FormC, so "Gestión" becomes
    ''' "Gestion" and "ñ" becomes "n". Null or empty input comes back unchanged.
    ''' </summary>
    Public Function RemoverTildes(texto As String) As String
        If String.IsNullOrEmpty(texto) Then Return texto
        Dim textoNormalizado As String = texto.Normalize(System.Text.NormalizationForm.FormD)
        Dim sb As StringBuilder = New StringBuilder()
        For Each c As Char In textoNormalizado
            Dim categoria = System.Globalization.CharUnicodeInfo.GetUnicodeCategory(c)
            If (categoria <> System.Globalization.UnicodeCategory.NonSpacingMark) Then
                sb.Append(c)
            End If
        Next
        Return sb.ToString.Normalize(System.Text.NormalizationForm.FormC)
    End Function

    ''' <summary>
    ''' Builds the blob name from the stored relative path, with backslashes turned into
    ''' underscores, then "_" and the file name. For example, DATOS\00012 and FACTURA.PDF give
    ''' DATOS_00012_FACTURA.PDF.
    ''' </summary>
    Private Function GetImageName(drImagen As IXRIREN.Common.MigrationDataSet.ImagesRow) As String
        Dim name As String = drImagen.Path.Replace("\", "_")
        name &= "_"
        name &= drImagen.Name

        ' Names over 60 characters lose characters from the end of the base name while keeping the
        ' extension. A 70-character name ending in .PDF loses 10 characters before the dot and
        ' ends up exactly 60 long.
        If (name.Length > 60) Then
            Dim extension = System.IO.Path.GetExtension(name)
            Dim newName = System.IO.Path.GetFileNameWithoutExtension(name)
            newName = newName.Substring(0, newName.Length - (name.Length - 60))
            name = newName & extension
        End If

        Return name

    End Function

#End Region

#Region "Propiedades"

    ''' <summary>
    ''' A new DirectoryInfo for the executable's folder is built on every access. Image paths are
    ''' stored relative to it and rebuilt from it at upload time.
    ''' </summary>
    Private ReadOnly Property DirectorioInterweb As DirectoryInfo
        Get
            Return New DirectoryInfo(Path.GetDirectoryName(Application.ExecutablePath))
        End Get
    End Property

    ''' <summary>
    ''' Returns the first subfolder named Imagenes, or Nothing when there is none. The folder is
    ''' looked up again on every access.
    ''' </summary>
    Private ReadOnly Property DirectorioImagenes As DirectoryInfo
        Get
            Return Me.DirectorioInterweb.GetDirectories("Imagenes").FirstOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Same lookup as above for the Datos subfolder, whose per-company subfolders GetImagenes
    ''' scans.
    ''' </summary>
    Private ReadOnly Property DirectorioDatos As DirectoryInfo
        Get
            Return Me.DirectorioInterweb.GetDirectories("Datos").FirstOrDefault()
        End Get
    End Property

#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' Raised by the queue receiver on a thread-pool thread when a Completed message for the
    ''' Migrations table arrives. Handlers that touch forms have to marshal to the UI thread
    ''' themselves.
    ''' </summary>
    Public Event TraspasoFinalizado As EventHandler
    ''' <summary>
    ''' Writes to the Trace listeners, prefixing the application version and local time. It is
    ''' Shared so the upload and receiver lambdas can call it.
    ''' </summary>
    Public Shared Sub WriteLine(message As String)
            Trace.WriteLine($"{My.Application.Info.Version} {DateTime.Now.ToString} {message}")
        End Sub
        ''' <summary>
        ''' Raised by ContinuarProceso with the migration row as sender and GetStatus's counts in
        ''' Progreso.
        ''' </summary>
        Public Event IniciandoTraspaso As EventHandler(Of IniciandoTraspasoEventArgs)
        ''' <summary>
        ''' Sets a stopped or paused migration back to Uploading, raises IniciandoTraspaso with the
        ''' current progress. With backgroundProcess it also cancels and replaces _cts and starts the
        ''' database, image and queue loops without awaiting them. Without it, only the event is raised.
        ''' Exceptions are swallowed.
        ''' </summary>
        Public Sub ContinuarProceso(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, backgroundProcess As Boolean)
            Try

                Dim client As New ClienteServicioWeb()

                ' Reactivamos los envíos de bases de datos
                If drTraspaso.State = IXRIREN.Common.MigrationState.Stopped Or drTraspaso.State = IXRIREN.Common.MigrationState.Paused Then
                    ' The state change is started with Task.Run and not awaited. The event and the
                    ' loops below therefore go ahead without knowing whether the server accepted
                    ' it.
                    Task.Run(Async Function()
                                 ' Sin Proteccion Reactivarlo
                                 Return Await client.PUT_Traspasos_Async(drTraspaso.ID, IXRIREN.Common.MigrationState.Uploading)
                             End Function)
                End If


                Dim args As New IniciandoTraspasoEventArgs
                ' Progress comes only from the local data set's rows, not from the server.
                args.Progreso = GetStatus(drTraspaso)
                RaiseEvent IniciandoTraspaso(drTraspaso, args)

                If backgroundProcess Then
                    ' The source of the loops started by an earlier call is cancelled, so its queue
                    ' receiver stops and only one polls the queue.
                    _cts?.Cancel()
                    _cts = New CancellationTokenSource()
                    ' The three methods are Async Sub. Each Task.Run finishes as soon as its
                    ' method reaches its first Await, so nothing here observes when the loops end
                    ' or fail. Each loop catches its own exceptions.
                    Task.Run(Sub() SubirBasesDatosAsync(drTraspaso, _cts))
                    Task.Run(Sub() SubirImagenesAsync(drTraspaso, _cts))
                    Task.Run(Sub() RecibirMensajesAsync(drTraspaso, _cts))
                End If
            Catch ex As Exception
            End Try

        End Sub


        ''' <summary>
        ''' Metodo que crea un objeto "Status" que contiene los valores minimos y maximos de las copias, procesado e importados de las empresas, ejercicios y los registros de copias (imagenes)
        ''' </summary>
        ''' <param name="drTraspaso"></param>
        ''' <returns></returns>
        Public Function GetStatus(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow) As Status
            ' Builds four per-company dictionaries keyed by company Code and one migration-wide
            ' image item. Each StatusItem pairs a Total with Actual, a count per enum member.
            Dim status As New Status()
            Dim companies() As IXRIREN.Common.MigrationDataSet.CompaniesRow = drTraspaso.GetCompaniesRows


            For Each drEmpresa In companies

                ' BBDD
                Dim statusDatabase As New StatusItem()
                ' A database is attributed to every company whose code appears in its name. A
                ' company with an empty code therefore counts every database of the migration.
                statusDatabase.Total = drTraspaso.GetDatabasesCDARows().Where(Function(x) x.Name.Contains(drEmpresa.Code)).Count
                ' GetValues yields every member of the enum, so Actual gets an entry for each
                ' state, with a count of 0 where no row has that state. Rows are matched by
                ' comparing their State with the member's integer value.
                For Each state In [Enum].GetValues(GetType(IXRIREN.Common.DatabaseState))
                    Dim total = drTraspaso.GetDatabasesCDARows().Where(Function(x) x.Name.Contains(drEmpresa.Code)).Where(Function(x) x.State.Equals(Convert.ToInt32(state))).Count()
                    statusDatabase.Actual.Add(state, total)
                Next
                ' Keyed by company Code, like the three dictionaries that follow.
                status.StatusBaseDatos.Add(drEmpresa.Code, statusDatabase)

                ' Ejercicios
                Dim statusFiscalYear As New StatusItem()
                statusFiscalYear.Total = drEmpresa.GetFiscalYearsRows().Count
                For Each state In [Enum].GetValues(GetType(IXRIREN.Common.FiscalYearState))
                    Dim total = drEmpresa.GetFiscalYearsRows.Where(Function(x) x.State.Equals(Convert.ToInt32(state))).Count()
                    statusFiscalYear.Actual.Add(state, total)
                Next
                status.StatusEjercicios.Add(drEmpresa.Code, statusFiscalYear)

                ' Nominas
                Dim statusPayroll As New StatusItem()
                statusPayroll.Total = drEmpresa.GetPayrollsRows().Count
                For Each state In [Enum].GetValues(GetType(IXRIREN.Common.PayrollState))
                    Dim total = drEmpresa.GetPayrollsRows.Where(Function(x) x.State.Equals(Convert.ToInt32(state))).Count()
                    statusPayroll.Actual.Add(state, total)
                Next
                status.StatusNominas.Add(drEmpresa.Code, statusPayroll)

                ' Empresas
                Dim statusEmpresa As New StatusItem()
                ' A company counts as one item: Actual holds 1 for its current state and 0 for
                ' every other state. Company progress thus reads the same way as the other items.
                statusEmpresa.Total = 1
                For Each state In [Enum].GetValues(GetType(IXRIREN.Common.CompanyState))
                    If (drEmpresa.State = state) Then
                        statusEmpresa.Actual.Add(state, 1)
                    Else
                        statusEmpresa.Actual.Add(state, 0)
                    End If
                Next
                status.StatusEmpresa.Add(drEmpresa.Code, statusEmpresa)

            Next

            ' Imagens
            status.StatusImagenes = New StatusItem()
            ' Images are counted for the whole migration, not per company, because image rows hang
            ' off the migration row.
            status.StatusImagenes.Total = drTraspaso.GetImagesRows.Count
            For Each state In [Enum].GetValues(GetType(IXRIREN.Common.ImageState))
                Dim total = drTraspaso.GetImagesRows.Where(Function(x) x.State.Equals(Convert.ToInt32(state))).Count()
                status.StatusImagenes.Actual.Add(state, total)
            Next
            Return status
        End Function

#End Region

#Region "Metodos Compartidos"

#Region "Metodos Private"

    ''' <summary>
    ''' Up to ten passes over the PendingBackup database rows, in Priority order. Each row is backed
    ''' up, compressed, uploaded to the blob container and tagged. Only when the service accepts the
    ''' Uploading state is the local row set to Uploading, so it drops out of the next pass. IDs
    ''' that still failed after the last pass are posted as Blocked logs.
    ''' </summary>
    Private Async Sub SubirBasesDatosAsync(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, cts As CancellationTokenSource)
        Try

            Dim Client As New ClienteServicioWeb()
            ' Backup\tmp under the executable's folder holds the .bak and .bak.gz files while they
            ' are processed. It is created when missing.
            Dim tempDirectory As New DirectoryInfo(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Backup", "tmp"))
            Dim dsMigration As IXRIREN.Common.MigrationDataSet = drTraspaso.Table.DataSet
            If Not tempDirectory.Exists() Then tempDirectory.Create()


            ' Iniciamos el semáforo para controlar la concurrencia
            Dim semaphore = New SemaphoreSlim(My.Settings.MaxUploadBBDD)

            Dim totalDatabases = dsMigration.DatabasesCDA.Select().Where(Function(x As IXRIREN.Common.MigrationDataSet.DatabasesCDARow) x.State = IXRIREN.Common.DatabaseState.PendingBackup).Count()

            ' Obtener la información del contenedor
            Dim strInfo As String = Await Client.GET_TransferManagement_Write_Async(drTraspaso.ID)
            ' Untyped deserialization gives a JObject, and jsoninfo("destinationUrl") is resolved
            ' at run time.
            Dim jsoninfo = JsonConvert.DeserializeObject(strInfo)
            Dim blobServiceUrl = Convert.ToString(jsoninfo("destinationUrl"))
            Dim _containerClient = New BlobContainerClient(New Uri(blobServiceUrl))
            ' Maps each database row ID to its latest error text. All tasks write to it under its
            ' own lock, and only the IDs still present after the ten passes are reported.
            Dim _MsgError As New Dictionary(Of Guid, String)

            ' Iniciar el proceso de recuperación
            For retry As Integer = 0 To 9
                Try
                    Dim tasks As New List(Of Task)
                    ' The filter runs again on every pass, so rows moved to Uploading in an
                    ' earlier pass are skipped. If an upload answers with a status other than
                    ' Created, nothing is thrown: the row stays PendingBackup and is tried again
                    ' on the next pass without being recorded in _MsgError.
                    For Each drDatabase In drTraspaso.GetDatabasesCDARows().Where(Function(x) x.State = IXRIREN.Common.DatabaseState.PendingBackup).OrderBy(Function(x) x.Priority)

                        ' The permit is taken before Task.Run, which throttles how fast new tasks
                        ' are created, not just how many of them run.
                        Await semaphore.WaitAsync()

                        Dim t = Task.Run(Async Function()
                                             Try
                                                 Dim backupFile As New FileInfo(Path.Combine(tempDirectory.FullName, String.Concat(drDatabase.Name, ".bak")))

                                                 ' When RutaBackupServidor is set, the backup target
                                                 ' uses that folder instead of the local temporary
                                                 ' folder.
                                                 If (Not String.IsNullOrEmpty(My.Settings.RutaBackupServidor)) Then
                                                     backupFile = New FileInfo(Path.Combine(My.Settings.RutaBackupServidor, String.Concat(drDatabase.Name, ".bak")))
                                                 End If


                                                 ' Backup
                                                 Using backupDB As New Intersoft.Biblioteca.AccesoDatos.AccesoSQL(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre,
                                                                                                                  Club.RecursosComunes.Configuracion.ServidorSQL.BaseDatosEmpresas,
                                                                                                                  Club.RecursosComunes.Configuracion.ServidorSQL.Usuario,
                                                                                                                  Club.RecursosComunes.Configuracion.ServidorSQL.Password)

                                                     backupDB.HacerCopia(drDatabase.Name, backupFile.FullName)
                                                 End Using


                                                 backupFile = New FileInfo(Path.Combine(tempDirectory.FullName, String.Concat(drDatabase.Name, ".bak")))


                                                 ' Zip
                                                 Dim zipFileName = System.IO.Path.ChangeExtension(backupFile.FullName, ".bak.gz")

                                                 ' ZipFile.Open in Create mode fails if the file
                                                 ' already exists, so a file left by an earlier
                                                 ' attempt is removed first.
                                                 If (System.IO.File.Exists(zipFileName)) Then System.IO.File.Delete(zipFileName)

                                                 Using zip = System.IO.Compression.ZipFile.Open(zipFileName, ZipArchiveMode.Create)
                                                     zip.CreateEntryFromFile(backupFile.FullName, backupFile.Name, CompressionLevel.Optimal)
                                                 End Using

                                                 Dim zipFile As New FileInfo(zipFileName)

                                                 ' ComprimirBackup opens the same path with
                                                 ' FileMode.Create. The archive written above is
                                                 ' truncated and replaced by a GZip stream of the
                                                 ' .bak, and the .bak is deleted. This GZip file is
                                                 ' what gets uploaded.
                                                 ComprimirBackup(backupFile.FullName, zipFile.FullName)


                                                 ' Get a reference to a blob
                                                 Dim blobClient As BlobClient = _containerClient.GetBlobClient(zipFile.Name)

                                                 Dim tagsDict As New System.Collections.Generic.Dictionary(Of String, String) From {
                                                             {"type", "database"}
                                                     }

                                                 Using uploadFileStream As FileStream = System.IO.File.OpenRead(zipFile.FullName)

                                                     Dim response = Await blobClient.UploadAsync(uploadFileStream, overwrite:=True)
                                                     ' A successful new upload answers 201 Created. Only
                                                     ' then are the tags set and the state reported.
                                                     If response.GetRawResponse().Status = Net.HttpStatusCode.Created Then
                                                         Await blobClient.SetTagsAsync(tagsDict)


                                                         ' Actualizamos el estado del registro
                                                         Dim state As Boolean = Await Client.PUT_Database_Async(drDatabase.ID, IXRIREN.Common.DatabaseState.Uploading)
                                                         If (state) Then
                                                             ' The DataSet is shared with the other
                                                             ' upload tasks and the queue receiver,
                                                             ' so writes to it take its lock.
                                                             SyncLock dsMigration
                                                                 drDatabase.State = IXRIREN.Common.DatabaseState.Uploading
                                                             End SyncLock
                                                         Else
                                                             Throw New System.Exception($"Error uploading database {drDatabase.ID}")
                                                         End If
                                                     End If

                                                 End Using

                                                 ' Eliminar los archivos temporales
                                                 If (backupFile.Exists) Then backupFile.Delete()
                                                 If (zipFile.Exists) Then zipFile.Delete()

                                                 WriteLine($"Subir base datos {drDatabase.ID.ToString()}")


                                                 ' A success removes any error left by an earlier
                                                 ' pass, so a database that fails twice and then
                                                 ' succeeds is never reported as Blocked.
                                                 SyncLock _MsgError
                                                     If _MsgError.ContainsKey(drDatabase.ID) Then _MsgError.Remove(drDatabase.ID)
                                                 End SyncLock
                                             Catch ex As Exception
                                                 WriteLine($" Subir base datos {drDatabase.ID.ToString()} Error {ex.Message}")

                                                 ' Only the latest error text per database is kept.
                                                 ' Add is used for a new ID and replacement for an
                                                 ' existing one.
                                                 Dim msgError = $"Error al subir la base de datos: {ex.Message}"
                                                 SyncLock _MsgError
                                                     If Not _MsgError.ContainsKey(drDatabase.ID) Then _MsgError.Add(drDatabase.ID, msgError) Else _MsgError(drDatabase.ID) = msgError
                                                 End SyncLock
                                             Finally
                                                 ' The permit is released whether the task succeeds
                                                 ' or fails. Without this, the For Each would
                                                 ' eventually wait forever in WaitAsync.
                                                 semaphore.Release()
                                             End Try
                                         End Function)

                        tasks.Add(t)

                    Next

                    ' Each task catches its own exceptions, so this waits for the whole pass to
                    ' finish before _MsgError is checked.
                    Await Task.WhenAll(tasks)
                Catch ex As Exception
                End Try

                ' Thread.Sleep blocks the current thread-pool thread for 5 seconds before the next
                ' pass.
                If _MsgError.Count > 0 Then Threading.Thread.Sleep(5000)
            Next

            ' Bloquear las copias Fallidas
            For Each item In _MsgError
                ' Each database that still failed on the last pass is logged against the migration
                ' with its last error text and the Blocked message state.
                Await Client.POST_Log_Async(drTraspaso.ID, item.Key, MessageState.Blocked, item.Value)
            Next

        Catch ex As Exception
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Uploads every image row in the Pending state to the blob container, with tags. Once the
    ''' service accepts Uploading, the local row is updated. Unlike the database loop, there is no
    ''' pass limit: it repeats after 5 seconds while a pass had failures and Pending rows remain,
    ''' and it stops after the first pass without failures.
    ''' </summary>
    Private Async Sub SubirImagenesAsync(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, cts As CancellationTokenSource)
        Try


            Dim client As New ClienteServicioWeb
            Dim dsMigration As IXRIREN.Common.MigrationDataSet = drTraspaso.Table.DataSet
            Dim totalImages As Integer = 0

            ' Counted once up front. With no Pending images, the While loop never runs.
            totalImages = dsMigration.Images.Select().Where(Function(x As IXRIREN.Common.MigrationDataSet.ImagesRow) x.State = IXRIREN.Common.ImageState.Pending).Count()

            ' Iniciamos el semáforo para controlar la concurrencia
            Dim semaphore = New SemaphoreSlim(My.Settings.MaxUploadImages)

            ' Obtener la información del contenedor
            Dim strInfo As String = Await client.GET_TransferManagement_Write_Async(drTraspaso.ID)
            Dim jsoninfo = JsonConvert.DeserializeObject(strInfo)
            Dim _containerClient = New BlobContainerClient(New Uri(Convert.ToString(jsoninfo("destinationUrl"))))

            ' Iniciar el proceso de recuperación
            While totalImages > 0
                ' Reset on every pass. The lambdas share this local through the closure, and
                ' Interlocked keeps their concurrent increments from being lost.
                Dim failedImages As Integer = 0

                Try
                    Dim tasks As New List(Of Task)

                    For Each drImage In drTraspaso.GetImagesRows().Where(Function(x) x.State = IXRIREN.Common.ImageState.Pending)

                        Await semaphore.WaitAsync()

                        Dim t = Task.Run(Async Function()
                                             Try

                                                 ' The same name GetImageName builds, so a repeated
                                                 ' upload of the same row replaces the same blob.
                                                 Dim blobFileName = Me.GetImageName(drImage)
                                                 ' The path is rebuilt from the executable's folder
                                                 ' plus the stored relative Path and Name. IMAGENES
                                                 ' and LOGO.000 give <exe folder>\IMAGENES\LOGO.000.
                                                 Dim filePath As String = System.IO.Path.Combine(DirectorioInterweb.FullName, drImage.Path, drImage.Name)
                                                 Dim blobClient As BlobClient = _containerClient.GetBlobClient(blobFileName)

                                                 ' The path tag is upper case, with backslashes
                                                 ' turned into underscores and accents removed by
                                                 ' RemoverTildes. For example, DATOS\00012\FACTURAS
                                                 ' becomes DATOS_00012_FACTURAS.
                                                 Dim tagsDict As New System.Collections.Generic.Dictionary(Of String, String) From {
                                                     {"path", Me.RemoverTildes(drImage.Path.ToUpper.Replace("\", "_"))},
                                                    {"type", "image"}
                                                    }

                                                 ' A file that can't be opened throws here and counts
                                                 ' as a failure of this pass.
                                                 Using uploadFileStream As FileStream = System.IO.File.OpenRead(filePath)
                                                     Dim response = Await blobClient.UploadAsync(uploadFileStream, overwrite:=True)
                                                     If response.GetRawResponse().Status = Net.HttpStatusCode.Created Then
                                                         Await blobClient.SetTagsAsync(tagsDict)


                                                         ' Actualizamos el estado si todo ha ido bien
                                                         Dim state As Boolean = Await client.PUT_Image_Async(drImage.ID, IXRIREN.Common.ImageState.Uploading)
                                                         If (state) Then
                                                             SyncLock dsMigration
                                                                 drImage.State = IXRIREN.Common.ImageState.Uploading
                                                             End SyncLock
                                                         Else
                                                             Throw New System.Exception($"Error uploading image {drImage.ID}")
                                                         End If
                                                     End If

                                                 End Using

                                                 WriteLine($"Subir imagen {drImage.ID.ToString()}")

                                             Catch ex As Exception
                                                 WriteLine($" Subir imagen {drImage.ID.ToString()} Error {ex.Message}")
                                                 ' Any failure in a pass triggers the pause and a new
                                                 ' count of the Pending rows.
                                                 Interlocked.Increment(failedImages)
                                             Finally
                                                 semaphore.Release()
                                             End Try
                                         End Function)
                        tasks.Add(t)
                    Next

                    Await Task.WhenAll(tasks)
                Catch ex As Exception
                End Try

                ' With failures, the next pass covers only rows still Pending: a row that failed
                ' before its state update is retried, and rows already moved to Uploading are not.
                If failedImages > 0 Then
                    Threading.Thread.Sleep(5000)
                    totalImages = dsMigration.Images.Select().Where(Function(x As IXRIREN.Common.MigrationDataSet.ImagesRow) x.State = IXRIREN.Common.ImageState.Pending).Count()
                Else
                    Exit While
                End If

            End While
        Catch ex As Exception
        Finally
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Asks the service for migrations matching the user's code and SQL server. Returns the id of
    ''' the first entry of the returned array, or Nothing when the array is empty.
    ''' </summary>
    Async Function ExisteTraspasoActivoAsync() As Task(Of Guid?)

        Dim usuario As New Usuario()
        Dim Client As New ClienteServicioWeb()

        Dim jsonString As String = Await Client.GET_Traspasos_PorCodigoAsesoria_ServidorSQL_Async(usuario.Code, usuario.SqlServer)
        Dim jsonArray As JArray = JsonConvert.DeserializeObject(jsonString)
        If (jsonArray.Count = 0) Then Return Nothing
        Return New Guid(jsonArray.First.Item("id").ToString())

    End Function

    ''' <summary>
    ''' Returns the service's own Boolean answer for the same user code and SQL server.
    ''' </summary>
    Public Async Function ExisteTraspasoActivo() As Task(Of Boolean)

        Dim Client As New ClienteServicioWeb()
        Dim usuario As New Usuario()
        Dim existeTraspaso = Await Client.GET_Traspasos_Exists_Async(usuario.Code, usuario.SqlServer)
        Return existeTraspaso

    End Function



    ''' <summary>
    ''' Builds a new data set holding a single Pending migration row for the current user, with
    ''' price and contact details. Nothing is sent to the service here.
    ''' </summary>
    Public Async Function NuevoTraspasoAsync() As Task(Of IXRIREN.Common.MigrationDataSet.MigrationsRow)

        Dim dsMigration As New IXRIREN.Common.MigrationDataSet()


        Dim usuario As New Usuario()

        ' When the server's ProductVersion text compares greater than the setting, a modal dialog
        ' is shown. The migration row is built afterwards either way.
        If GetVersion() > My.Settings.SQLServerProductVersion Then
            Using errorEnviar As New frmErrorEnviar(frmErrorEnviar.Tipo.SqlServer, usuario.Code)
                errorEnviar.ShowDialog()
            End Using
        End If

        Dim drMigration As IXRIREN.Common.MigrationDataSet.MigrationsRow = dsMigration.Migrations.NewMigrationsRow
        drMigration.ID = Guid.NewGuid
        drMigration.CDAUser = usuario.Code
        drMigration.SQLServer = usuario.SqlServer
        ' The lowest fiscal year found on the server, from GetMinimoEjercicio. SetDataSetIniciar
        ' and the database filter read it.
        drMigration.FiscalYearFrom = GetMinimoEjercicio()
        drMigration.State = IXRIREN.Common.MigrationState.Pending

        ' Price
        Dim client As New ClienteServicioWeb()
        ' The dialog above installs the Windows Forms context on the thread that Main blocks on, so
        ' the price is fetched off that thread.
        drMigration.Price = Await Task.Run(Function() client.GET_Traspasos_Price_Async(usuario.Code)).ConfigureAwait(False)

        drMigration.Name = usuario.Name
        drMigration.Email = usuario.Email
        drMigration.Phone = usuario.Phone

        ' Later steps reach this data set through drTraspaso.Table.DataSet.
        ' PrediccionDeTiempoAsync copies it and takes Migrations(0), which needs the row to be in
        ' the table.
        dsMigration.Migrations.AddMigrationsRow(drMigration)

        Return drMigration

    End Function

    ''' <summary>
    ''' Converts the service's JSON array into rows of a fresh data set and returns the first
    ''' migration, or Nothing when the array is empty. The result is not linked to any data set the
    ''' caller already holds.
    ''' </summary>
    Public Async Function GetTraspasoAsync(IdTraspaso As System.Guid) As Task(Of IXRIREN.Common.MigrationDataSet.MigrationsRow)

        Dim dsMigration As New IXRIREN.Common.MigrationDataSet()
        Dim Client As New ClienteServicioWeb()
        Dim jsonString As String = Await Client.GET_Traspasos_PorID_Async(IdTraspaso)
        Dim json As JArray = JsonConvert.DeserializeObject(jsonString)
        Return dsMigration.ConvertToMigration(json).FirstOrDefault

    End Function

    ''' <summary>
    ''' Fills the caller's data set, sets the migration to Uploading and posts the whole data set as
    ''' gzip-compressed XML. On 200 OK, it reloads the migration from the service and starts the
    ''' background loops on that reloaded row. Other statuses end in exceptions.
    ''' </summary>
    Public Async Function Iniciar(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, empresas() As System.Data.DataRow, codigoEmpresaAsesor As String) As Task(Of IXRIREN.Common.MigrationDataSet.MigrationsRow)

        ' Cargamos los datos al dataSet
        SetDataSetIniciar(drTraspaso, empresas, codigoEmpresaAsesor)

        ' Enviar el traspaso al sevicio web
        Dim dsMigration As IXRIREN.Common.MigrationDataSet = drTraspaso.Table.DataSet

        ' Actualizamos el estado del traspaso
        drTraspaso.State = IXRIREN.Common.MigrationState.Uploading
        drTraspaso.SQLServer = ClienteServicioWeb.Sanitize(drTraspaso.SQLServer)


        ' Serialize the DataSet to a MemoryStream
        Dim xmlStream As New MemoryStream()
        ' WriteSchema puts the table schema in front of the data, so the XML describes itself to
        ' whoever reads it. It already carries the Uploading state and the sanitized server name
        ' set above.
        dsMigration.WriteXml(xmlStream, XmlWriteMode.WriteSchema)
        xmlStream.Position = 0 ' Reset the stream position to the beginning

        ' Compress the XML stream using GZip
        Dim compressedStream As New MemoryStream()
        ' The third argument, leaveOpen True, keeps compressedStream usable after the GZipStream
        ' is disposed. The dispose itself must come first, because it writes the final compressed
        ' block and footer.
        Using compressionStream As New GZipStream(compressedStream, CompressionLevel.Optimal, True)
            xmlStream.CopyTo(compressionStream)
        End Using
        ' Both streams are rewound after writing. Without that, the copy and the upload would
        ' start at the end and send nothing.
        compressedStream.Position = 0


        ' Enviar Dataset con los datos generales
        Dim client As New ClienteServicioWeb()
        Dim response = Await client.POST_Traspasos_Async(compressedStream)

        If response.StatusCode = Net.HttpStatusCode.OK Then
            Dim strListaTraspasoID = Await response.Content.ReadAsStringAsync()
            Dim jsonListaTraspasoID = JsonConvert.DeserializeObject(strListaTraspasoID)
            Dim IdTraspaso As System.Guid = New System.Guid(jsonListaTraspasoID("id").ToString)
            drTraspaso.ID = IdTraspaso
            ' The returned row comes from the new data set built by GetTraspasoAsync. The locally
            ' filled rows are left behind, and the background work runs on the service's view of
            ' the migration.
            drTraspaso = Await GetTraspasoAsync(drTraspaso.ID)


            ContinuarProceso(drTraspaso, True)


        ElseIf response.StatusCode = Net.HttpStatusCode.Conflict Then
            Throw New DuplicateNameException("Migración duplicada.")
        ElseIf (response.StatusCode = Net.HttpStatusCode.NotAcceptable) Then
            Dim jsonListaTraspasoID = JsonConvert.DeserializeObject(Await response.Content.ReadAsStringAsync())
            Throw New OperationCanceledException(jsonListaTraspasoID("detail").ToString)
        Else
            Throw New OperationCanceledException($"Ha ocurrido una incidencia al enviar la información.")
        End If


        Return drTraspaso

    End Function

    ''' <summary>
    ''' Returns the price the service quotes for the given user code, without changing any row.
    ''' </summary>
    Public Async Function PrecioAsync(CDAUser As String) As Task(Of Double)

        Dim client As New ClienteServicioWeb()
        Dim price As Double = Await client.GET_Traspasos_Price_Async(CDAUser)
        Return price

    End Function

    ''' <summary>
    ''' Data set Copy duplicates schema and rows, so SetDataSetIniciar fills a separate copy and
    ''' leaves the real migration untouched. The row counts of that copy go to the service, and its
    ''' answer is read as minutes: a reply of 90 becomes 1:30:00.
    ''' </summary>
    Public Async Function PrediccionDeTiempoAsync(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, empresas() As System.Data.DataRow, codigoEmpresaAsesor As String) As Task(Of TimeSpan)

        ' Necesitamos crear una copia del traspaso, que no esté ligada a la real
        Dim ds As IXRIREN.Common.MigrationDataSet = drTraspaso.Table.DataSet.Copy

        ' Cargar información para evaluar el resultado
        SetDataSetIniciar(ds.Migrations(0), empresas, codigoEmpresaAsesor)

        Dim client As New ClienteServicioWeb()
        Dim prediction As Integer = Await client.GET_Traspasos_Prediction_Async(ds.DatabasesCDA.Count, ds.FiscalYears.Count, ds.Payrolls.Count, ds.Images.Count, ds.Companies.Count)
        Return TimeSpan.FromMinutes(prediction)

    End Function

    ''' <summary>
    ''' Polls the queue, up to 32 messages per receive, and sleeps 2 s when the queue is empty or a
    ''' receive fails, until cts is cancelled: by a later ContinuarProceso or once the migration
    ''' completes. Messages are handled one at a time because each Task.Run is awaited before the
    ''' next; one that fails is logged and the next ones are still handled.
    ''' </summary>
    Public Async Sub RecibirMensajesAsync(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow, cts As CancellationTokenSource)

        ' The receiver first resolves its queue address from the service, then loops until cts is
        ' cancelled.
        WriteLine($"Receptor listo. Esperando mensajes...")

        ' Obtenemos los datos del servicio
        Dim delay As Integer = 2000

        Dim Client As New ClienteServicioWeb()

        ' Obtenemos el servicio de cola de mensajes
        Dim str = Await Client.GET_QueueMessage_PorIDTraspaso_Async(drTraspaso.ID)
        Dim json = JsonConvert.DeserializeObject(str)
        ' As with the blob container, destinationUrl is the whole queue address, and QueueClient
        ' gets no other credential.
        Dim _Queue = New QueueClient(New Uri(Convert.ToString(json("destinationUrl"))))

        ' Inicio del lector de mensajes.
        Do

            ' Recibir hasta 32 mensajes a la vez
            Dim response As Response(Of QueueMessage())
            Try
                ' Received messages stay hidden for the queue's visibility timeout and come back
                ' if they are not deleted. A message whose handling throws before
                ' DeleteMessageAsync is therefore received again later.
                response = Await _Queue.ReceiveMessagesAsync(maxMessages:=32)
            Catch ex As Exception
                WriteLine($" Receptor Error {ex.Message}")
                Threading.Thread.Sleep(delay)
                ' In a Do … Loop Until, Continue Do jumps to the Until test, so cancellation is
                ' also noticed after these pauses.
                Continue Do
            End Try

            ' Si no hay mensajes, espera antes de intentar obtenerlos nuevamente
            If response.Value.Count() = 0 Then
                Threading.Thread.Sleep(delay)
                Continue Do
            End If

            ' Procesar cada mensaje
            For Each msg As QueueMessage In response.Value
                Try
                    Await Task.Run(Async Function()
                                       System.Console.WriteLine(msg.Body.ToString)

                                       Dim ms As String = msg.Body.ToString()
                                       ' The body text is Base64. Its bytes are read as UTF-8 JSON
                                       ' and deserialized into a MessageState.
                                       Dim mensaje As IXRIREN.Common.MessageState = Newtonsoft.Json.JsonConvert.DeserializeObject(Of IXRIREN.Common.MessageState)(System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(ms)))


                                       ' Actualizar el estado de base de datos
                                       SyncLock drTraspaso.Table.DataSet
                                           CType(drTraspaso.Table.DataSet, IXRIREN.Common.MigrationDataSet).UpdateState(mensaje)
                                       End SyncLock

                                       ' Mapeamos el estado del traspaso si ha sido completado
                                       If (mensaje.TableName = New IXRIREN.Common.MigrationDataSet.MigrationsDataTable().TableName) AndAlso mensaje.State = IXRIREN.Common.MigrationState.Completed Then
                                           RaiseEvent TraspasoFinalizado(Me, EventArgs.Empty)
                                           ' Cancelling does not stop the current batch: the
                                           ' remaining messages are still handled, and the loop
                                           ' ends at its next Until test.
                                           cts.Cancel()
                                       End If


                                       ' Una vez procesado, eliminamos el mensaje                            
                                       Await _Queue.DeleteMessageAsync(msg.MessageId, msg.PopReceipt)


                                   End Function)
                Catch ex As Exception
                    WriteLine($" Mensaje {msg.MessageId} Error {ex.Message}")
                End Try
            Next

        Loop Until cts.IsCancellationRequested
    End Sub

    ''' <summary>
    ''' Runs a fixed series of SQL repairs and checks on the server. It fills empty tax IDs, creates
    ''' missing general, common and yearly company databases, records per-database accounting and
    ''' self-employed activity, corrects company flags, and appends a health snapshot of every user
    ''' database. Each step catches its own errors, logs the user code with the SQL text as Failed
    ''' and moves on. Errors outside the steps end the method silently.
    ''' </summary>
    Public Async Function RepairData(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow) As Task

        Dim Client As New ClienteServicioWeb()

        Try

            ' This connection names no database, so every statement below names its database or
            ' uses three-part names.
            Using gsql As New Intersoft.Biblioteca.AccesoDatos.AccesoSQL(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre,
                                                                         Club.RecursosComunes.Configuracion.ServidorSQL.Usuario,
                                                                         Club.RecursosComunes.Configuracion.ServidorSQL.Password)



                ' Allows at most 30 parallel probes of yearly databases in the control-table step.
                Dim semaphore = New SemaphoreSlim(30)

                Dim arInfo() As System.Data.DataRow

                ' Iniciar el proceso de recuperación
                Dim tasks As New List(Of Task)

                Dim sql As New System.Text.StringBuilder()


                ' Establecer el numero de documento
                sql.AppendLine($"Select e.codigo from Empresas.dbo.EmpresasGeneral e where e.IdentificadorFiscal = '' ")
                Try
                    arInfo = gsql.SeleccionarSQL(sql.ToString()).Select()
                    For Each dr In arInfo
                        ' Setting Length to 0 empties the builder, so each company's UPDATE is
                        ' built on its own.
                        sql.Length = 0
                        sql.AppendLine($"UPDATE Empresas.dbo.EmpresasGeneral SET ")
                        ' The code is placed inside a bracketed database name, with any "]"
                        ' doubled so it can't close the brackets early. Code 00012 reads from
                        ' [Empresa_00012_Comun].dbo.Empresa. MAX returns one value, or NULL when
                        ' that table has no non-null ID.
                        sql.AppendLine($"   IdentificadorFiscal = (SELECT MAX(IdentificadorFiscal) FROM [Empresa_{dr.Item("Codigo").ToString().Replace("]", "]]")}_Comun].dbo.Empresa) ")
                        ' Single quotes in the code are doubled so the literal stays intact.
                        sql.AppendLine($"WHERE Codigo = '{dr.Item("Codigo").ToString().Replace("'", "''")}' ")
                        Try
                            gsql.EjecutarSQL(sql.ToString())
                        Catch ex As Exception
                            ' ConfigureAwait(False) means the log call's continuation doesn't need
                            ' the caller's context, and GetResult blocks until the post completes.
                            ' The log is not tied to any migration or row ID.
                            Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                            task.GetAwaiter().GetResult()
                        End Try
                    Next
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try

                ' Crear todas las bases de datos maestras
                sql.Length = 0
                sql.AppendLine($" SELECT ")
                sql.AppendLine($" 	     CODIGO ")
                sql.AppendLine($" 	   , NOMBREFISCAL AS NOMBRE ")
                sql.AppendLine($" FROM EMPRESAS.DBO.EMPRESASGENERAL E ")
                ' A company is chosen when no database name contains its code followed, anywhere
                ' later, by GENERAL. The collation makes both sides case- and accent-insensitive.
                sql.AppendLine($" where (SELECT COUNT(*) from SYS.DATABASES DB WHERE DB.NAME collate Modern_Spanish_CI_AI LIKE '%'+E.CODIGO+'%GENERAL%' collate Modern_Spanish_CI_AI ) = 0")
                Try
                    arInfo = gsql.SeleccionarSQL(sql.ToString()).Select()
                    For Each dr In arInfo
                        Try
                            '' Crear las bases de datos de empresas
                            Club.RecursosComunes.BaseDatos.CrearBaseDatosEmpresaGeneral(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre, Club.RecursosComunes.Configuracion.ServidorSQL.GetNombreBaseDatosEmpresaGeneral(dr.Item("Codigo").ToString()), Club.RecursosComunes.Configuracion.ServidorSQL.Usuario, Club.RecursosComunes.Configuracion.ServidorSQL.Password)
                            GesClub.Clases.BaseDatos.CrearBaseDatosEmpresaGeneral(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre, Club.RecursosComunes.Configuracion.ServidorSQL.GetNombreBaseDatosEmpresaGeneral(dr.Item("Codigo").ToString()), Club.RecursosComunes.Configuracion.ServidorSQL.Usuario, Club.RecursosComunes.Configuracion.ServidorSQL.Password)
                        Catch ex As Exception
                            Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                            task.GetAwaiter().GetResult()
                        End Try
                    Next
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try


                ' Crear todas las bases de datos comunes
                sql.Length = 0
                sql.AppendLine($" SELECT ")
                sql.AppendLine($" 	     CODIGO ")
                sql.AppendLine($" 	   , NOMBREFISCAL AS NOMBRE ")
                sql.AppendLine($" FROM EMPRESAS.DBO.EMPRESASGENERAL E ")
                ' In LIKE, "_" alone matches any single character, so [_] is needed to match a
                ' literal underscore after EMPRESA.
                sql.AppendLine($" where  (SELECT COUNT(*) from SYS.DATABASES DB WHERE DB.NAME collate Modern_Spanish_CI_AI LIKE 'EMPRESA[_]'+E.CODIGO+'%' collate Modern_Spanish_CI_AI ) = 0  ")
                Try
                    arInfo = gsql.SeleccionarSQL(sql.ToString()).Select()
                    For Each dr In arInfo
                        Try
                            '' Crear las bases de datos de empresas
                            Club.RecursosComunes.BaseDatos.CrearBaseDatosEmpresaComun(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre, Club.RecursosComunes.Configuracion.ServidorSQL.GetNombreBaseDatosEmpresaComun(dr.Item("Codigo").ToString()), Club.RecursosComunes.Configuracion.ServidorSQL.Usuario, Club.RecursosComunes.Configuracion.ServidorSQL.Password)
                        Catch ex As Exception
                            Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                            task.GetAwaiter().GetResult()
                        End Try
                    Next
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try

                ' Crear las empresas para el trabajo
                sql.Length = 0
                sql.AppendLine($" SELECT ")
                sql.AppendLine($" 	     CODIGO ")
                sql.AppendLine($" 	   , NOMBREFISCAL AS NOMBRE ")
                sql.AppendLine($" FROM EMPRESAS.DBO.EMPRESASGENERAL E ")
                ' CLUB_, the code, an underscore and exactly four more characters. Companies with
                ' no such database get one created by the call below.
                sql.AppendLine($" where (SELECT COUNT(*) from SYS.DATABASES DB WHERE DB.NAME collate Modern_Spanish_CI_AI LIKE 'CLUB[_]'+E.CODIGO+'[_]____' collate Modern_Spanish_CI_AI) = 0")
                Try
                    arInfo = gsql.SeleccionarSQL(sql.ToString()).Select()
                    For Each dr In arInfo
                        Try
                            '' Crear las bases de datos de empresas
                            Club.RecursosComunes.BaseDatos.CrearBaseDatosEmpresaAño(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre, Club.RecursosComunes.Configuracion.ServidorSQL.GetNombreBaseDatosEmpresaAño(dr.Item("Codigo").ToString(), 2026), Club.RecursosComunes.Configuracion.ServidorSQL.Usuario, Club.RecursosComunes.Configuracion.ServidorSQL.Password)
                        Catch ex As Exception
                            Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                            task.GetAwaiter().GetResult()
                        End Try
                    Next
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try

                sql.Length = 0
                ' The control table is created only when Empresas has no table of that name. It
                ' gets one row per probed yearly database.
                sql.AppendLine("IF NOT EXISTS (select * from empresas.sys.tables where name = 'MiTablaControl') ")
                sql.AppendLine("BEGIN ")
                    sql.AppendLine("CREATE TABLE Empresas.dbo.MiTablaControl ( ")
                    sql.AppendLine("   DbName NVARCHAR(100) NOT NULL , ")
                    sql.AppendLine("   Codigo NVARCHAR(10) NOT NULL , ")
                    sql.AppendLine("   EsContabilidad INT NOT NULL DEFAULT 0,   ")
                    sql.AppendLine("   EsAutonomo INT NULL DEFAULT 0,   ")
                sql.AppendLine("   FechaEjecucion DATETIME NOT NULL DEFAULT GETDATE(), ")
                sql.AppendLine("   ); ")
                sql.AppendLine("END ")
                Try
                    gsql.EjecutarSQL(sql.ToString())
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try


                ' Crear/actualizar la tabla "MiTablaControl" con el estado de las bases de datos (últimas, existentes, online y no procesadas)


                sql.Length = 0
                ' Selects online yearly databases of companies that have neither the accounting
                ' nor the self-employed flag set and have no MiTablaControl row yet. The code
                ' is characters 6 to 10 of the name, so Club_00012_… gives 00012.
                sql.AppendLine("SELECT ")
                sql.AppendLine("    ROW_NUMBER() OVER (ORDER BY db.name) AS Id,")
                sql.AppendLine("    db.name AS DbName,")
                ' Characters 12 to 15 hold the year, so Club_00012_2021 gives Codigo 00012 and
                ' Ejercicio 2021.
                sql.AppendLine("    SUBSTRING(db.name, 6, 5) AS Codigo, ")
                sql.AppendLine("	SUBSTRING(db.name, 12, 4) AS Ejercicio ")
                sql.AppendLine("FROM sys.databases db ")
                ' Both sides are forced to the same collation so the comparison between the system
                ' catalog and the table's column can be evaluated.
                sql.AppendLine("JOIN Empresas.dbo.EmpresasGeneral e ON e.Codigo COLLATE Modern_Spanish_CI_AS = SUBSTRING(db.name, 6, 5) COLLATE Modern_Spanish_CI_AS")
                sql.AppendLine("LEFT JOIN Empresas.dbo.MiTablaControl mc ON mc.DbName COLLATE Modern_Spanish_CI_AS = db.name COLLATE Modern_Spanish_CI_AS ")
                sql.AppendLine("WHERE db.name LIKE 'Club[_]_____[_]____' ")
                sql.AppendLine("  AND (e.Contabilidad = 0 AND e.Autonomos = 0) ")
                sql.AppendLine("  AND db.state_desc = 'ONLINE' ")
                ' The left join keeps only databases without a control row, so a second run probes
                ' only databases added since the first.
                sql.AppendLine("  AND mc.DbName IS NULL ")
                ' Iniciar el proceso de recuperación
                Try
                    arInfo = gsql.SeleccionarSQL(sql.ToString()).Select()
                For i As Integer = 0 To arInfo.Length - 1
                    Dim dr = arInfo(i)

                    ' The permit is taken before each task is queued, so the loop itself waits
                    ' once 30 probes are running.
                    Await semaphore.WaitAsync()

                    ' Each task opens its own connection to the yearly database, so DB_NAME() in
                    ' the script returns that database's name.
                    Dim t = Task.Run(Sub()
                                         Dim dbName = dr.Item("DbName").ToString

                                         Using gsqlTarea As New Intersoft.Biblioteca.AccesoDatos.AccesoSQL(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre,
                                                                                                      dbName,
                                                                                                      Club.RecursosComunes.Configuracion.ServidorSQL.Usuario,
                                                                                                      Club.RecursosComunes.Configuracion.ServidorSQL.Password)


                                             Try


                                                 Dim sqlScript As New System.Text.StringBuilder()

                                                 ' Each flag becomes 1 when its first table exists
                                                 ' and it or its companion table has any row. The
                                                 ' checks run through sp_executesql, so the outer
                                                 ' batch never names those tables directly, and a
                                                 ' database without them keeps both flags at 0.
                                                 sqlScript.AppendLine("DECLARE @DbName SYSNAME = DB_NAME();")
                                                 sqlScript.AppendLine("DECLARE @EsContabilidad INT = 0;")
                                                 sqlScript.AppendLine("DECLARE @EsAutonomo INT = 0;")
                                                 sqlScript.AppendLine("DECLARE @Sql NVARCHAR(MAX);")
                                                 sqlScript.AppendLine("")
                                                 sqlScript.AppendLine("-- 1. Evaluar si hay datos en Contabilidad (Diario)")
                                                 sqlScript.AppendLine("IF OBJECT_ID('dbo.Diario') IS NOT NULL")
                                                 sqlScript.AppendLine("BEGIN")
                                                 sqlScript.AppendLine("    SET @Sql = N'SELECT @Cnt = CASE WHEN EXISTS(SELECT 1 FROM dbo.Diario) OR EXISTS(SELECT 1 FROM dbo.Subcuentas) THEN 1 ELSE 0 END';")
                                                 sqlScript.AppendLine("    EXEC sp_executesql @Sql, N'@Cnt INT OUTPUT', @Cnt = @EsContabilidad OUTPUT;")
                                                 sqlScript.AppendLine("END;")
                                                 sqlScript.AppendLine("")
                                                 sqlScript.AppendLine("-- 2. Evaluar si hay datos en Autónomos (Autonomos_Gastos)")
                                                 sqlScript.AppendLine("IF OBJECT_ID('dbo.Autonomos_Gastos') IS NOT NULL")
                                                 sqlScript.AppendLine("BEGIN")
                                                 sqlScript.AppendLine("    SET @Sql = N'SELECT @Cnt = CASE WHEN EXISTS(SELECT 1 FROM dbo.Autonomos_Gastos) OR EXISTS(SELECT 1 FROM dbo.Autonomos_Ingresos) THEN 1 ELSE 0 END';")
                                                 sqlScript.AppendLine("    EXEC sp_executesql @Sql, N'@Cnt INT OUTPUT', @Cnt = @EsAutonomo OUTPUT;")
                                                 sqlScript.AppendLine("END;")
                                                 sqlScript.AppendLine("")
                                                 sqlScript.AppendLine("-- 3. Eliminamos el movimiento anterior ")
                                                 ' Deleting before inserting keeps a single control
                                                 ' row per database, even when the same name is
                                                 ' probed twice.
                                                 sqlScript.AppendLine("DELETE FROM Empresas.dbo.MiTablaControl WHERE DbName= @DbName ;")
                                                 sqlScript.AppendLine("-- 4. Insertar el resultado")
                                                 sqlScript.AppendLine("INSERT INTO Empresas.dbo.MiTablaControl (DbName, Codigo, EsContabilidad, EsAutonomo)")
                                                 sqlScript.AppendLine($"VALUES (@DbName, '{dr.Item("Codigo").ToString().Replace("'", "''")}', @EsContabilidad, @EsAutonomo);")

                                                 gsqlTarea.EjecutarSQL(sqlScript.ToString())
                                             Catch ex As Exception
                                                 Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                                                 task.GetAwaiter().GetResult()
                                             Finally
                                                 ' Released in Finally, so a failed probe still frees
                                                 ' its permit.
                                                 semaphore.Release()
                                             End Try
                                         End Using

                                     End Sub)
                    tasks.Add(t)
                Next

                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try

                ' If the selection itself failed, the list is empty and this completes at once.
                Await Task.WhenAll(tasks)

                ' Corregir los datos de las empresas que no tienen datos de contabilidad o autónomos
                sql.Length = 0
                ' For companies with both flags at 0, both subqueries read the same control row:
                ' the highest DbName that has either flag set. Rows for 2020 (accounting 1,
                ' self-employed 0) and 2022 (0, 1) pick 2022, giving AUTONOMOS 1 and CONTABILIDAD
                ' 0. With no such row, ISNULL leaves 0.
                sql.AppendLine("UPDATE E SET ")
                sql.AppendLine("    AUTONOMOS = ISNULL((SELECT TOP 1 EsAutonomo FROM Empresas.dbo.MiTablaControl mc WHERE mc.Codigo = E.Codigo AND (mc.EsAutonomo <> 0 OR mc.EsContabilidad <> 0) ORDER BY DBName DESC), 0), ")
                sql.AppendLine("    CONTABILIDAD = ISNULL((SELECT TOP 1 EsContabilidad FROM Empresas.dbo.MiTablaControl mc WHERE mc.Codigo = E.Codigo AND (mc.EsAutonomo <> 0 OR mc.EsContabilidad <> 0) ORDER BY DBName DESC), 0) ")
                sql.AppendLine("FROM Empresas.DBO.EMPRESASGENERAL E ")
                sql.AppendLine("WHERE (E.Contabilidad = 0 AND E.Autonomos = 0) ")
                Try
                    gsql.EjecutarSQL(sql.ToString())
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try

                ' Corregir la información de las empresas 
                sql.Length = 0
                ' Where a company has both flags set, AUTONOMOS is cleared, so accounting takes
                ' precedence.
                sql.AppendLine("UPDATE E SET ")
                sql.AppendLine("    AUTONOMOS = 0 ")
                sql.AppendLine("FROM Empresas.DBO.EMPRESASGENERAL E ")
                sql.AppendLine("WHERE (E.Contabilidad = 1 AND E.Autonomos = 1) ")
                Try
                    gsql.EjecutarSQL(sql.ToString())
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try

                ' Corregir la información de las empresas únicamente para contabilidad 
                sql.Length = 0
                sql.AppendLine("UPDATE E SET ")
                sql.AppendLine("    AUTONOMOS = 0 ")
                sql.AppendLine("FROM Empresas.DBO.EMPRESASGENERAL E ")
                sql.AppendLine("WHERE (E.Contabilidad = 1 AND E.Autonomos = 1) ")
                Try
                    gsql.EjecutarSQL(sql.ToString())
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try


                ' Crear la base de datos de Monitoreo
                sql.Length = 0
                ' The monitoring database is created only when sys.databases has no entry of that
                ' name.
                sql.AppendLine(" IF NOT EXISTS (SELECT 1 FROM sys.databases WHERE name = 'MonitoreoBackups')  ")
                sql.AppendLine(" BEGIN  ")
                sql.AppendLine("     CREATE DATABASE MonitoreoBackups;  ")
                sql.AppendLine(" END  ")
                Try
                    gsql.EjecutarSQL(sql.ToString())
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try


                ' Crear la tabla de monitoreo
                sql.Length = 0
                ' The snapshot table and its date-and-name index are created together, and only
                ' when the table is missing from the dbo schema.
                sql.AppendLine(" IF NOT EXISTS (  ")
                sql.AppendLine("     SELECT 1 FROM MonitoreoBackups.sys.tables   ")
                sql.AppendLine("     WHERE name = 'EstadoBasesDatos' AND schema_id = SCHEMA_ID('dbo')  ")
                sql.AppendLine(" )  ")
                sql.AppendLine(" BEGIN  ")
                sql.AppendLine("     CREATE TABLE MonitoreoBackups.dbo.EstadoBasesDatos (  ")
                sql.AppendLine("         Id INT IDENTITY(1,1) PRIMARY KEY,  ")
                sql.AppendLine("         FechaRevision DATETIME NOT NULL DEFAULT GETDATE(),  ")
                sql.AppendLine("         ServidorOrigen SYSNAME NOT NULL DEFAULT @@SERVERNAME,  ")
                sql.AppendLine("         NombreBD SYSNAME NOT NULL,  ")
                sql.AppendLine("         DatabaseId INT NOT NULL,  ")
                sql.AppendLine("         Estado NVARCHAR(60) NOT NULL,  ")
                sql.AppendLine("         AccesoUsuario NVARCHAR(60) NULL,  ")
                sql.AppendLine("         UltimoCheckDbOK DATETIME NULL,  ")
                sql.AppendLine("         PaginasSospechosas INT NOT NULL DEFAULT 0,  ")
                sql.AppendLine("         EstadoParaBackup NVARCHAR(30) NOT NULL  ")
                sql.AppendLine("     );  ")
                sql.AppendLine("   ")
                sql.AppendLine("     CREATE INDEX IX_EstadoBasesDatos_Fecha ON MonitoreoBackups.dbo.EstadoBasesDatos (FechaRevision, NombreBD);  ")
                sql.AppendLine(" END  ")
                Try
                    gsql.EjecutarSQL(sql.ToString())
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try

                ' Vamos a tomar la decisión inicial de las bases de datos
                sql.Length = 0
                ' Appends one snapshot row per database with database_id above 4, which skips the
                ' four system databases. Existing rows are kept, and GetEmpresas reads only the
                ' newest row per name.
                sql.AppendLine(" INSERT INTO MonitoreoBackups.dbo.EstadoBasesDatos ")
                sql.AppendLine("     (NombreBD, DatabaseId, Estado, AccesoUsuario, UltimoCheckDbOK, PaginasSospechosas, EstadoParaBackup) ")
                sql.AppendLine(" SELECT  ")
                sql.AppendLine("     d.name, ")
                sql.AppendLine("     d.database_id, ")
                sql.AppendLine("     d.state_desc, ")
                sql.AppendLine("     d.user_access_desc, ")
                sql.AppendLine("     CAST(DATABASEPROPERTYEX(d.name, 'LastGoodCheckDbTime') AS DATETIME), ")
                sql.AppendLine("     ISNULL(sp.PaginasSospechosas, 0), ")
                ' The first matching WHEN wins: an abnormal state or any suspect page gives
                ' CORRUPTA, any other non-ONLINE state gives NO DISPONIBLE, and a missing last
                ' good CHECKDB or one older than 30 days gives SIN VERIFICAR. An online database
                ' checked 40 days ago with no suspect pages is SIN VERIFICAR.
                sql.AppendLine("     CASE  ")
                sql.AppendLine("         WHEN d.state_desc IN ('SUSPECT', 'RECOVERY_PENDING', 'EMERGENCY') THEN 'CORRUPTA' ")
                sql.AppendLine("         WHEN sp.PaginasSospechosas > 0 THEN 'CORRUPTA' ")
                sql.AppendLine("         WHEN d.state_desc <> 'ONLINE' THEN 'NO DISPONIBLE' ")
                sql.AppendLine("         WHEN DATABASEPROPERTYEX(d.name, 'LastGoodCheckDbTime') IS NULL  ")
                sql.AppendLine("              OR DATABASEPROPERTYEX(d.name, 'LastGoodCheckDbTime') < DATEADD(DAY, -30, GETDATE())  ")
                sql.AppendLine("             THEN 'SIN VERIFICAR' ")
                sql.AppendLine("         ELSE 'OK' ")
                sql.AppendLine("     END ")
                sql.AppendLine(" FROM sys.databases d ")
                sql.AppendLine(" OUTER APPLY ( ")
                ' OUTER APPLY with COUNT always returns a row, so databases without suspect pages
                ' get 0 rather than being left out.
                sql.AppendLine("     SELECT COUNT(*) AS PaginasSospechosas ")
                sql.AppendLine("     FROM msdb.dbo.suspect_pages sp ")
                sql.AppendLine("     WHERE sp.database_id = d.database_id ")
                sql.AppendLine("       AND sp.event_type IN (1,2,3) ")
                sql.AppendLine(" ) sp ")
                sql.AppendLine(" WHERE d.database_id > 4; ")
                Try
                    gsql.EjecutarSQL(sql.ToString())
                Catch ex As Exception
                    Dim task = Client.POST_Log_Async(Guid.Empty, Nothing, MessageState.Failed, $"{drTraspaso.CDAUser}=>{sql.ToString()}").ConfigureAwait(False)
                    task.GetAwaiter().GetResult()
                End Try
            End Using


        Catch ex As Exception
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns the oldest year found among databases named CLUB_ plus five characters, an
    ''' underscore and four characters, raised to a fixed minimum. MIN runs on text, which orders
    ''' four-digit years the same way as numbers. With no matching database, the single row holds
    ''' NULL and the minimum is returned.
    ''' </summary>
    Public Function GetMinimoEjercicio() As Integer

        Using gsql As New Intersoft.Biblioteca.AccesoDatos.AccesoSQL(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre,
                                                                      Club.RecursosComunes.Configuracion.ServidorSQL.BaseDatosEmpresas,
                                                                      Club.RecursosComunes.Configuracion.ServidorSQL.Usuario,
                                                                      Club.RecursosComunes.Configuracion.ServidorSQL.Password)
            Dim sql As New Text.StringBuilder
            sql.AppendLine("  Select MIN(SUBSTRING(DB.NAME, 12,4)) ")
            sql.AppendLine("  FROM SYS.DATABASES DB  ")
            sql.AppendLine("  WHERE DB.NAME Like 'CLUB[_]_____[_]____' ")
            Using dt = gsql.SeleccionarSQL(sql.ToString)
                ' MIN over zero rows still returns a single row, holding NULL, so row 0 always
                ' exists and the DBNull check covers the empty case.
                Dim firstYear = dt.Select()(0)(0)
                If IsDBNull(firstYear) OrElse firstYear < 2017 Then Return 2017
                Return firstYear

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the company table used for selection and progress. It holds the server's company
    ''' list with derived flags, counter and percentage columns, and corrupt companies unselected.
    ''' For a migration that already has companies, only those are kept, plus a leading
    ''' document-management row.
    ''' </summary>
    Public Function GetEmpresas(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow) As DataTable
        Using gsql As New Intersoft.Biblioteca.AccesoDatos.AccesoSQL(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.BaseDatosEmpresas,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.Usuario,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.Password)
            Dim sql As New Text.StringBuilder
            sql.AppendLine("  SELECT ")
            sql.AppendLine("  	     CODIGO ")
            sql.AppendLine("  	   , NOMBREFISCAL AS NOMBRE ")
            sql.AppendLine("  	   , IDENTIFICADORFISCAL AS NIF")
            sql.AppendLine("  	   , CONTABILIDAD ")
            sql.AppendLine("  	   , AUTONOMOS ")
            sql.AppendLine("  	   , FACTURAS ")
            ' LABORAL is 1 when some database name contains NOMINA and has the company code at
            ' characters 9 to 13. The 8-character prefix NOMINAS_ puts 00012 there in
            ' NOMINAS_00012.
            sql.AppendLine("        , CAST((CASE (SELECT COUNT(*) from SYS.DATABASES DB WHERE SUBSTRING(DB.NAME, 9, 5) COLLATE Modern_Spanish_CI_AS = E.CODIGO COLLATE Modern_Spanish_CI_AS AND DB.NAME LIKE '%NOMINA%' ) WHEN 0 THEN 0 ELSE 1 END ) AS BIT) AS LABORAL")
            ' INACTIVALABORAL is the inverse of ACTIVADANOMINAS: 0 gives 1, anything else gives 0.
            sql.AppendLine("  	   , CAST((CASE ACTIVADANOMINAS WHEN 0 THEN 1 ELSE 0 END) AS BIT) AS INACTIVALABORAL ")
            sql.AppendLine("  	   , EMPRESAINACTIVAGESCLUB AS INACTIVA  ")
            ' CORRUPTA starts as 0 for every company and is set only by the snapshot query at the
            ' end.
            sql.AppendLine("  	   , CAST( 0  AS BIT ) AS CORRUPTA  ")
            sql.AppendLine("  FROM EMPRESAS.DBO.EMPRESASGENERAL E ")

            Dim dt As DataTable = Nothing

            Try
                dt = gsql.SeleccionarSQL(sql.ToString)
            Catch ex As Exception
                ' On any failure of the first query, the same query runs again with
                ' INACTIVALABORAL fixed at 0, and nothing else changes. A failure of this second
                ' query is not caught.
                sql.Length = 0
                sql.AppendLine("  SELECT ")
                sql.AppendLine("  	     CODIGO ")
                sql.AppendLine("  	   , NOMBREFISCAL AS NOMBRE ")
                sql.AppendLine("  	   , IDENTIFICADORFISCAL AS NIF")
                sql.AppendLine("  	   , CONTABILIDAD ")
                sql.AppendLine("  	   , AUTONOMOS ")
                sql.AppendLine("  	   , FACTURAS ")
                sql.AppendLine("        , CAST((CASE (SELECT COUNT(*) from SYS.DATABASES DB WHERE SUBSTRING(DB.NAME, 9, 5) COLLATE Modern_Spanish_CI_AS = E.CODIGO COLLATE Modern_Spanish_CI_AS AND DB.NAME LIKE '%NOMINA%' ) WHEN 0 THEN 0 ELSE 1 END ) AS BIT) AS LABORAL")
                sql.AppendLine("  	   , CAST(0 AS BIT) AS INACTIVALABORAL ")
                sql.AppendLine("  	   , EMPRESAINACTIVAGESCLUB AS INACTIVA ")
                sql.AppendLine("  	   , CAST( 0  AS BIT ) AS CORRUPTA  ")
                sql.AppendLine("  FROM EMPRESAS.DBO.EMPRESASGENERAL E ")
                dt = gsql.SeleccionarSQL(sql.ToString)
            End Try


            dt.Columns.Add("SELECCIONADA", GetType(Boolean))
            dt.Columns.Add("INACTIVAEN", GetType(String))
            ' INACTIVAEN collects labels: LAB when payroll is inactive, then CONT or EST when the
            ' company is inactive, depending on CONTABILIDAD. An inactive accounting company with
            ' inactive payroll gets "LAB, CONT". The column starts as DBNull, whose ToString is
            ' empty, so no leading comma appears.
            dt.Select().ForEach(Sub(x)
                                    If Convert.ToBoolean(x("INACTIVALABORAL")) Then x("INACTIVAEN") = "LAB"
                                    If Convert.ToBoolean(x("INACTIVA")) Then
                                        If x("INACTIVAEN").ToString().Count() > 0 Then x("INACTIVAEN") += ", "

                                        If Convert.ToBoolean(x("CONTABILIDAD")) Then
                                            x("INACTIVAEN") += "CONT"
                                        Else
                                            x("INACTIVAEN") += "EST"
                                        End If
                                    End If
                                End Sub)

            dt.Columns.Add("TOTAL", GetType(Integer))
            dt.Columns.Add("PARCIAL_UPLOAD", GetType(Integer))
            ' The DataTable computes these expression columns itself. With TOTAL 12 and
            ' PARCIAL_UPLOAD 3, ACTUAL_UPLOAD is 25. With TOTAL 0, it is 0 instead of a division
            ' by zero.
            dt.Columns.Add("ACTUAL_UPLOAD", GetType(Integer), "IIF(TOTAL > 0 ,PARCIAL_UPLOAD * 100 / TOTAL, 0)")
            dt.Columns.Add("PARCIAL_RECOVERY", GetType(Integer))
            dt.Columns.Add("ACTUAL_RECOVERY", GetType(Integer), "IIF(TOTAL > 0 ,PARCIAL_RECOVERY * 100 / TOTAL, 0)")
            dt.Columns.Add("PARCIAL_RESTORE", GetType(Integer))
            dt.Columns.Add("ACTUAL_RESTORE", GetType(Integer), "IIF(TOTAL > 0 ,PARCIAL_RESTORE * 100 / TOTAL, 0)")
            dt.Columns.Add("TOTAL_EXPORT", GetType(Integer))
            dt.Columns.Add("PARCIAL_EXPORT", GetType(Integer))
            dt.Columns.Add("ACTUAL_EXPORT", GetType(Integer), "IIF(TOTAL_EXPORT > 0 ,PARCIAL_EXPORT * 100 / TOTAL_EXPORT, 0)")
            dt.Columns.Add("TOTAL_IMPORT", GetType(Integer))
            dt.Columns.Add("PARCIAL_IMPORT", GetType(Integer))
            dt.Columns.Add("ACTUAL_IMPORT", GetType(Integer), "IIF(TOTAL_IMPORT > 0 ,PARCIAL_IMPORT * 100 / TOTAL_IMPORT, 0)")
            ' With no companies in the migration yet, every row is unselected and the counter
            ' columns stay DBNull.
            If (drTraspaso.GetCompaniesRows().Count = 0) Then
                dt.Select.ForEach(Sub(x)
                                      x("SELECCIONADA") = False
                                  End Sub)
            Else
                ' Rows whose CODIGO matches no company of the migration are deleted. dt.Select()
                ' without arguments returns current rows only, so the loops below skip them.
                Dim eliminar = dt.Select().Where(Function(x) drTraspaso.GetCompaniesRows.Where(Function(y) y.Code = x("CODIGO")).Count() = 0)
                For Each dr In eliminar
                    dr.Delete()
                Next

                ' Empresa de Gestión documental
                Dim drEmpresaGD As System.Data.DataRow = dt.NewRow()
                drEmpresaGD("CODIGO") = ""
                drEmpresaGD("NOMBRE") = "Gestión documental"
                drEmpresaGD("NIF") = ""
                drEmpresaGD("CONTABILIDAD") = 0
                drEmpresaGD("AUTONOMOS") = 0
                drEmpresaGD("FACTURAS") = 0
                drEmpresaGD("LABORAL") = 0
                drEmpresaGD("INACTIVALABORAL") = 0
                drEmpresaGD("INACTIVA") = 0
                dt.Rows.InsertAt(drEmpresaGD, 0)

                ' Every remaining row is selected and its counters start at 0, which makes each
                ' percentage column 0 until progress is written.
                For Each dr In dt.Select()
                    dr("SELECCIONADA") = True
                    dr("TOTAL") = 0
                    dr("PARCIAL_RECOVERY") = 0
                    dr("PARCIAL_UPLOAD") = 0
                    dr("PARCIAL_RESTORE") = 0
                    dr("TOTAL_EXPORT") = 0
                    dr("PARCIAL_EXPORT") = 0
                    dr("TOTAL_IMPORT") = 0
                    dr("PARCIAL_IMPORT") = 0
                Next
            End If


            sql.Length = 0
            ' rn = 1 is the newest snapshot of each database, and only a CORRUPTA or NO
            ' DISPONIBLE one marks its company, so a later OK snapshot clears it. The
            ' company code is cut out of the name. CLUB names use characters 6 to 10. EMPRESA_ and
            ' NOMINAS_ names use characters 9 to 13, because each prefix with its underscore is 8
            ' characters. The database named EMPRESAS maps to 'EMPRESAS', which matches no company
            ' code.
            sql.AppendLine(" ;WITH Ultimo AS (   ")
            sql.AppendLine("     SELECT *,    ")
            sql.AppendLine("            ROW_NUMBER() OVER (PARTITION BY NombreBD ORDER BY FechaRevision DESC) AS rn,   ")
            sql.AppendLine("            CASE WHEN NombreBD = 'EMPRESAS' THEN 'EMPRESAS'   ")
            sql.AppendLine("                 WHEN NombreBD LIKE 'CLUB%' THEN SUBSTRING(NombreBD, 6,5)   ")
            sql.AppendLine("  	             WHEN NombreBD LIKE 'EMPRESA%' THEN SUBSTRING(NombreBD, 9,5)   ")
            sql.AppendLine("  	             WHEN NombreBD LIKE 'NOMINAS%' THEN SUBSTRING(NombreBD, 9,5)   ")
            sql.AppendLine("  	             ELSE ''    ")
            sql.AppendLine("            END AS Codigo   ")
            sql.AppendLine("     FROM MonitoreoBackups.dbo.EstadoBasesDatos    ")
            sql.AppendLine(" )    ")
            sql.AppendLine(" SELECT CODIGO   ")
            sql.AppendLine(" FROM Ultimo   ")
            sql.AppendLine(" WHERE rn = 1   ")
            sql.AppendLine(" 	AND (EstadoParaBackup = 'CORRUPTA' OR EstadoParaBackup = 'NO DISPONIBLE')     ")
            sql.AppendLine(" GROUP BY CODIGO   ")

            Using dtCorruptas = gsql.SeleccionarSQL(sql.ToString)
                For Each dr In dtCorruptas.Select()
                    ' Finds the table row for each reported code. A code of '' from the ELSE
                    ' branch matches the document-management row inserted above.
                    Dim drEmp = dt.Select($"CODIGO = '{dr("CODIGO")}'")
                    If drEmp.Count > 0 Then
                        ' A corrupt or unavailable company is flagged and unselected, which
                        ' overrides the selection made above.
                        drEmp(0)("CORRUPTA") = True
                        drEmp(0)("SELECCIONADA") = False
                    End If
                Next
            End Using

            Return dt
        End Using

    End Function

    ''' <summary>
    ''' Only asks the service to set the migration to Paused and returns that request's task. _cts
    ''' and the local loops are left as they are.
    ''' </summary>
    Public Function Pause(drTraspaso As IXRIREN.Common.MigrationDataSet.MigrationsRow) As System.Threading.Tasks.Task
        Dim client As New ClienteServicioWeb()
        Return client.PUT_Traspasos_Async(drTraspaso.ID, IXRIREN.Common.MigrationState.Paused)
    End Function

    ''' <summary>
    ''' Lists user databases (database_id above 4) whose name contains an underscore, five
    ''' characters and another underscore. CLUB_00012_2021 matches, and EMPRESAS does not.
    ''' </summary>
    Private Function GetBasesDatos() As IEnumerable(Of String)
        Dim names As IEnumerable(Of String) = Nothing
        Using gsql As New Intersoft.Biblioteca.AccesoDatos.AccesoSQL(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.BaseDatosEmpresas,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.Usuario,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.Password)
            Dim sql As New Text.StringBuilder
            sql.AppendLine("  Select name  ")
            sql.AppendLine("  FROM SYS.DATABASES  ")
            sql.AppendLine("  WHERE     database_id > 4 ")
            sql.AppendLine("        And name Like '%[_]_____[_]%' ")

            Using dt = gsql.SeleccionarSQL(sql.ToString)
                ' The LINQ Select is deferred, but the row array is taken now. Each later
                ' enumeration, as done per company in SetDataSetIniciar, reads those same rows
                ' without running a new query.
                names = dt.Select().Select(Function(x) x("name").ToString())
            End Using
        End Using

        Return names
    End Function

    Public Function GetVersion() As String
        Using gsql As New Intersoft.Biblioteca.AccesoDatos.AccesoSQL(Club.RecursosComunes.Configuracion.ServidorSQL.Nombre,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.BaseDatosEmpresas,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.Usuario,
                                                                          Club.RecursosComunes.Configuracion.ServidorSQL.Password)
            Dim sql As New Text.StringBuilder
            ' SERVERPROPERTY returns sql_variant. The value comes back as an object and is
            ' returned as String, which NuevoTraspasoAsync compares with a setting.
            sql.AppendLine("  SELECT SERVERPROPERTY('ProductVersion') AS VersionProducto ")
            Using dt = gsql.SeleccionarSQL(sql.ToString)
                Return dt.Rows(0).Item("VersionProducto")
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Collects uppercased full paths of *.000 files directly inside Imagenes, plus every file at
    ''' any depth under Datos\&lt;company code&gt;. Path.Combine with an empty code yields the Datos
    ''' folder itself, so a company with Code "" adds everything under Datos.
    ''' </summary>
    Private Function GetImagenes(companies() As IXRIREN.Common.MigrationDataSet.CompaniesRow) As IEnumerable(Of String)
        Dim retval As New List(Of String)

        ' Without an Imagenes or a Datos folder, that folder adds no images.
        If DirectorioImagenes IsNot Nothing Then
            ' Only the top level of Imagenes is listed, and only files with the .000 extension.
            DirectorioImagenes.GetFiles("*.000").ForEach(Sub(x)
                                                             retval.Add(x.FullName.ToUpper)
                                                         End Sub)
        End If
        If DirectorioDatos Is Nothing Then Return retval

        For Each drEmpresa In companies
            Dim directorioEmpresas As New DirectoryInfo(Path.Combine(DirectorioDatos.FullName, drEmpresa.Code))
            ' Companies without their own folder under Datos add nothing.
            If directorioEmpresas.Exists Then
                directorioEmpresas.GetFiles("*.*", SearchOption.AllDirectories).ForEach(Sub(x)
                                                                                            retval.Add(x.FullName.ToUpper)
                                                                                        End Sub)
            End If
        Next
        Return retval
    End Function


#End Region

End Class
