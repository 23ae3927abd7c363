' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): the spell
' checker of Infragistics.Win.UltraWinSpellChecker.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinSpellChecker

    Public Class UltraSpellChecker
        Inherits Component
        Implements ISupportInitialize

        Public Event SpellChecked(ByVal sender As Object, ByVal e As SpellCheckedEventArgs)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Property ContainingControl As ContainerControl

        Public Sub ShowSpellCheckDialog(ByVal Owner As IWin32Window, ByVal Editor As Control)
            RaiseEvent SpellChecked(Me, New SpellCheckedEventArgs(Editor.Text))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SpellCheckedEventArgs
        Inherits EventArgs

        Private ReadOnly sText As String

        Public Sub New(ByVal Text As String)
            sText = Text
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return sText
            End Get
        End Property
    End Class

End Namespace
