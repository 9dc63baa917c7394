' Stand-in for the maker's migration web service, not the real service: written from its callers in
' this repository. Usage: mono ServicioWeb.exe [port] [state.json]: a state file given here is the
' seed, and the held migrations are written back to it after each change.
Imports System.Configuration

Namespace ServicioWeb

    Module Programa

        Sub Main(args As String())
            Dim ajustes = ConfigurationManager.AppSettings
            Dim puerto = If(args.Length > 0, args(0), "5080")
            Dim semilla = If(args.Length > 1, args(1), ajustes("Semilla"))
            Dim servicio As New Servidor(semilla, $"http://127.0.0.1:{puerto}/api/v1/", ajustes("ApiKey"), ajustes("Azurite.Blob"), ajustes("Azurite.Queue"))
            If args.Length > 1 Then servicio.Archivo = semilla
            servicio.Start()
            Console.WriteLine($"ServicioWeb escuchando en {servicio.Prefijo}")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub

    End Module

End Namespace
