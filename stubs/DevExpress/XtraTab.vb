' Stand-in for DevExpress.XtraTab (DevExpress WinForms), not the real library: written from its callers in this repository.
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraTab

    Public Enum ClosePageButtonShowMode
        [Default]
        InTabControlHeader
    End Enum

    Public Class XtraTabPage
        Inherits TabPage

        Private _showClose As DefaultBoolean = DefaultBoolean.Default

        Public Property ShowCloseButton As DefaultBoolean
            Get
                Return _showClose
            End Get
            Set(value As DefaultBoolean)
                _showClose = value
                Dim tabs = TryCast(Parent, XtraTabControl)
                If tabs IsNot Nothing Then tabs.PlaceCloseButton()
            End Set
        End Property
    End Class

    ''' <summary>A TabControl; the header close button is a small "x" label laid over the right end of the header.</summary>
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private ReadOnly _close As New Label With {.Text = "x", .Size = New Size(18, 18), .TextAlign = ContentAlignment.MiddleCenter, .BorderStyle = BorderStyle.FixedSingle, .Cursor = Cursors.Hand, .Visible = False}
        Private _mode As ClosePageButtonShowMode

        Public Event CloseButtonClick As EventHandler

        Public Sub New()
            AddHandler _close.Click, Sub(s, e) RaiseEvent CloseButtonClick(Me, EventArgs.Empty)
        End Sub

        Public Property ClosePageButtonShowMode As ClosePageButtonShowMode
            Get
                Return _mode
            End Get
            Set(value As ClosePageButtonShowMode)
                _mode = value
                PlaceCloseButton()
            End Set
        End Property

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                SelectedTab = value
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                SelectedIndex = value
            End Set
        End Property

        ''' <summary>Shown for the selected page unless that page says ShowCloseButton False.</summary>
        Friend Sub PlaceCloseButton()
            Dim i = SelectedIndex
            Dim page = If(i >= 0 AndAlso i < TabPages.Count, TryCast(TabPages(i), XtraTabPage), Nothing)
            _close.Visible = _mode <> 0 AndAlso page IsNot Nothing AndAlso page.ShowCloseButton <> DefaultBoolean.False
            If Parent Is Nothing Then Return
            ' The label goes into the parent container on top of the tab control rather than being
            ' drawn in its header as in DevExpress, so it follows the control only through the
            ' parent, move and resize overrides below.
            If _close.Parent IsNot Parent Then Parent.Controls.Add(_close)
            _close.Location = New Point(Right - _close.Width - 2, Top + 1)
            _close.BringToFront()
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            PlaceCloseButton()
        End Sub

        Protected Overrides Sub OnLocationChanged(e As EventArgs)
            MyBase.OnLocationChanged(e)
            PlaceCloseButton()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            PlaceCloseButton()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            PlaceCloseButton()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            PlaceCloseButton()
        End Sub

        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            PlaceCloseButton()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
