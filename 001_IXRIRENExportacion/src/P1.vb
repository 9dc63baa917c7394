''' <summary>
''' Declares class P1, which adds no members, fields or behavior here.
''' </summary>
Public Class P1


End Class
