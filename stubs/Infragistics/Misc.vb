' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): the group box,
' button and label of Infragistics.Win.Misc, built on their WinForms counterparts.
Imports System.ComponentModel

Namespace Infragistics.Win.Misc

    Public Enum GroupBoxViewStyle
        [Default]
        Office2003
        Office2007
    End Enum

    Public Enum GroupBoxBorderStyle
        [Default]
        RoundedSolidVertical1
    End Enum

    ''' <summary>A group box; its Text is its header.</summary>
    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Property ViewStyle As GroupBoxViewStyle
        Public Property BorderStyle As GroupBoxBorderStyle
        Public Property Appearance As Appearance
        Public Property HeaderAppearance As Appearance

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A push button; as a WinForms button it raises Click and honours DialogResult.</summary>
    Public Class UltraButton
        Inherits Button

        Private oAppearance As Appearance

        Public Property ButtonStyle As UIElementButtonStyle
        Public Property UseOsThemes As DefaultableBoolean

        Public Property Appearance As Appearance
            Get
                Return oAppearance
            End Get
            Set(ByVal value As Appearance)
                oAppearance = value
                If value IsNot Nothing Then
                    Me.Image = TryCast(value.Image, Image)
                    Me.ImageAlign = ContentAlignment.MiddleLeft
                End If
            End Set
        End Property
    End Class

    Public Class UltraLabel
        Inherits Label

        Private oAppearance As Appearance

        Public Property Appearance As Appearance
            Get
                Return oAppearance
            End Get
            Set(ByVal value As Appearance)
                oAppearance = value
                If value IsNot Nothing AndAlso Not value.ForeColor.IsEmpty Then Me.ForeColor = value.ForeColor
            End Set
        End Property
    End Class

End Namespace
