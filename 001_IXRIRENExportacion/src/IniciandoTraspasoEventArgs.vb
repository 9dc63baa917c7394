' Event arguments carrying one settable Status value, Progreso, to event handlers.
Imports Club.RecursosComunes
Imports IXRIREN.En
Public Class IniciandoTraspasoEventArgs
    Inherits EventArgs
    Public Property Progreso As Status

End Class
