''' <summary>
''' Defines three company-selection choices (all, only active, custom) with fixed values 0 to 2, and
''' the event data for a wizard page change: the current and next frmWizard.Page plus a Cancel flag.
''' </summary>
Public Enum WizardEmpresas
    ''' <summary>
    ''' Todas las empresas
    ''' </summary>
    Todas = 0
    ''' <summary>
    ''' Sólo las empresas activas
    ''' </summary>
    SoloActivas = 1
    ''' <summary>
    ''' De forma personalizada
    ''' </summary>
    Personalizada = 2
End Enum
Public Class PageChangingEventArgs

    Inherits EventArgs

    Private _Cancel As Boolean = False

    ''' <summary>
    ''' Starts False on each new instance, so it stays False unless a handler sets it to True.
    ''' </summary>
    Public Property Cancel() As Boolean

        Get

            Return Me._Cancel

        End Get

        Set(ByVal value As Boolean)

            Me._Cancel = value

        End Set

    End Property

    Private _CurrentPage As frmWizard.Page
    Public Property CurrentPage() As frmWizard.Page

        Get

            Return Me._CurrentPage

        End Get

        Set(ByVal value As frmWizard.Page)

            Me._CurrentPage = value

        End Set

    End Property

    Private _NextPage As frmWizard.Page
    Public Property NextPage() As frmWizard.Page

        Get

            Return Me._NextPage

        End Get

        Set(ByVal value As frmWizard.Page)

            Me._NextPage = value

        End Set

    End Property

End Class
