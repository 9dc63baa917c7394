''' <summary>
''' Groups StatusItem entries into four string-keyed dictionaries plus one single item, each
''' StatusItem pairing a Total with an integer-to-integer Actual map; the constructors create every
''' dictionary empty.
''' </summary>
Public Class Status
    Public Property StatusNominas As Dictionary(Of String, StatusItem)
    Public Property StatusEjercicios As Dictionary(Of String, StatusItem)
    Public Property StatusBaseDatos As Dictionary(Of String, StatusItem)
    ''' <summary>
    ''' The constructor does not set this, so it stays Nothing until assigned.
    ''' </summary>
    Public Property StatusImagenes As StatusItem
    Public Property StatusEmpresa As Dictionary(Of String, StatusItem)

    Public Sub New()
        StatusNominas = New Dictionary(Of String, StatusItem)
        StatusEjercicios = New Dictionary(Of String, StatusItem)
        StatusBaseDatos = New Dictionary(Of String, StatusItem)
        StatusEmpresa = New Dictionary(Of String, StatusItem)
    End Sub
End Class

Public Class StatusItem
    Public Property Total As Integer
    Public Property Actual As Dictionary(Of Integer, Integer)

    Public Sub New()
        Actual = New Dictionary(Of Integer, Integer)
    End Sub
End Class
