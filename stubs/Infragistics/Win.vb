' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): shared types of
' Infragistics.Win that the designers set. Look-only settings are plain properties.

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum UIElementButtonStyle
        [Default]
        VisualStudio2005Button
        VistaButton
        ButtonSoft
        Borderless
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
    End Enum

    Public Enum Alpha
        [Default]
        Opaque
        Transparent
        UseAlphaLevel
    End Enum

    Public Enum GradientStyle
        [Default]
        None
        Vertical
    End Enum

    Public Enum BackHatchStyle
        [Default]
        None
    End Enum

    Public Enum ImageBackgroundStyle
        [Default]
        Stretched
        Tiled
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
        XPThemed
    End Enum

    Public Class ImageBackgroundStretchMargins
        ''' <summary>
        ''' The four margins are dropped in this stub, so the object carries no values. Infragistics
        ''' keeps them in the margins object's Left, Top, Right and Bottom.
        ''' </summary>
        Public Sub New(ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer)
        End Sub
    End Class

    ''' <summary>How a control or a piece of text looks; the controls read Image, colours and FontData.</summary>
    Public Class Appearance
        Private ReadOnly oFontData As New FontData

        Public Property Image As Object
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackColorDisabled As Color
        Public Property BackColorDisabled2 As Color
        Public Property BackColorAlpha As Alpha
        Public Property BackGradientStyle As GradientStyle
        Public Property BackHatchStyle As BackHatchStyle
        Public Property BorderColor As Color
        Public Property ImageBackground As Image
        Public Property ImageBackgroundAlpha As Alpha
        Public Property ImageBackgroundStretchMargins As ImageBackgroundStretchMargins
        Public Property ImageBackgroundStyle As ImageBackgroundStyle
        Public Property TextHAlignAsString As String
        Public Property ThemedElementAlpha As Alpha

        Public ReadOnly Property FontData As FontData
            Get
                Return oFontData
            End Get
        End Property
    End Class

    Public Class FontData
        Public Property Name As String
        Public Property SizeInPoints As Single
        Public Property BoldAsString As String
        Public Property Bold As DefaultableBoolean
        Public Property Italic As DefaultableBoolean
        Public Property Underline As DefaultableBoolean
    End Class

    ''' <summary>Items to pick from, each a value shown by its text.</summary>
    Public Class ValueList
        Private ReadOnly oItems As New ValueListItemsCollection

        Public Sub New(ByVal Key As Integer)
        End Sub

        Public ReadOnly Property ValueListItems As ValueListItemsCollection
            Get
                Return oItems
            End Get
        End Property
    End Class

    Public Class ValueListItemsCollection
        Inherits Collections.Generic.List(Of ValueListItem)
    End Class

    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Enum Office2007ColorScheme
        Blue
        Black
        Silver
    End Enum

    Public Class Office2007ColorTable
        Public Shared Property ColorScheme As Office2007ColorScheme
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinScrollBar

    Public Class ScrollBarLook
        Public Property Appearance As Appearance
        Public Property AppearanceHorizontal As Appearance
        Public Property AppearanceVertical As Appearance
        Public Property TrackAppearanceHorizontal As Appearance
        Public Property TrackAppearanceVertical As Appearance
    End Class

End Namespace
