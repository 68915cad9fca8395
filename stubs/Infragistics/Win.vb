' Stand-in for the Infragistics WinForms core (namespace Infragistics.Win): Appearance, ValueList and the
' enums the designer files set. Appearance settings are kept and mostly ignored; a ValueList item's
' DisplayText and Image are shown by the grid stand-in.
Imports System.Drawing

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        None = 1
        Solid = 2
        Dotted = 3
    End Enum

    Public Enum EmbeddableElementDisplayStyle
        [Default] = 0
        Standard = 1
        Office2003 = 2
        VisualStudio2005 = 3
        Office2007 = 4
    End Enum

    Public Enum GradientStyle
        [Default] = 0
        None = 1
        Vertical = 2
        Horizontal = 3
    End Enum

    Public Enum GradientAlignment
        [Default] = 0
        Element = 1
    End Enum

    Public Enum BackHatchStyle
        [Default] = 0
        None = 1
    End Enum

    Public Enum TextPlacement
        [Default] = 0
        Left = 1
        Right = 2
        BelowImage = 3
        RightOfImage = 4
        South = 5
        East = 6
        VerticalCenterOfChild = 7
    End Enum

    Public Enum HeaderStyle
        [Default] = 0
        Standard = 1
        WindowsXPCommand = 2
    End Enum

    Public Enum HAlign
        [Default] = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Enum VAlign
        [Default] = 0
        Top = 1
        Middle = 2
        Bottom = 3
    End Enum

    Public Enum Alpha
        [Default] = 0
        Transparent = 2
    End Enum

    Public Enum TextTrimming
        [Default] = 0
        None = 1
        EllipsisCharacter = 2
    End Enum

    Public Enum ValueListDisplayStyle
        [Default] = 0
        DisplayText = 1
        Picture = 2
        DisplayTextAndPictureAlignedWithDisplayStyle = 3
    End Enum

    Public Class FontData
        Public Property Bold As DefaultableBoolean
        Public Property SizeInPoints As Single
    End Class

    ''' <summary>Look of an element: kept, mostly not drawn.</summary>
    Public Class Appearance
        Public Property Image As Object
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BorderColor As Color
        Public Property BorderAlpha As Alpha
        Public Property ThemedElementAlpha As Alpha
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackHatchStyle As BackHatchStyle
        Public Property TextHAlignAsString As String
        Public Property TextTrimming As TextTrimming
        Public ReadOnly Property FontData As New FontData
    End Class

    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String
        Public ReadOnly Property Appearance As New Appearance
    End Class

    Public Class ValueListItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)

        Public Overloads Function Add(ByVal dataValue As Object, Optional ByVal displayText As String = Nothing) As ValueListItem
            Dim item As New ValueListItem With {.DataValue = dataValue, .DisplayText = displayText}
            MyBase.Add(item)
            Return item
        End Function
    End Class

    ''' <summary>Maps a column's values to display text or a picture.</summary>
    Public Class ValueList
        Public Property Key As String
        Public Property DisplayStyle As ValueListDisplayStyle
        Public ReadOnly Property ValueListItems As New ValueListItemsCollection

        Public Function Find(ByVal value As Object) As ValueListItem
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
            For Each item As ValueListItem In ValueListItems
                If item.DataValue IsNot Nothing AndAlso Object.Equals(item.DataValue.ToString, value.ToString) Then Return item
                If item.DataValue IsNot Nothing AndAlso IsNumeric(item.DataValue) AndAlso IsNumeric(value) AndAlso CDbl(item.DataValue) = CDbl(value) Then Return item
            Next
            Return Nothing
        End Function
    End Class

    Public Class ValueListsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueList)

        Public Overloads Function Add(ByVal key As String) As ValueList
            For Each vl As ValueList In Me
                If vl.Key = key Then Return vl
            Next
            Dim list As New ValueList With {.Key = key}
            MyBase.Add(list)
            Return list
        End Function
    End Class

    ''' <summary>The element under the mouse. The stand-in has one element per grid, so the element last
    ''' entered is the grid's own, never a scroll bar.</summary>
    Public Class UIElement
        Public ReadOnly Property LastElementEntered As UIElement
            Get
                ' This stub never gives Nothing and never a child element, whereas Infragistics
                ' gives the deepest element the mouse last entered, which can be Nothing.
                Return Me
            End Get
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.AppStyling
    ''' <summary>Loads a visual style library; the stand-in draws plain WinForms, so it does nothing.</summary>
    Public Class StyleManager
        Public Shared Sub Load(ByVal fileName As String)
        End Sub
    End Class
End Namespace

Namespace Infragistics.Win.Printing
    Public Class PreviewSettings
        Public Property Zoom As Double = 1.0
    End Class

    ''' <summary>Print preview window.</summary>
    Public Class UltraPrintPreviewDialog
        Inherits System.Windows.Forms.PrintPreviewDialog

        Private _settings As New PreviewSettings
        Public ReadOnly Property PreviewSettings As PreviewSettings
            Get
                Return _settings
            End Get
        End Property
        Public Property ThumbnailAreaVisible As Boolean

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            PrintPreviewControl.Zoom = _settings.Zoom
        End Sub
    End Class
End Namespace
