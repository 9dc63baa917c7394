''' <summary>
''' Setting Message updates both the progress panel's description and the window title.
''' </summary>
Public Class WaitForm
    Public Property Message() As String
        Get
            Return ProgressPanel1.Description
        End Get
        Set(ByVal value As String)
            ProgressPanel1.Description = value
            Me.Text = value
        End Set
    End Property
End Class
