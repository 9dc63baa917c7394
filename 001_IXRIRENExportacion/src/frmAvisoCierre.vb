''' <summary>
''' Declares a public class that defines no members of its own.
''' </summary>
Public Class frmAvisoCierre

End Class
