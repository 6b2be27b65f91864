' Stand-in for the vendor's core WinForms library (namespace Infragistics.Win): appearances, value lists,
' UI elements and the shared enums, as 006's screens and designers call them.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Infragistics.Win

    ''' <summary>
    ''' Gives the vendor's appearance, value-list and hit-test types in simplified form. Appearance
    ''' raises a Friend Changed event when its colours, image or underline are set, and it forwards
    ''' changes from its FontData. A value list's items collection raises Changed on every insert,
    ''' remove or clear. FindText maps a stored value back to its display text.
    ''' </summary>
    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        None
        Solid
        Dotted
    End Enum

    Public Enum GradientStyle
        [Default] = 0
        None
        Vertical
        Horizontal
        ForwardDiagonal
        Elliptical
        VerticalReflected
    End Enum

    Public Enum GradientAlignment
        [Default] = 0
        Element
    End Enum

    Public Enum TextTrimming
        [Default] = 0
        EllipsisCharacter
    End Enum

    Public Enum HeaderStyle
        [Default] = 0
        WindowsXPCommand
    End Enum

    Public Enum HAlign
        [Default] = 0
        Left
        Center
        Right
    End Enum

    ''' <summary>Font settings of an appearance.</summary>
    Public Class FontData
        Friend Event Changed As EventHandler
        ''' <summary>
        ''' Only the underline setting exists here, whereas the vendor's FontData also carries bold,
        ''' italic, font name and size.
        ''' </summary>
        Private m_Underline As DefaultableBoolean

        Public Property Underline As DefaultableBoolean
            Get
                Return m_Underline
            End Get
            Set(value As DefaultableBoolean)
                m_Underline = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property UnderlineAsString As String
            Get
                Return m_Underline.ToString()
            End Get
            Set(value As String)
                Underline = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property
    End Class

    ''' <summary>Colours, image and text settings; the controls apply colours, image and underline.</summary>
    Public Class Appearance
        Friend Event Changed As EventHandler
        Private m_ForeColor As Color
        Private m_BackColor As Color
        Private m_Image As Object
        Private ReadOnly m_FontData As New FontData

        Public Sub New()
            AddHandler m_FontData.Changed, Sub(s, e) RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property ForeColor As Color
            Get
                Return m_ForeColor
            End Get
            Set(value As Color)
                m_ForeColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return m_BackColor
            End Get
            Set(value As Color)
                m_BackColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Image As Object
            Get
                Return m_Image
            End Get
            Set(value As Object)
                m_Image = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property FontData As FontData
            Get
                Return m_FontData
            End Get
        End Property

        ''' <summary>
        ''' These are only stored and raise no Changed when set, whereas the vendor's controls draw
        ''' gradients, borders, alignment and trimming from them.
        ''' </summary>
        Public Property BackColor2 As Color
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackGradientStyle As GradientStyle
        Public Property BorderColor As Color
        Public Property ImageHAlign As HAlign
        Public Property TextHAlignAsString As String
        Public Property TextVAlignAsString As String
        Public Property TextTrimming As TextTrimming

        ''' <summary>The image as a drawable picture, or Nothing.</summary>
        Friend Function GetImage() As Image
            Return TryCast(m_Image, Image)
        End Function
    End Class

    ''' <summary>One entry of a value list: the stored value and the text shown for it.</summary>
    Public Class ValueListItem
        Public Sub New()
        End Sub

        Public Sub New(dataValue As Object, displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub

        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Class ValueListItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)
        Friend Event Changed As EventHandler

        Public Overloads Function Add(dataValue As Object, displayText As String) As ValueListItem
            Dim vli As New ValueListItem(dataValue, displayText)
            Add(vli)
            Return vli
        End Function

        Public Sub AddRange(items As ValueListItem())
            For Each vli In items
                Add(vli)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ValueListItem)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>A list of values with display texts, used by grid columns and combo tools.</summary>
    Public Class ValueList
        Private ReadOnly m_Items As New ValueListItemsCollection

        Public Sub New()
        End Sub

        Public Sub New(contextID As Integer)
        End Sub

        Public Property Key As String

        Public ReadOnly Property ValueListItems As ValueListItemsCollection
            Get
                Return m_Items
            End Get
        End Property

        ''' <summary>The display text of the item holding the value, or Nothing.</summary>
        Friend Function FindText(value As Object) As String
            For Each vli In m_Items
                If Object.Equals(vli.DataValue, value) Then Return vli.DisplayText
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>The value lists of a grid layout, by key.</summary>
    Public Class ValueListsCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, ValueList)

        Protected Overrides Function GetKeyForItem(item As ValueList) As String
            Return item.Key
        End Function

        Public Overloads Function Add(key As String) As ValueList
            Dim vl As New ValueList With {.Key = key}
            Add(vl)
            Return vl
        End Function

        Public Function Exists(key As String) As Boolean
            Return Contains(key)
        End Function
    End Class

    ''' <summary>A region of a control under a point; GetContext gives the object it shows.</summary>
    Public Class UIElement
        Private ReadOnly m_Context As Object

        Friend Sub New(context As Object)
            m_Context = context
        End Sub

        Public Function GetContext(type As Type) As Object
            If m_Context IsNot Nothing AndAlso type.IsInstanceOfType(m_Context) Then Return m_Context
            Return Nothing
        End Function
    End Class

    ''' <summary>The root element of a control, for hit tests.</summary>
    Public MustInherit Class ControlUIElementBase
        Inherits UIElement

        Protected Sub New()
            MyBase.New(Nothing)
        End Sub

        Public MustOverride Function ElementFromPoint(point As Point) As UIElement
    End Class

    ''' <summary>An editor that shows a cell's value (an image or its bytes) as a picture.</summary>
    Public Class EmbeddableImageRenderer
    End Class

End Namespace
