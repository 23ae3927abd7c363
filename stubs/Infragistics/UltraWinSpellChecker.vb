' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): the spell
' checker of Infragistics.Win.UltraWinSpellChecker.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports Infragistics.Win.FormattedLinkLabel

Namespace Infragistics.Win.UltraWinSpellChecker

    Public Class UltraSpellChecker
        Inherits Component
        Implements ISupportInitialize

        Public Event SpellChecked(ByVal sender As Object, ByVal e As SpellCheckedEventArgs)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Property ContainingControl As ContainerControl

        ' Debian's wamerican word list.
        Private Const WORD_LIST As String = "/usr/share/dict/american-english"
        Private Shared oWords As HashSet(Of String)

        ''' <summary>Lists the words of the editor's text that the word list lacks, then tells the text checked.</summary>
        Public Sub ShowSpellCheckDialog(ByVal Owner As IWin32Window, ByVal Editor As Control)
            If oWords Is Nothing Then oWords = New HashSet(Of String)(File.ReadLines(WORD_LIST))
            ' A word at a sentence's start is capitalised though the list holds it in lower case.
            Dim sUnknown As String() = Regex.Matches(Editor.Text, "\p{L}+(?:'\p{L}+)*").Cast(Of Match)().Select(Function(m) m.Value) _
                .Where(Function(w) Not oWords.Contains(w) AndAlso Not oWords.Contains(w.ToLowerInvariant())).Distinct().ToArray()
            Dim lstUnknown As New ListBox
            lstUnknown.Items.AddRange(sUnknown)
            AskUser(Editor, "Spelling", If(sUnknown.Length = 0, "No spelling errors were found.", "Not in the word list:"), lstUnknown)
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
