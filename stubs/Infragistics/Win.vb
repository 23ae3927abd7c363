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
    End Enum

    ''' <summary>How a control looks; the controls read Image, ForeColor and BackColor from it.</summary>
    Public Class Appearance
        Public Property Image As Object
        Public Property ForeColor As Color
        Public Property BackColor As Color
    End Class

End Namespace
