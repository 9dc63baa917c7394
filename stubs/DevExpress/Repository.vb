' Stand-in for DevExpress.XtraEditors.Repository (DevExpress WinForms), not the real library: written from its callers in this repository.
' A repository item holds an editor's settings; the grid, the bars and the editors read them.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>One line of a drop-down list: the text shown and the value it stands for.</summary>
    Friend Class ListEntry
        Public ReadOnly Text As String
        Public ReadOnly Value As Object

        Public Sub New(text As String, value As Object)
            Me.Text = text
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Friend Owner As Control
        Friend Event Changed As EventHandler

        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        Public Property NullText As String
        Public Property BorderStyle As BorderStyles
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceFocused As New AppearanceObject
        Public ReadOnly Property Buttons As New List(Of EditorButton)

        Friend Sub Attach(c As Control)
            Owner = c
            Appearance.Attach(c)
        End Sub

        Protected Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Friend Overridable Function Entries() As IEnumerable(Of ListEntry)
            Return New ListEntry() {}
        End Function

        Friend Overridable Sub ApplyTo(c As ComboBox)
        End Sub

        Friend Overridable Function CreateEditor() As PopupBaseEdit
            Return Nothing
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _caption As String

        Public Event CheckedChanged As EventHandler

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                If Owner IsNot Nothing Then Owner.Text = value
            End Set
        End Property

        Friend Sub RaiseCheckedChanged(editor As CheckEdit)
            RaiseEvent CheckedChanged(editor, EventArgs.Empty)
        End Sub
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItem

        Public ReadOnly Property Items As New ItemCollection(Of Object)
        Public Property DropDownRows As Integer = 7

        Public Sub New()
            AddHandler Items.Changed, Sub(s, e) OnChanged()
        End Sub

        Friend Overrides Function Entries() As IEnumerable(Of ListEntry)
            Return Items.Select(Function(i) New ListEntry(Convert.ToString(i), i))
        End Function

        Friend Overrides Sub ApplyTo(c As ComboBox)
            c.MaxDropDownItems = Math.Max(1, Math.Min(100, DropDownRows))
        End Sub

        Friend Overrides Function CreateEditor() As PopupBaseEdit
            Return New ComboBoxEdit(Me)
        End Function
    End Class

    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem

        Public ReadOnly Property Items As New ItemCollection(Of ImageComboBoxItem)

        Public Sub New()
            AddHandler Items.Changed, Sub(s, e) OnChanged()
        End Sub

        Friend Overrides Function Entries() As IEnumerable(Of ListEntry)
            ' Only each item's Description is listed, whereas DevExpress also draws the item's
            ' image beside it.
            Return Items.Select(Function(i) New ListEntry(i.Description, i.Value))
        End Function

        Friend Overrides Function CreateEditor() As PopupBaseEdit
            Return New ImageComboBoxEdit(Me)
        End Function
    End Class

    ''' <summary>Rows of DataSource; each line shows the visible columns, its value is the ValueMember field.</summary>
    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItem

        Private _dataSource As Object
        Private _displayMember As String
        Private _valueMember As String

        Private _popupWidth As Integer

        Public ReadOnly Property Columns As New LookUpColumnInfoCollection

        Public Property PopupWidth As Integer
            Get
                Return _popupWidth
            End Get
            Set(value As Integer)
                _popupWidth = value
                OnChanged()
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                OnChanged()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = value
                OnChanged()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = value
                OnChanged()
            End Set
        End Property

        ''' <summary>The lines are sized by the drop-down itself.</summary>
        Public Sub BestFit()
        End Sub

        Friend Overrides Function Entries() As IEnumerable(Of ListEntry)
            Dim result As New List(Of ListEntry)
            Dim rows = TryCast(ListBindingHelper.GetList(_dataSource), IList)
            If rows Is Nothing Then Return result
            Dim props = ListBindingHelper.GetListItemProperties(_dataSource)
            Dim fields = Columns.Where(Function(c) c.Visible).Select(Function(c) c.FieldName).ToList()
            ' When no column is visible, only DisplayMember is shown. DevExpress, given an empty
            ' Columns collection, shows a column for every field of the data source.
            If fields.Count = 0 Then fields.Add(_displayMember)
            Dim valueProp = If(_valueMember Is Nothing, Nothing, props.Find(_valueMember, True))
            For Each row In rows
                Dim texts = fields.Select(Function(f) If(f Is Nothing, Nothing, props.Find(f, True)?.GetValue(row))).Select(Function(v) Convert.ToString(v))
                ' The visible fields of a row are joined into one text line separated by " - ",
                ' where DevExpress shows them in separate columns with headers.
                result.Add(New ListEntry(String.Join(" - ", texts), valueProp?.GetValue(row)))
            Next
            Return result
        End Function

        Friend Overrides Sub ApplyTo(c As ComboBox)
            If PopupWidth > 0 Then c.DropDownWidth = PopupWidth
        End Sub

        Friend Overrides Function CreateEditor() As PopupBaseEdit
            Return New LookUpEdit(Me)
        End Function
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem

        Public ReadOnly Property Items As New ItemCollection(Of RadioGroupItem)
        Public Property ItemsLayout As RadioGroupItemsLayout
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        Public Property Minimum As Integer
        Public Property Maximum As Integer = 100
        Public Property ShowTitle As Boolean
        Public Property PercentView As Boolean = True
        Public Property ProgressViewStyle As ProgressViewStyle
    End Class

    Public Class RepositoryItemMarqueeProgressBar
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
    End Class

End Namespace
