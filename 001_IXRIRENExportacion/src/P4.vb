' Lets the user choose the first fiscal year to include: every year from the earliest one App
' reports, a recommended window of recent years, or a year picked in a combo. The radio group's
' selection enables and fills the combo, and FiscalYearFrom reads the same selection to return the
' start year.
Imports System.ComponentModel
Imports IXRIREN.Exportacion.GestorEntorno

Public Class P4


    ''' <summary>
    ''' Used by both the selection handler and FiscalYearFrom, which each call GetMinimoEjercicio
    ''' again instead of storing its result.
    ''' </summary>
    Dim app As New App()
    Private Sub RadioGroupOpciones_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGroupOpciones.SelectedIndexChanged
        If RadioGroupOpciones.SelectedIndex = 0 Then
            ComboBoxEdit1.Enabled = False

        ElseIf RadioGroupOpciones.SelectedIndex = 1 Then
            ComboBoxEdit1.Enabled = False
        ElseIf RadioGroupOpciones.SelectedIndex = 2 Then
            ComboBoxEdit1.Enabled = True
            Dim Years As Generic.List(Of Integer) = New Generic.List(Of Integer)

            Dim minimo As Integer = app.GetMinimoEjercicio
            ComboBoxEdit1.Properties.Items.Clear()
            ' Lists every year from the minimum through the current year, with Years kept in step
            ' so a year can be mapped to its combo index.
            For n As Integer = minimo To DateTime.Now.Year
                ComboBoxEdit1.Properties.Items.Add(n.ToString)
                Years.Add(n)
            Next

            Dim beg As Integer = 0

            ' With current year Y, the default is Y-5 after June and Y-6 through June.
            If DateTime.Now.Month > 6 Then
                ' El ejercicio estará en marcha. Coje 5 ejercicios incluido el actual
                beg = DateTime.Now.Year - 5
            Else
                beg = DateTime.Now.Year - 6
            End If

            ' A default before the minimum year moves up to the earliest listed year.
            Do While Not Years.Contains(beg)
                beg += 1
            Loop
            ComboBoxEdit1.SelectedIndex = Years.IndexOf(beg)
        End If
    End Sub
    Public Sub New()
        InitializeComponent()
        ' The recommended window is the starting choice, with the combo disabled.
        RadioGroupOpciones.SelectedIndex = 1
    End Sub

    Public ReadOnly Property FiscalYearFrom As Integer
        Get
            Dim ejercicio As Integer
            If RadioGroupOpciones.SelectedIndex = 0 Then
                ejercicio = app.GetMinimoEjercicio
            ElseIf RadioGroupOpciones.SelectedIndex = 1 Then
                Dim minimoRecomendado As Integer = DateTime.Now.Year - 5
                If DateTime.Now.Month > 6 Then
                    ' El ejercicio estará en marcha. Coje 5 ejercicios incluido el actual
                    minimoRecomendado = DateTime.Now.Year - 5
                Else
                    minimoRecomendado = DateTime.Now.Year - 6
                End If
                ' Takes the later of the minimum year and the recommended start, e.g. a minimum of
                ' Y-2 wins over Y-5.
                If app.GetMinimoEjercicio > minimoRecomendado Then
                    ejercicio = app.GetMinimoEjercicio
                Else
                    ejercicio = minimoRecomendado
                End If
            Else
                ' The combo's text, a year picked from the list or typed, is converted to Integer
                ' here.
                ejercicio = ComboBoxEdit1.Text
            End If
            Return ejercicio
        End Get
    End Property
End Class
