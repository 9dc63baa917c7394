' Stand-in for DevExpress.XtraBars and DevExpress.XtraBars.Ribbon (DevExpress WinForms), not the real library: written from its callers in this repository.
' Bars, the ribbon and the status bar are ToolStrips; each link of a bar item becomes a ToolStripItem that follows the item.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraBars

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Enum BarItemLinkAlignment
        [Default]
        Right
    End Enum

    Public Enum BarItemPaintStyle
        CaptionGlyph
    End Enum

    Public Enum BarButtonStyle
        DropDown
    End Enum

    ''' <summary>Same numbers as DockStyle.</summary>
    Public Enum BarDockStyle
        Top = 1
    End Enum

    <Flags>
    Public Enum BarLinkUserDefines
        Width = 2
    End Enum

    Public Enum MenuDrawMode
        LargeImagesText
    End Enum

    Public Class ItemClickEventArgs
        Inherits EventArgs

        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item
            Me.Link = link
        End Sub

        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class BarItemLink
        Friend ReadOnly Width As Integer

        Friend Sub New(item As BarItem, beginGroup As Boolean, width As Integer)
            Me.Item = item
            Me.BeginGroup = beginGroup
            Me.Width = width
        End Sub

        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
    End Class

    Public Class BarItemLinkCollection
        Inherits Collection(Of BarItemLink)

        Friend Added As Action(Of BarItemLink)

        Public Overloads Function Add(item As BarItem) As BarItemLink
            Return Add(item, False)
        End Function

        Public Overloads Function Add(item As BarItem, beginGroup As Boolean) As BarItemLink
            Dim link As New BarItemLink(item, beginGroup, 0)
            Add(link)
            If Added IsNot Nothing Then Added(link)
            Return link
        End Function
    End Class

    Friend Module Links
        Friend Sub AddLink(items As ToolStripItemCollection, link As BarItemLink, Optional inMenu As Boolean = False)
            If link.BeginGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator())
            items.Add(link.Item.MakeTool(link, inMenu))
        End Sub
    End Module

    ''' <summary>A command; every ToolStripItem made for its links shows its caption, glyph, state and raises ItemClick.</summary>
    Public Class BarItem
        Inherits Component

        Private ReadOnly _tools As New List(Of ToolStripItem)
        Private _caption As String
        Private _enabled As Boolean = True
        Private _visibility As BarItemVisibility
        Private _glyph As Image
        Private _largeGlyph As Image
        Private _hint As String

        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property Alignment As BarItemLinkAlignment
        Public Property PaintStyle As BarItemPaintStyle
        Public Property RibbonStyle As RibbonItemStyles

        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                Sync()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Sync()
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return _visibility
            End Get
            Set(value As BarItemVisibility)
                _visibility = value
                Sync()
            End Set
        End Property

        Public Property Glyph As Image
            Get
                Return _glyph
            End Get
            Set(value As Image)
                _glyph = value
                Sync()
            End Set
        End Property

        Public Property LargeGlyph As Image
            Get
                Return _largeGlyph
            End Get
            Set(value As Image)
                _largeGlyph = value
                Sync()
            End Set
        End Property

        Public Property Hint As String
            Get
                Return _hint
            End Get
            Set(value As String)
                _hint = value
                Sync()
            End Set
        End Property

        Friend Overridable Function CreateTool(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Return If(inMenu, New ToolStripMenuItem(), New ToolStripButton())
        End Function

        Friend Function MakeTool(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Dim t = CreateTool(link, inMenu)
            AddHandler t.Click, Sub(s, e) RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, link))
            _tools.Add(t)
            Sync(t)
            Return t
        End Function

        Private Sub Sync()
            For Each t In _tools
                Sync(t)
            Next
        End Sub

        Private Sub Sync(t As ToolStripItem)
            If Not TypeOf t Is ToolStripControlHost Then t.Text = _caption
            t.Enabled = _enabled
            t.Available = _visibility = BarItemVisibility.Always OrElse _visibility = BarItemVisibility.OnlyInRuntime
            t.ToolTipText = _hint
            ' Glyph is shown whenever it is set, even for items styled Large. In DevExpress, a
            ' large ribbon item shows LargeGlyph.
            t.Image = If(_glyph, _largeGlyph)
            If Alignment = BarItemLinkAlignment.Right Then t.Alignment = ToolStripItemAlignment.Right
            If (RibbonStyle And RibbonItemStyles.Large) <> 0 Then
                t.TextImageRelation = TextImageRelation.ImageAboveText
                t.ImageScaling = ToolStripItemImageScaling.None
            End If
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem

        ''' <summary>
        ''' ButtonStyle, ActAsDropDown and DropDownControl are stored but never read here, so the
        ''' tool is a plain button with no drop-down part. In DevExpress, a DropDown-style button
        ''' has an arrow that opens its drop-down control.
        ''' </summary>
        Public Property ButtonStyle As BarButtonStyle
        Public Property ActAsDropDown As Boolean
        Public Property DropDownControl As Component
    End Class

    Public Class BarStaticItem
        Inherits BarItem

        Friend Overrides Function CreateTool(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Return New ToolStripLabel()
        End Function
    End Class

    Public Class RibbonGalleryBarItem
        Inherits BarItem
    End Class

    ''' <summary>Shows an editor built from Edit; EditValue follows the editor and the editor follows EditValue.</summary>
    Public Class BarEditItem
        Inherits BarItem

        Private _value As Object
        Private ReadOnly _editors As New List(Of PopupBaseEdit)

        Public Property Edit As RepositoryItem
        Public Property EditWidth As Integer = 100
        Public Event EditValueChanged As EventHandler

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                If Object.Equals(value, _value) Then Return
                _value = value
                For Each ed In _editors
                    ed.EditValue = value
                Next
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Overrides Function CreateTool(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Dim ed = If(Edit Is Nothing, Nothing, Edit.CreateEditor())
            If ed Is Nothing Then Return New ToolStripLabel()
            ed.EditValue = _value
            ed.Width = If(link.Width > 0, link.Width, EditWidth)
            AddHandler ed.EditValueChanged, Sub(s, e) EditValue = ed.EditValue
            _editors.Add(ed)
            Return New ToolStripControlHost(ed) With {.AutoSize = False, .Size = ed.Size}
        End Function
    End Class

    Public Class LinkPersistInfo
        Friend ReadOnly Link As BarItemLink

        Public Sub New(item As BarItem)
            Me.New(item, False)
        End Sub

        Public Sub New(item As BarItem, beginGroup As Boolean)
            Link = New BarItemLink(item, beginGroup, 0)
        End Sub

        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, caption As String, beginGroup As Boolean, visible As Boolean, mostRecentlyUsed As Boolean, width As Integer)
            Link = New BarItemLink(item, beginGroup, If((userDefine And BarLinkUserDefines.Width) <> 0, width, 0))
        End Sub
    End Class

    Public Class BarOptions
        Public Property MultiLine As Boolean
        Public Property UseWholeRow As Boolean
    End Class

    Public Class Bar
        Inherits Component

        Public Property BarName As String
        Public Property Text As String
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle
        Public Property FloatLocation As Point
        Public Property FloatSize As Size
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public ReadOnly Property OptionsBar As New BarOptions
    End Class

    Public Class BarDockControl
        Inherits Panel

        Public Property Manager As BarManager
    End Class

    ''' <summary>At EndInit each bar with links becomes a ToolStrip in the dock control on its side.</summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public Property Form As Control
        Public Property MainMenu As Bar
        Public Property MaxItemId As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' This stub builds the strips once, from the bars present at this moment. Bars or links
        ''' added later never appear, and DockCol, the float settings and OptionsBar are ignored.
        ''' DevExpress shows bars added at run time and uses these settings to place and lay out
        ''' each bar.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each bar In Bars.OrderBy(Function(b) b.DockRow)
                Dim dock = DockControls.FirstOrDefault(Function(d) d.Dock = CType(bar.DockStyle, DockStyle))
                If dock Is Nothing OrElse bar.LinksPersistInfo.Count = 0 Then Continue For
                Dim strip As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden, .Text = bar.Text}
                For Each info In bar.LinksPersistInfo
                    AddLink(strip.Items, info.Link)
                Next
                dock.Controls.Add(strip)
                dock.Height = dock.Controls.Cast(Of Control).Sum(Function(c) c.Height)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    <Flags>
    Public Enum RibbonItemStyles
        Large = 1
    End Enum

    Public Enum RibbonControlStyle
        Office2007
        Office2010
    End Enum

    Public Enum RibbonPageGroupItemsLayout
        OneRow
    End Enum

    Public Enum RibbonPageGroupState
        Expanded
    End Enum

    Public Class RibbonForm
        Inherits XtraForm

        Protected Overridable ReadOnly Property SupportAdvancedTitlePainting As Boolean
            Get
                Return True
            End Get
        End Property

        Public Property Ribbon As RibbonControl
        Public Property StatusBar As RibbonStatusBar
    End Class

    Public Class RibbonPage
        Inherits Component

        Public Property Name As String
        Public Property Text As String
        Public ReadOnly Property Groups As New List(Of RibbonPageGroup)
    End Class

    Public Class RibbonPageGroup
        Inherits Component

        Public Property Name As String
        Public Property Text As String
        Public Property AllowTextClipping As Boolean = True
        Public Property CaptionButtonVisible As DefaultBoolean
        Public Property ItemsLayout As RibbonPageGroupItemsLayout
        Public Property State As RibbonPageGroupState
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
    End Class

    Public Class ApplicationMenu
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Name As String
        Public Property MenuDrawMode As MenuDrawMode
        Public Property Ribbon As RibbonControl
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GalleryDropDown
        Inherits Component

        Public Property Ribbon As RibbonControl
    End Class

    Public Class RibbonQuickAccessToolbar
        Public Property ShowCustomizeItem As Boolean = True
    End Class

    Public Class RibbonStatusBar
        Inherits ToolStrip

        Public Property Ribbon As RibbonControl
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection

        Public Sub New()
            MyBase.New()
            GripStyle = ToolStripGripStyle.Hidden
            ' Only the Add(item) overloads reach the strip. Links removed from or cleared out of
            ' ItemLinks keep their tools on the status bar in this stub, while in DevExpress a
            ' removed link disappears.
            ItemLinks.Added = Sub(link) AddLink(Items, link)
        End Sub
    End Class

    ''' <summary>A strip with the application menu and the quick toolbar over one tab per page; each page shows its groups' links.</summary>
    Public Class RibbonControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _tabs As New TabControl With {.Dock = DockStyle.Fill}
        Private ReadOnly _top As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        Private ReadOnly _appButton As New ToolStripDropDownButton With {.AutoToolTip = False}
        Private _caption As String
        Private _built As Boolean

        Public Sub New()
            Dock = DockStyle.Top
            Controls.Add(_tabs)
            Controls.Add(_top)
        End Sub

        Public ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property Pages As New List(Of RibbonPage)
        Public ReadOnly Property QuickToolbarItemLinks As New BarItemLinkCollection
        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public ReadOnly Property ExpandCollapseItem As New BarButtonItem
        Public ReadOnly Property SearchEditItem As New BarButtonItem
        Public ReadOnly Property Toolbar As New RibbonQuickAccessToolbar
        Public Property ShowToolbarCustomizeItem As Boolean = True
        Public Property MaxItemId As Integer
        Public Property RibbonStyle As RibbonControlStyle
        Public Property StatusBar As RibbonStatusBar
        Public Property ApplicationButtonDropDownControl As Component
        Public Property ApplicationButtonText As String

        ''' <summary>Shown as the window title.</summary>
        Public Property ApplicationCaption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                Dim form = FindForm()
                If form IsNot Nothing Then form.Text = value
            End Set
        End Property

        Public Property ApplicationIcon As Image
            Get
                Return _appButton.Image
            End Get
            Set(value As Image)
                _appButton.Image = value
            End Set
        End Property

        Public Property SelectedPage As RibbonPage
            Get
                Dim i = _tabs.SelectedIndex
                Return If(i >= 0 AndAlso i < Pages.Count, Pages(i), Nothing)
            End Get
            Set(value As RibbonPage)
                ForceInitialize()
                _tabs.SelectedIndex = Pages.IndexOf(value)
            End Set
        End Property

        ''' <summary>
        ''' The _built flag makes the build run once. Pages, groups or links added after the first
        ''' call, or after EndInit, never appear in this stub, while DevExpress shows them when they
        ''' are added.
        ''' </summary>
        Public Sub ForceInitialize()
            If _built Then Return
            _built = True
            Dim menu = TryCast(ApplicationButtonDropDownControl, ApplicationMenu)
            If menu IsNot Nothing Then
                _appButton.Text = If(ApplicationButtonText, "Archivo")
                For Each link In menu.ItemLinks
                    AddLink(_appButton.DropDownItems, link, True)
                Next
                _top.Items.Add(_appButton)
            End If
            ' Toolbar.ShowCustomizeItem and ShowToolbarCustomizeItem are ignored, so the quick
            ' toolbar never gets a customize drop-down. In DevExpress, that drop-down is shown by
            ' default.
            For Each link In QuickToolbarItemLinks
                AddLink(_top.Items, link)
            Next
            For Each page In Pages
                Dim strip As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden}
                For Each group In page.Groups
                    ' Groups are only split by separators, and their Text, AllowTextClipping and
                    ' CaptionButtonVisible are ignored. A DevExpress ribbon draws each group as a
                    ' captioned box.
                    If strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator())
                    For Each link In group.ItemLinks
                        AddLink(strip.Items, link)
                    Next
                Next
                Dim tab As New TabPage(page.Text)
                tab.Controls.Add(strip)
                _tabs.TabPages.Add(tab)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ForceInitialize()
        End Sub
    End Class

End Namespace
