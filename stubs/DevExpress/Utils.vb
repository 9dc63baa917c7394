' Stand-in for DevExpress.Utils (DevExpress WinForms), not the real library: written from its callers in this repository.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices

Namespace DevExpress.Utils

    ''' <summary>
    ''' This stub has no True member, while DevExpress's DefaultBoolean also has True.
    ''' </summary>
    Public Enum DefaultBoolean
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum HorzAlignment
        Near = 1
        Center = 2
    End Enum

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
    End Class

    ''' <summary>Font and colours of a control; when attached to a control they are applied to it.</summary>
    Public Class AppearanceObject
        Private _owner As Control
        Private _font As Font
        Private _fore As Color
        Private _back As Color

        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions

        Friend Sub Attach(owner As Control)
            _owner = owner
            Apply()
        End Sub

        ''' <summary>
        ''' The font and colours reach the owner whatever the Options flags say, and setting them
        ''' leaves the Use flags unchanged. In DevExpress, UseFont, UseForeColor and UseBackColor
        ''' decide whether each value is applied, and setting ForeColor switches UseForeColor on.
        ''' </summary>
        Private Sub Apply()
            If _owner Is Nothing Then Return
            If _font IsNot Nothing Then _owner.Font = _font
            If Not _fore.IsEmpty Then _owner.ForeColor = _fore
            If Not _back.IsEmpty Then _owner.BackColor = _back
        End Sub

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                Apply()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value
                Apply()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                _back = value
                Apply()
            End Set
        End Property
    End Class

    Public Class HyperlinkClickEventArgs
        Inherits EventArgs
        Public Property Link As String
    End Class

    Public Delegate Sub HyperlinkClickEventHandler(sender As Object, e As HyperlinkClickEventArgs)

    ''' <summary>List used by the editors' Items/Columns; tells its owner when it changes.</summary>
    Public Class ItemCollection(Of T)
        Inherits Collection(Of T)

        Friend Event Changed As EventHandler

        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            OnChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            OnChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            OnChanged()
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Extensions

    Public Module CollectionExtensions
        <Extension>
        Public Sub ForEach(Of T)(source As IEnumerable(Of T), action As Action(Of T))
            For Each item In source
                action(item)
            Next
        End Sub
    End Module

End Namespace
