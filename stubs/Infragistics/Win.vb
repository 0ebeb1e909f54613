' Stand-in for the Infragistics WinForms control suite, which no registry serves: the shared types of
' Infragistics.Win (appearances and the enumerations the designers set), the grid-bag constraint, the
' application styling loader and a keyed collection, with only the members this program uses. The
' values are kept; colours and images are drawn where plain Windows Forms can.
Namespace Infragistics.Win
    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
        Solid
        Dotted
        Etched
    End Enum

    Public Enum AutoCompleteMode
        [Default]
        Append
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
    End Enum

    Public Enum GradientStyle
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
    End Enum

    Public Class Appearance
        Public Property Image As Object
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property ForeColor As Color
        Public Property BorderColor As Color
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackGradientStyle As GradientStyle
        Public Property TextHAlignAsString As String
        Public Property TextTrimming As TextTrimming
    End Class
End Namespace

Namespace Infragistics.Win.Layout
    Public Enum FillType
        None
        Both
    End Enum

    Public Class GridBagConstraint
        Public Property Fill As FillType
    End Class
End Namespace

Namespace Infragistics.Win.AppStyling
    Public Class StyleManager
        ''' <summary>Loads an application style library; the stand-in draws nothing differently.</summary>
        Public Shared Sub Load(ByVal fileName As String)
        End Sub
    End Class
End Namespace

Namespace Infragistics.Shared
    ''' <summary>Items found by key or by position, filled by the designers' AddRange.</summary>
    Public Class KeyedList(Of T)
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, T)

        Private ReadOnly m_keyOf As Func(Of T, String)

        Public Sub New(ByVal keyOf As Func(Of T, String))
            m_keyOf = keyOf
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As T) As String
            Return m_keyOf(item)
        End Function

        Public Sub AddRange(ByVal items As IEnumerable)
            For Each item As T In items
                Add(item)
            Next
        End Sub
    End Class
End Namespace
