' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): the formatted
' text editor of Infragistics.Win.FormattedLinkLabel, whose Value is the text as markup.
Imports System.Collections.Generic
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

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

    ''' <summary>
    ''' A rich text box that keeps a style for each character beside its text, and gives and takes
    ''' that text as markup: runs as &lt;span style="..."&gt; and &lt;a href="..."&gt;, aligned lines as
    ''' &lt;div style="text-align:..."&gt;, other line ends as &lt;br/&gt;, runs of spaces as &amp;edsp;.
    ''' </summary>
    Public Class UltraFormattedTextEditor
        Inherits RichTextBox

        Private ReadOnly oEditInfo As FormattedTextEditInfo
        ' One style per character of sText, in the form StyleText gives, so equal styles compare equal.
        Friend ReadOnly oStyles As New List(Of String)
        Friend sText As String = ""
        ' The style typed text takes: that of the text at the caret, or what the toolbar set there.
        Friend sCaretStyle As String = ""
        Private bRendering As Boolean
        ' Stands for a space of a run while the markup is written.
        Private Const SPACE_RUN As Char = ChrW(1)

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
                Return ToMarkup()
            End Get
            Set(ByVal value As Object)
                FromMarkup(If(value Is Nothing OrElse IsDBNull(value), "", CStr(value)))
                bRendering = True
                Me.Text = sText
                bRendering = False
                Render(0, sText.Length)
                sCaretStyle = StyleAt(0)
            End Set
        End Property

        ''' <summary>Styles kept as "name:value" pairs, names in lower case, sorted.</summary>
        Friend Shared Function ParseStyle(ByVal sStyle As String, ByVal cSeparator As Char) As SortedDictionary(Of String, String)
            Dim oStyle As New SortedDictionary(Of String, String)
            For Each sPair As String In sStyle.Split(cSeparator)
                Dim nColon As Integer = sPair.IndexOf(":"c)
                If nColon > 0 Then oStyle(sPair.Substring(0, nColon).Trim().ToLowerInvariant()) = sPair.Substring(nColon + 1).Trim()
            Next
            Return oStyle
        End Function

        Friend Shared Function StyleText(ByVal oStyle As IEnumerable(Of KeyValuePair(Of String, String)), ByVal sSeparator As String) As String
            Return String.Join(sSeparator, oStyle.Select(Function(p) p.Key & ":" & p.Value))
        End Function

        Friend Shared Function StyleValue(ByVal sStyle As String, ByVal sName As String) As String
            Dim sValue As String = Nothing
            ParseStyle(sStyle, ChrW(10)).TryGetValue(sName, sValue)
            Return If(sValue, "")
        End Function

        Private Function StyleAt(ByVal nPos As Integer) As String
            ' Before a line end or at the text's end the caret belongs to the text before it.
            If nPos > 0 AndAlso (nPos = oStyles.Count OrElse sText(nPos - 1) <> ChrW(10)) Then Return oStyles(nPos - 1)
            Return If(nPos < oStyles.Count, oStyles(nPos), "")
        End Function

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            ' Mono gives all the text the box's font when the box is made: show the styles again.
            Render(0, sText.Length)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If Not bRendering Then
                ' What was typed, pasted or deleted lies between the unchanged head and tail; the
                ' caret, already past it, says where it was among repeated letters.
                Dim sNew As String = Me.Text
                Dim nHead As Integer = 0
                Do While nHead < sNew.Length AndAlso nHead < sText.Length AndAlso sNew(nHead) = sText(nHead)
                    nHead += 1
                Loop
                nHead = Math.Min(nHead, Math.Max(0, Me.SelectionStart - Math.Max(0, sNew.Length - sText.Length)))
                Dim nTail As Integer = 0
                Do While nTail < sNew.Length - nHead AndAlso nTail < sText.Length - nHead AndAlso sNew(sNew.Length - 1 - nTail) = sText(sText.Length - 1 - nTail)
                    nTail += 1
                Loop
                oStyles.RemoveRange(nHead, sText.Length - nHead - nTail)
                oStyles.InsertRange(nHead, Enumerable.Repeat(sCaretStyle, sNew.Length - nHead - nTail))
                sText = sNew
                Render(nHead, sNew.Length - nTail)
                OnSelectionChanged(e)
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
            ' Mono moves the caret before it tells of the text change; the style waits for that.
            If bRendering OrElse Me.TextLength <> oStyles.Count Then Exit Sub
            sCaretStyle = If(Me.SelectionLength > 0, oStyles(Me.SelectionStart), StyleAt(Me.SelectionStart))
            MyBase.OnSelectionChanged(e)
            RaiseEvent EditStateChanged(Me, New EditStateChangedEventArgs)
        End Sub

        Friend Sub RaiseEditStateChanged()
            RaiseEvent EditStateChanged(Me, New EditStateChangedEventArgs)
        End Sub

        ''' <summary>Shows the characters from nStart to nEnd, on whole lines, as their styles say.</summary>
        Friend Sub Render(ByVal nStart As Integer, ByVal nEnd As Integer)
            nStart = If(nStart > 0, sText.LastIndexOf(ChrW(10), nStart - 1) + 1, 0)
            nEnd = sText.IndexOf(ChrW(10), Math.Min(nEnd, sText.Length))
            If nEnd < 0 Then nEnd = sText.Length
            Dim nSelStart As Integer = Me.SelectionStart
            Dim nSelLength As Integer = Me.SelectionLength
            bRendering = True
            Dim nRun As Integer = nStart
            For nIndex As Integer = nStart To nEnd
                If nIndex > nRun AndAlso (nIndex = nEnd OrElse oStyles(nIndex) <> oStyles(nRun)) Then
                    Dim oStyle As SortedDictionary(Of String, String) = ParseStyle(oStyles(nRun), ChrW(10))
                    Dim sValue As String = Nothing
                    Dim eFont As FontStyle = If(oStyle.ContainsKey("href"), FontStyle.Underline, FontStyle.Regular)
                    If oStyle.TryGetValue("font-weight", sValue) AndAlso sValue = "bold" Then eFont = eFont Or FontStyle.Bold
                    If oStyle.TryGetValue("font-style", sValue) AndAlso sValue = "italic" Then eFont = eFont Or FontStyle.Italic
                    If oStyle.TryGetValue("text-decoration", sValue) AndAlso sValue = "underline" Then eFont = eFont Or FontStyle.Underline
                    Me.Select(nRun, nIndex - nRun)
                    Me.SelectionFont = New Font(If(oStyle.TryGetValue("font-family", sValue), sValue, Me.Font.FontFamily.Name), If(oStyle.TryGetValue("font-size", sValue), CSng(Val(sValue)), Me.Font.Size), eFont)
                    Me.SelectionColor = If(oStyle.TryGetValue("color", sValue), ColorTranslator.FromHtml(sValue), If(oStyle.ContainsKey("href"), Color.Blue, Me.ForeColor))
                    Me.SelectionBackColor = If(oStyle.TryGetValue("background-color", sValue), ColorTranslator.FromHtml(sValue), Me.BackColor)
                    nRun = nIndex
                End If
            Next
            Dim nLine As Integer = nStart
            Do While nLine <= nEnd
                Dim nLineEnd As Integer = sText.IndexOf(ChrW(10), nLine)
                If nLineEnd < 0 Then nLineEnd = sText.Length
                Me.Select(nLine, nLineEnd - nLine)
                ' Only center and right are shown here; justify, which StyleInfo reports as
                ' Justified, is shown left aligned by this stub, unlike the Infragistics editor.
                Select Case If(nLine < sText.Length, StyleValue(oStyles(nLine), "text-align"), "").ToLowerInvariant()
                    Case "center" : Me.SelectionAlignment = HorizontalAlignment.Center
                    Case "right" : Me.SelectionAlignment = HorizontalAlignment.Right
                    Case Else : Me.SelectionAlignment = HorizontalAlignment.Left
                End Select
                nLine = nLineEnd + 1
            Loop
            Me.Select(nSelStart, nSelLength)
            bRendering = False
        End Sub

        Private Function ToMarkup() As String
            Dim oOut As New StringBuilder
            Dim sLines As String() = sText.Split(ChrW(10))
            ' A run of spaces, which HTML would fold into one, is marked here even where it spans two styles.
            Dim sShown As String = Regex.Replace(sText, " {2,}", Function(m) New String(SPACE_RUN, m.Length))
            Dim nLine As Integer = 0
            For nNumber As Integer = 0 To sLines.Length - 1
                Dim sLine As String = sLines(nNumber)
                Dim sAlign As String = If(nLine < sText.Length, StyleValue(oStyles(nLine), "text-align"), "")
                If sAlign <> "" Then oOut.Append("<div style=""text-align:" & WebUtility.HtmlEncode(sAlign) & """>")
                Dim nRun As Integer = nLine
                For nIndex As Integer = nLine To nLine + sLine.Length
                    If nIndex = nLine + sLine.Length OrElse oStyles(nIndex) <> oStyles(nRun) Then
                        If nIndex > nRun Then oOut.Append(RunMarkup(oStyles(nRun), sShown.Substring(nRun, nIndex - nRun)))
                        nRun = nIndex
                    End If
                Next
                ' As in HTML, a block ends its own line, and a line before a block ends there
                ' unless it is empty.
                Dim bNextBlock As Boolean = nNumber < sLines.Length - 1 AndAlso nLine + sLine.Length + 1 < sText.Length AndAlso StyleValue(oStyles(nLine + sLine.Length + 1), "text-align") <> ""
                If sAlign <> "" Then
                    oOut.Append(If(sLine = "", "<br/></div>", "</div>"))
                ElseIf nNumber < sLines.Length - 1 AndAlso (sLine = "" OrElse Not bNextBlock) Then
                    oOut.Append("<br/>")
                End If
                nLine += sLine.Length + 1
            Next
            Return oOut.ToString()
        End Function

        Private Shared Function RunMarkup(ByVal sStyle As String, ByVal sRun As String) As String
            Dim oStyle As SortedDictionary(Of String, String) = ParseStyle(sStyle, ChrW(10))
            Dim sLink As String = Nothing
            oStyle.Remove("text-align")
            oStyle.TryGetValue("href", sLink)
            oStyle.Remove("href")
            Dim sMarkup As String = WebUtility.HtmlEncode(sRun).Replace(SPACE_RUN, "&edsp;")
            If oStyle.Count > 0 Then sMarkup = "<span style=""" & WebUtility.HtmlEncode(StyleText(oStyle, ";")) & """>" & sMarkup & "</span>"
            If sLink IsNot Nothing Then sMarkup = "<a href=""" & WebUtility.HtmlEncode(sLink) & """>" & sMarkup & "</a>"
            Return sMarkup
        End Function

        Private Shared Function Decode(ByVal sMarkup As String) As String
            Return WebUtility.HtmlDecode(sMarkup.Replace("&edsp;", " "))
        End Function

        ''' <summary>Reads markup, or plain text saved without any, into sText and oStyles.</summary>
        Private Sub FromMarkup(ByVal sMarkup As String)
            Dim oText As New StringBuilder
            Dim oStack As New Stack(Of String)
            Dim sPendingBreak As String = Nothing
            oStyles.Clear()
            oStack.Push("")
            For Each oToken As Match In Regex.Matches(sMarkup, "<(/?)([a-zA-Z]+)([^>]*)>|[^<]+|<")
                Dim sTag As String = oToken.Groups(2).Value.ToLowerInvariant()
                Dim bLineOpen As Boolean = oText.Length > 0 AndAlso oText(oText.Length - 1) <> ChrW(10)
                ' A block that ended leaves its line end to whatever follows it.
                If sPendingBreak IsNot Nothing AndAlso Not (sTag <> "" AndAlso oToken.Groups(1).Value = "/") Then
                    oText.Append(ChrW(10)) : oStyles.Add(sPendingBreak)
                    sPendingBreak = Nothing
                ElseIf sTag = "div" AndAlso oToken.Groups(1).Value = "" AndAlso bLineOpen Then
                    oText.Append(ChrW(10)) : oStyles.Add(oStack.Peek())
                End If
                If sTag = "" Then
                    Dim sRun As String = Decode(oToken.Value).Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
                    oText.Append(sRun)
                    oStyles.AddRange(Enumerable.Repeat(oStack.Peek(), sRun.Length))
                ElseIf sTag = "br" Then
                    oText.Append(ChrW(10)) : oStyles.Add(oStack.Peek())
                ElseIf oToken.Groups(1).Value = "/" Then
                    If sTag = "div" AndAlso oText.Length > 0 AndAlso oText(oText.Length - 1) <> ChrW(10) Then sPendingBreak = oStack.Peek()
                    If oStack.Count > 1 Then oStack.Pop()
                ElseIf Not oToken.Groups(3).Value.EndsWith("/") Then
                    Dim oStyle As SortedDictionary(Of String, String) = ParseStyle(oStack.Peek(), ChrW(10))
                    For Each oAttribute As Match In Regex.Matches(oToken.Groups(3).Value, "(\w+)\s*=\s*""([^""]*)""")
                        Select Case oAttribute.Groups(1).Value.ToLowerInvariant()
                            Case "style"
                                For Each oPair In ParseStyle(Decode(oAttribute.Groups(2).Value), ";"c)
                                    oStyle(oPair.Key) = oPair.Value
                                Next
                            Case "href" : oStyle("href") = Decode(oAttribute.Groups(2).Value)
                        End Select
                    Next
                    oStack.Push(StyleText(oStyle, vbLf))
                End If
            Next
            sText = oText.ToString()
        End Sub
    End Class

    ''' <summary>Edits the editor's selection, or the caret's style when nothing is selected.</summary>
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
            Dim oStyle As SortedDictionary(Of String, String) = UltraFormattedTextEditor.ParseStyle(oEditor.sCaretStyle, ChrW(10))
            ' A toggle follows the text at the caret: bold there makes the whole selection plain.
            Select Case Action
                Case FormattedLinkEditorAction.ToggleBold : SetStyle("font-weight", If(oStyle.ContainsKey("font-weight"), "", "bold"), True)
                Case FormattedLinkEditorAction.ToggleItalic : SetStyle("font-style", If(oStyle.ContainsKey("font-style"), "", "italic"), True)
                Case FormattedLinkEditorAction.ToggleUnderline : SetStyle("text-decoration", If(oStyle.ContainsKey("text-decoration"), "", "underline"), True)
                Case FormattedLinkEditorAction.Paste : oEditor.SelectedText = Clipboard.GetText()
            End Select
        End Sub

        ''' <summary>Applies "Name: value; ..." to the selection; to the caret too when asked or when aligning.</summary>
        Public Sub ApplyStyle(ByVal Style As String, ByVal ApplyToCaret As Boolean)
            For Each oPair In UltraFormattedTextEditor.ParseStyle(Style, ";"c)
                SetStyle(oPair.Key, oPair.Value, ApplyToCaret)
            Next
        End Sub

        Public Sub ClearStyleAttributes(ByVal Attributes As String(), ByVal ApplyToCaret As Boolean)
            For Each sName As String In Attributes
                SetStyle(sName.ToLowerInvariant(), "", ApplyToCaret)
            Next
        End Sub

        ''' <summary>Removes the character formatting of the selection; the lines keep their alignment.</summary>
        Public Sub ClearAllStyleAttributes()
            Dim sNames As String() = oEditor.oStyles.Skip(oEditor.SelectionStart).Take(oEditor.SelectionLength).Concat({oEditor.sCaretStyle}) _
                .SelectMany(Function(s) UltraFormattedTextEditor.ParseStyle(s, ChrW(10)).Keys).Distinct().Where(Function(n) n <> "text-align").ToArray()
            ClearStyleAttributes(sNames, True)
        End Sub

        ''' <summary>Sets (or with "" removes) one style attribute and shows the change.</summary>
        Private Sub SetStyle(ByVal sName As String, ByVal sValue As String, ByVal bApplyToCaret As Boolean)
            Dim sText As String = oEditor.sText
            Dim nStart As Integer = oEditor.SelectionStart
            Dim nEnd As Integer = nStart + oEditor.SelectionLength
            If sName = "text-align" Then
                ' Alignment belongs to whole lines, their line ends included.
                nStart = If(nStart > 0, sText.LastIndexOf(ChrW(10), nStart - 1) + 1, 0)
                nEnd = sText.IndexOf(ChrW(10), Math.Min(nEnd, sText.Length)) + 1
                If nEnd = 0 Then nEnd = sText.Length
                bApplyToCaret = True
            End If
            For nIndex As Integer = nStart To nEnd - 1
                oEditor.oStyles(nIndex) = WithStyle(oEditor.oStyles(nIndex), sName, sValue)
            Next
            If bApplyToCaret OrElse oEditor.SelectionLength > 0 Then oEditor.sCaretStyle = WithStyle(oEditor.sCaretStyle, sName, sValue)
            oEditor.Render(nStart, nEnd)
            oEditor.RaiseEditStateChanged()
        End Sub

        Private Shared Function WithStyle(ByVal sStyle As String, ByVal sName As String, ByVal sValue As String) As String
            Dim oStyle As SortedDictionary(Of String, String) = UltraFormattedTextEditor.ParseStyle(sStyle, ChrW(10))
            If sValue = "" Then oStyle.Remove(sName) Else oStyle(sName) = sValue
            Return UltraFormattedTextEditor.StyleText(oStyle, vbLf)
        End Function

        Public Function GetCurrentStyle() As StyleInfo
            Return New StyleInfo(oEditor.sCaretStyle)
        End Function

        ''' <summary>Asks for an address and links the selection to it; with none, the address itself.</summary>
        Public Sub ShowLinkDialog()
            ' This stub asks only for an address in a plain text box, where Infragistics shows its
            ' own hyperlink dialog.
            Dim txtAddress As New TextBox With {.Text = UltraFormattedTextEditor.StyleValue(oEditor.sCaretStyle, "href")}
            If txtAddress.Text = "" Then txtAddress.Text = "http://"
            If AskUser(oEditor, "Hyperlink", "Address:", txtAddress) <> DialogResult.OK Then Exit Sub
            If oEditor.SelectionLength = 0 Then
                Dim nStart As Integer = oEditor.SelectionStart
                oEditor.SelectedText = txtAddress.Text
                oEditor.Select(nStart, txtAddress.Text.Length)
            End If
            SetStyle("href", txtAddress.Text, False)
        End Sub

        ''' <summary>Puts the font picked in a font dialog on the selection.</summary>
        Public Sub ShowFontDialog()
            Dim oStyle As SortedDictionary(Of String, String) = UltraFormattedTextEditor.ParseStyle(oEditor.sCaretStyle, ChrW(10))
            Using dlgFont As New FontDialog
                dlgFont.Font = New Font(If(oStyle.ContainsKey("font-family"), oStyle("font-family"), oEditor.Font.FontFamily.Name), If(oStyle.ContainsKey("font-size"), CSng(Val(oStyle("font-size"))), oEditor.Font.Size))
                If dlgFont.ShowDialog(oEditor.FindForm()) <> DialogResult.OK Then Exit Sub
                Dim oFont As Font = dlgFont.Font
                ApplyStyle("Font-family: " & oFont.FontFamily.Name & "; Font-size: " & oFont.SizeInPoints.ToString(Globalization.CultureInfo.InvariantCulture) & "pt", True)
                SetStyle("font-weight", If(oFont.Bold, "bold", ""), True)
                SetStyle("font-style", If(oFont.Italic, "italic", ""), True)
                SetStyle("text-decoration", If(oFont.Underline, "underline", ""), True)
            End Using
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, while Infragistics shows a dialog for inserting an image.
        ''' </summary>
        Public Sub ShowImageDialog()
        End Sub
    End Class

    ''' <summary>The style at the caret; ToString gives it as "Name: value" pairs.</summary>
    Public Class StyleInfo
        Private ReadOnly oStyle As SortedDictionary(Of String, String)

        Friend Sub New(ByVal sStyle As String)
            oStyle = UltraFormattedTextEditor.ParseStyle(sStyle, ChrW(10))
            Appearance.FontData.Bold = If(oStyle.ContainsKey("font-weight"), DefaultableBoolean.True, DefaultableBoolean.Default)
            Appearance.FontData.Italic = If(oStyle.ContainsKey("font-style"), DefaultableBoolean.True, DefaultableBoolean.Default)
            Appearance.FontData.Underline = If(oStyle.ContainsKey("text-decoration"), DefaultableBoolean.True, DefaultableBoolean.Default)
            Dim sAlign As String = If(oStyle.ContainsKey("text-align"), oStyle("text-align").ToLowerInvariant(), "")
            LineAlignment = If(sAlign = "left", LineAlignment.Left, If(sAlign = "center", LineAlignment.Center, If(sAlign = "right", LineAlignment.Right, If(sAlign = "justify", LineAlignment.Justified, LineAlignment.Default))))
        End Sub

        Public Property Appearance As New Appearance
        Public Property LineAlignment As LineAlignment

        Public Function GetSetAttributes() As String()
            Return oStyle.Keys.ToArray()
        End Function

        Public Overrides Function ToString() As String
            Return String.Join("; ", oStyle.Select(Function(p) p.Key & ": " & p.Value))
        End Function
    End Class

    Public Class EditStateChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A small dialog holding one control with OK and Cancel, for the stand-ins' questions.</summary>
    Friend Module StandInDialog
        Friend Function AskUser(ByVal oOwner As Control, ByVal sTitle As String, ByVal sPrompt As String, ByVal oBody As Control) As DialogResult
            Using frmAsk As New Form With {.Text = sTitle, .Size = New Size(360, If(TypeOf oBody Is TextBox, 130, 260)), .StartPosition = FormStartPosition.CenterParent, .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False}
                Dim btnOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Right}
                Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}
                Dim pnlButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 28, .Padding = New Padding(2)}
                pnlButtons.Controls.AddRange(New Control() {btnOk, btnCancel})
                oBody.Dock = DockStyle.Fill
                frmAsk.Controls.AddRange(New Control() {oBody, New Label With {.Text = sPrompt, .Dock = DockStyle.Top}, pnlButtons})
                frmAsk.AcceptButton = btnOk
                frmAsk.CancelButton = btnCancel
                Return frmAsk.ShowDialog(If(oOwner Is Nothing, Nothing, oOwner.FindForm()))
            End Using
        End Function
    End Module

End Namespace
