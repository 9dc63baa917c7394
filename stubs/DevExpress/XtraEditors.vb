' Stand-in for DevExpress.XtraEditors (DevExpress WinForms), not the real library: written from its callers in this repository.
' Each editor is the WinForms control that does the same job.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    Public Enum RadioGroupItemsLayout
        [Default]
        Flow
    End Enum

    Public Class XtraForm
        Inherits Form

        Public ReadOnly Property IconOptions As FormIconOptions

        Public Sub New()
            IconOptions = New FormIconOptions(Me)
        End Sub
    End Class

    Public Class FormIconOptions
        Private ReadOnly _form As Form

        Friend Sub New(form As Form)
            _form = form
        End Sub

        Public Property ShowIcon As Boolean
            Get
                Return _form.ShowIcon
            End Get
            Set(value As Boolean)
                _form.ShowIcon = value
            End Set
        End Property
    End Class

    ''' <summary>A label that paints its own text: HTML-like tags are left out when AllowHtmlString is set.</summary>
    Public Class LabelControl
        Inherits Control

        Private _mode As LabelAutoSizeMode
        Private _html As Boolean

        Public ReadOnly Property Appearance As New AppearanceObject

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
            Appearance.Attach(Me)
        End Sub

        Public Property AllowHtmlString As Boolean
            Get
                Return _html
            End Get
            Set(value As Boolean)
                _html = value
                Fit()
            End Set
        End Property

        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _mode
            End Get
            Set(value As LabelAutoSizeMode)
                _mode = value
                Fit()
            End Set
        End Property

        Protected Overridable ReadOnly Property ShowsHtml As Boolean
            Get
                Return _html
            End Get
        End Property

        Friend ReadOnly Property ShownText As String
            Get
                ' Tags are stripped and the rest is drawn as plain text. DevExpress renders
                ' formatting tags such as bold or colour when AllowHtmlString is set.
                Return If(ShowsHtml, Regex.Replace(If(Text, ""), "<[^>]*>", ""), If(Text, ""))
            End Get
        End Property

        Private Function Flags() As TextFormatFlags
            Dim f = TextFormatFlags.NoPrefix
            If _mode = LabelAutoSizeMode.None OrElse _mode = LabelAutoSizeMode.Vertical Then f = f Or TextFormatFlags.WordBreak
            If Appearance.TextOptions.HAlignment = HorzAlignment.Center Then f = f Or TextFormatFlags.HorizontalCenter
            Return f
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            TextRenderer.DrawText(e.Graphics, ShownText, Font, ClientRectangle, ForeColor, Flags())
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            Select Case _mode
                Case LabelAutoSizeMode.None
                Case LabelAutoSizeMode.Vertical
                    height = TextRenderer.MeasureText(ShownText, Font, New Size(width, 10000), Flags()).Height + 2
                Case Else
                    Dim s = TextRenderer.MeasureText(ShownText, Font, Size.Empty, Flags())
                    width = s.Width + 2
                    height = s.Height + 2
            End Select
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub

        Private Sub Fit()
            SetBoundsCore(Left, Top, Width, Height, BoundsSpecified.Size)
            Invalidate()
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Fit()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            Fit()
            MyBase.OnFontChanged(e)
        End Sub
    End Class

    Public Class HyperlinkLabelControl
        Inherits LabelControl

        Public Event HyperlinkClick As HyperlinkClickEventHandler
        Public Property LinkVisited As Boolean

        Public Sub New()
            Cursor = Cursors.Hand
        End Sub

        Protected Overrides ReadOnly Property ShowsHtml As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' The text is painted like any label in this stub, while DevExpress draws the link part in
        ''' a link style.
        ''' </summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Dim m = Regex.Match(If(Text, ""), "<href=([^>]*)>")
            RaiseEvent HyperlinkClick(Me, New HyperlinkClickEventArgs With {.Link = If(m.Success, m.Groups(1).Value, ShownText)})
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button

        Public ReadOnly Property Appearance As New AppearanceObject

        Public Sub New()
            Appearance.Attach(Me)
        End Sub
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property Appearance As New AppearanceObject
        Public Shadows Property BorderStyle As BorderStyles

        Public Sub New()
            Appearance.Attach(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckEdit
        Inherits CheckBox

        Public ReadOnly Property Properties As New RepositoryItemCheckEdit

        Public Sub New()
            Properties.Attach(Me)
        End Sub
    End Class

    ''' <summary>A panel of radio buttons, one per item; SelectedIndexChanged is raised only when the index changes.</summary>
    Public Class RadioGroup
        Inherits Panel

        Private _index As Integer = -1
        Private ReadOnly _buttons As New List(Of RadioButton)

        Public ReadOnly Property Properties As New RepositoryItemRadioGroup
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            Properties.Attach(Me)
            AddHandler Properties.Items.Changed, AddressOf Rebuild
        End Sub

        Private Sub Rebuild(sender As Object, e As EventArgs)
            For Each b In _buttons
                Controls.Remove(b)
                b.Dispose()
            Next
            _buttons.Clear()
            For Each item In Properties.Items
                Dim b As New RadioButton With {.Text = item.Description, .AutoSize = True, .Checked = _buttons.Count = _index}
                AddHandler b.CheckedChanged, AddressOf ButtonChanged
                _buttons.Add(b)
                Controls.Add(b)
            Next
            PerformLayout()
        End Sub

        Private Sub ButtonChanged(sender As Object, e As EventArgs)
            Dim b = CType(sender, RadioButton)
            If b.Checked Then SelectedIndex = _buttons.IndexOf(b)
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return _index
            End Get
            Set(value As Integer)
                If value = _index Then Return
                _index = value
                For i = 0 To _buttons.Count - 1
                    _buttons(i).Checked = i = value
                Next
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim x = 4
            For i = 0 To _buttons.Count - 1
                Dim b = _buttons(i)
                If Properties.ItemsLayout = RadioGroupItemsLayout.Flow Then
                    b.Location = New Point(x, (Height - b.Height) \ 2)
                    x += b.Width + 8
                Else
                    Dim h = Height / _buttons.Count
                    b.Location = New Point(4, CInt(h * i + (h - b.Height) / 2))
                End If
            Next
        End Sub
    End Class

    ''' <summary>Drop-down list over the entries of a repository item; EditValue is the value of the chosen entry.</summary>
    Public Class PopupBaseEdit
        Inherits ComboBox

        Private ReadOnly _item As RepositoryItem
        Private _value As Object
        Private _filling As Boolean

        Public Event EditValueChanged As EventHandler

        Friend Sub New(item As RepositoryItem)
            _item = item
            ' A DropDownList allows no typing, while a DevExpress ComboBoxEdit accepts typed text
            ' by default. A LookUpEdit here lists one text per entry; in DevExpress it drops down
            ' a grid built from its Columns.
            DropDownStyle = ComboBoxStyle.DropDownList
            item.Attach(Me)
            AddHandler item.Changed, AddressOf Fill
            Fill(Nothing, Nothing)
        End Sub

        Private Shared Function Same(a As Object, b As Object) As Boolean
            Return Object.Equals(a, b) OrElse (a IsNot Nothing AndAlso b IsNot Nothing AndAlso Convert.ToString(a) = Convert.ToString(b))
        End Function

        Private Sub Fill(sender As Object, e As EventArgs)
            Dim entries = _item.Entries().ToList()
            _filling = True
            Try
                If entries.Count <> Items.Count OrElse entries.Where(Function(en, i) en.Text <> Items(i).ToString() OrElse Not Same(en.Value, CType(Items(i), ListEntry).Value)).Any() Then
                    Items.Clear()
                    Items.AddRange(entries.ToArray())
                End If
                SelectedIndex = entries.FindIndex(Function(en) _value IsNot Nothing AndAlso Same(en.Value, _value))
                _item.ApplyTo(Me)
            Finally
                _filling = False
            End Try
        End Sub

        Protected Overrides Sub OnDropDown(e As EventArgs)
            Fill(Nothing, Nothing)
            MyBase.OnDropDown(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not _filling AndAlso SelectedIndex >= 0 Then EditValue = CType(SelectedItem, ListEntry).Value
        End Sub

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                If Object.Equals(value, _value) Then Return
                _value = value
                Fill(Nothing, Nothing)
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Public Class ComboBoxEdit
        Inherits PopupBaseEdit

        Public ReadOnly Property Properties As RepositoryItemComboBox

        Public Sub New()
            Me.New(New RepositoryItemComboBox)
        End Sub

        Friend Sub New(item As RepositoryItemComboBox)
            MyBase.New(item)
            Properties = item
        End Sub
    End Class

    Public Class ImageComboBoxEdit
        Inherits PopupBaseEdit

        Public ReadOnly Property Properties As RepositoryItemImageComboBox

        Public Sub New()
            Me.New(New RepositoryItemImageComboBox)
        End Sub

        Friend Sub New(item As RepositoryItemImageComboBox)
            MyBase.New(item)
            Properties = item
        End Sub
    End Class

    Public Class LookUpEdit
        Inherits PopupBaseEdit

        Public ReadOnly Property Properties As RepositoryItemLookUpEdit

        Public Sub New()
            Me.New(New RepositoryItemLookUpEdit)
        End Sub

        Friend Sub New(item As RepositoryItemLookUpEdit)
            MyBase.New(item)
            Properties = item
        End Sub
    End Class

    Public Class ProgressBarControl
        Inherits ProgressBar

        Public ReadOnly Property Properties As New RepositoryItemProgressBar

        Public Sub New()
            Properties.Attach(Me)
        End Sub
    End Class

    Public NotInheritable Class XtraMessageBox
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Function
    End Class

    Public NotInheritable Class WindowsFormsSettings
        Public Shared Property AllowAutoFilterConditionChange As DefaultBoolean
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        NoBorder
    End Enum

    Public Enum ButtonPredefines
        Combo
    End Enum

    Public Enum ProgressViewStyle
        Solid
    End Enum

    Public Class EditorButton
        Public Sub New(kind As ButtonPredefines)
        End Sub
    End Class

    Public Class RadioGroupItem
        ''' <summary>
        ''' The value is dropped, and RadioGroup here has no EditValue. In DevExpress, the chosen
        ''' item's value becomes the group's EditValue.
        ''' </summary>
        Public Sub New(value As Object, description As String)
            Me.Description = description
        End Sub

        Public Property Description As String
    End Class

    Public Class ImageComboBoxItem
        ''' <summary>
        ''' imageIndex is ignored, so entries show text only. A DevExpress ImageComboBoxEdit also
        ''' shows the image with that index from its image list.
        ''' </summary>
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
        End Sub

        Public Property Description As String
        Public Property Value As Object
    End Class

    Public Class LookUpColumnInfo
        Public Property FieldName As String
        Public Property Caption As String
        Public Property Width As Integer
        Public Property Visible As Boolean = True
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits ItemCollection(Of LookUpColumnInfo)

        Default Public Overloads ReadOnly Property Item(fieldName As String) As LookUpColumnInfo
            Get
                Return Me.FirstOrDefault(Function(c) c.FieldName = fieldName)
            End Get
        End Property
    End Class

End Namespace
