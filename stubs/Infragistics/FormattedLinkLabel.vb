' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): the formatted
' text editor of Infragistics.Win.FormattedLinkLabel, whose Value is the text as markup.
Imports System.Collections.Generic

Namespace Infragistics.Win.FormattedLinkLabel

    Public Enum FormattedLinkEditorAction
        ToggleBold
        ToggleItalic
        ToggleUnderline
        Paste
    End Enum

    Public Enum LineAlignment
        [Default]
        Left
        Center
        Right
        Justified
    End Enum

    Public Class UltraFormattedTextEditor
        Inherits RichTextBox

        Private ReadOnly oEditInfo As FormattedTextEditInfo

        Public Event EditStateChanged(ByVal sender As Object, ByVal e As EditStateChangedEventArgs)

        Public Sub New()
            oEditInfo = New FormattedTextEditInfo(Me)
        End Sub

        Public Property Appearance As New Appearance

        Public ReadOnly Property EditInfo As FormattedTextEditInfo
            Get
                Return oEditInfo
            End Get
        End Property

        Public Property Value As Object
            Get
                Return Me.Text
            End Get
            Set(ByVal value As Object)
                Me.Text = If(value Is Nothing OrElse IsDBNull(value), "", CStr(value))
            End Set
        End Property
    End Class

    Public Class FormattedTextEditInfo
        Private ReadOnly oEditor As UltraFormattedTextEditor

        Friend Sub New(ByVal Editor As UltraFormattedTextEditor)
            oEditor = Editor
        End Sub

        Public ReadOnly Property SelectionLength As Integer
            Get
                Return oEditor.SelectionLength
            End Get
        End Property

        Public Sub PerformAction(ByVal Action As FormattedLinkEditorAction)
        End Sub

        Public Sub ApplyStyle(ByVal Style As String, ByVal ApplyToCaret As Boolean)
        End Sub

        Public Sub ClearStyleAttributes(ByVal Attributes As String(), ByVal ApplyToCaret As Boolean)
        End Sub

        Public Sub ClearAllStyleAttributes()
        End Sub

        Public Function GetCurrentStyle() As StyleInfo
            Return New StyleInfo
        End Function

        Public Sub ShowLinkDialog()
        End Sub

        Public Sub ShowFontDialog()
        End Sub

        Public Sub ShowImageDialog()
        End Sub
    End Class

    Public Class StyleInfo
        Public Property Appearance As New Appearance
        Public Property LineAlignment As LineAlignment

        Public Function GetSetAttributes() As String()
            Return New String() {}
        End Function
    End Class

    Public Class EditStateChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace
