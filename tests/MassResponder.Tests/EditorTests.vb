Imports Infragistics.Win.UltraWinToolbars

''' <summary>The template editor: its formatting toolbar, the markup it saves, its spell check.</summary>
Public Class EditorTests
    Implements IDisposable

    ''' <summary>
    ''' CloseAll runs after each test and disposes the editor, the host and any dialog timers still
    ''' running.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>Opens a new template in the editor, as the options page's New row does.</summary>
    Private Function OpenEditor(ByVal AddinDir As String) As MassResponder.frmAdd
        ' The host is started first so the add-in is loaded before the editor opens; DoEvents lets
        ' the editor finish showing before its tools are looked up.
        StartHost(AddinDir)
        Dim frmEdit As New MassResponder.frmAdd(0)
        frmEdit.Show()
        Application.DoEvents()
        Return frmEdit
    End Function

    ''' <summary>A tool as the toolbar draws it, found by its key.</summary>
    Private Function Item(ByVal frmEdit As MassResponder.frmAdd, ByVal Key As String) As ToolStripItem
        ' The toolbar is drawn as one MenuStrip docked at the top, and its items are found by
        ' Name, which holds the tool key.
        Return Find(frmEdit._Panel1_Toolbars_Dock_Area_Top.Controls.OfType(Of MenuStrip)().Single().Items, Key)
    End Function

    Private Function Find(ByVal Items As ToolStripItemCollection, ByVal Key As String) As ToolStripItem
        For Each oItem As ToolStripItem In Items
            ' The search is depth-first: an item whose Name equals the key is returned, otherwise
            ' its drop-down items are searched; the first match wins, and Nothing means no match.
            Dim oFound As ToolStripItem = If(oItem.Name = Key, oItem, If(TypeOf oItem Is ToolStripMenuItem, Find(CType(oItem, ToolStripMenuItem).DropDownItems, Key), Nothing))
            If oFound IsNot Nothing Then Return oFound
        Next
        Return Nothing
    End Function

    Private Sub PickColor(ByVal frmEdit As MassResponder.frmAdd, ByVal Key As String, ByVal ColorName As String)
        ' Single fails the test if the colour menu lacks that entry or lists it twice.
        CType(Item(frmEdit, Key), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = ColorName).PerformClick()
    End Sub

    ''' <summary>Deals with the next dialog shown, then accepts it.</summary>
    Private Sub OnDialog(ByVal Answer As Action(Of Form))
        Dim tmrAnswer As New Timer With {.Interval = 50}
        AddHandler tmrAnswer.Tick, Sub()
                                       Dim frmDialog As Form = Application.OpenForms.Cast(Of Form).Last()
                                       ' Until the topmost form is modal, the tick leaves the
                                       ' timer running and tries again 50 ms later.
                                       If Not frmDialog.Modal Then Exit Sub
                                       ' The timer is stopped before answering so that only one
                                       ' dialog is handled.
                                       tmrAnswer.Stop()
                                       Answer(frmDialog)
                                       frmDialog.DialogResult = DialogResult.OK
                                   End Sub
        tmrAnswer.Start()
        ' Adding the timer to MessageBoxTimers lets CloseAll dispose it if no dialog ever appears.
        MessageBoxTimers.Add(tmrAnswer)
    End Sub

    <Fact>
    Public Sub Formatting_SavesEachStyleAsMarkupAndTheToolbarFollowsTheCaret()
        Dim sDir As String = NewAddinDir()
        Dim frmEdit As MassResponder.frmAdd = OpenEditor(sDir)
        Dim oText = frmEdit.urtbMailText
        frmEdit.utxtName.Text = "Styled"
        ' Offsets used below: "bold" 5–8, "italic" 10–15, "under" 17–21, the line feed 22,
        ' "Second" 23–28, the two spaces 29–30, "line" 31–34 and "here" 36–39.
        oText.SelectedText = "Dear bold italic under" & vbLf & "Second  line here"
        oText.Select(5, 4) : Item(frmEdit, "Bold").PerformClick()
        oText.Select(10, 6) : Item(frmEdit, "Italic").PerformClick()
        oText.Select(17, 5) : Item(frmEdit, "Underline").PerformClick()
        ' A caret with no selection is enough for alignment, which applies to the whole second
        ' line.
        oText.Select(30, 0) : Item(frmEdit, "Center").PerformClick()
        oText.Select(23, 6)
        CType(Item(frmEdit, "FontName"), ToolStripComboBox).SelectedIndex = 1
        CType(Item(frmEdit, "FontSize"), ToolStripComboBox).SelectedIndex = 3
        PickColor(frmEdit, "FontColor", "Red")
        PickColor(frmEdit, "FontHighlight", "Yellow")
        oText.Select(36, 4)
        ' The answer is armed before the click because the link dialog is modal and would block
        ' PerformClick.
        OnDialog(Sub(f) f.Controls.OfType(Of TextBox).Single().Text = "http://example.com/")
        Item(frmEdit, "Hyperlink").PerformClick()

        Dim oBold As StateButtonTool = CType(frmEdit.utbBody.Tools("Bold"), StateButtonTool)
        ' The caret now sits in the unbolded "here", so Bold is off; moving it to 7, inside
        ' "bold", turns Bold on.
        Assert.False(oBold.Checked)
        oText.Select(7, 0)
        Assert.True(oBold.Checked)
        oText.Select(33, 0)
        ' At 33 the caret is in the centred line, so Left is off.
        Assert.False(CType(frmEdit.utbBody.Tools("Left"), StateButtonTool).Checked)
        ' Reset restores the size to "11pt", the first font and left alignment.
        Item(frmEdit, "Reset").PerformClick()
        Assert.Equal("11pt", CType(frmEdit.utbBody.Tools("FontSize"), ComboBoxTool).Value)
        Assert.Equal(0, CType(frmEdit.utbBody.Tools("FontName"), FontListTool).SelectedIndex)
        Assert.True(CType(frmEdit.utbBody.Tools("Left"), StateButtonTool).Checked)

        ' The tool key "Center" and the size's value "12pt" (not its text "12Pt") become the styles.
        Dim sFont As String = CStr(CType(Item(frmEdit, "FontName"), ToolStripComboBox).Items(1))
        frmEdit.ubtnSave.PerformClick()
        Dim sSaved As String = CStr(Execute(sDir, "SELECT MailText FROM tblMail").Rows(0)(0))
        ' Choosing a colour also sets border-color, each span lists its properties in alphabetical
        ' order, and the double space is written as two "&edsp;" entities.
        Assert.Equal("Dear <span style=""font-weight:bold"">bold</span> <span style=""font-style:italic"">italic</span> <span style=""text-decoration:underline"">under</span>" &
                     "<div style=""text-align:Center""><span style=""background-color:Yellow;border-color:Red;color:Red;font-family:" & sFont & ";font-size:12pt"">Second</span>" &
                     "&edsp;&edsp;line <a href=""http://example.com/"">here</a></div>", sSaved)

        ' Editing the template again shows the same markup.
        Dim frmAgain As New MassResponder.frmAdd(1)
        ' A second editor, given the saved markup as its value, must hand back the same string.
        frmAgain.urtbMailText.Value = sSaved
        Assert.Equal(sSaved, frmAgain.urtbMailText.Value)
    End Sub

    <Fact>
    Public Sub Highlight_FromAToolThatCannotBeUsedIsTheEditorsBackColourElseWhite()
        Dim frmEdit As MassResponder.frmAdd = OpenEditor(NewAddinDir())
        frmEdit.urtbMailText.SelectedText = "marked"
        frmEdit.urtbMailText.SelectAll()
        ' With the highlight tool hidden, the picked Yellow is ignored and the editor's back
        ' colour is used instead: White while none is set, then Khaki once it is changed.
        frmEdit.utbBody.Tools("FontHighlight").SharedProps.Visible = False
        PickColor(frmEdit, "FontHighlight", "Yellow")
        Assert.Equal("<span style=""background-color:White"">marked</span>", frmEdit.urtbMailText.Value)
        frmEdit.urtbMailText.Appearance.BackColor = Drawing.Color.Khaki
        PickColor(frmEdit, "FontHighlight", "Yellow")
        Assert.Equal("<span style=""background-color:Khaki"">marked</span>", frmEdit.urtbMailText.Value)
    End Sub

    <Fact>
    Public Sub SpellCheck_ShowsTheMisspeltWord()
        Dim frmEdit As MassResponder.frmAdd = OpenEditor(NewAddinDir())
        frmEdit.urtbMailText.Value = "Thank you for your mesage." & vbCrLf & "Regards"
        Dim sShown As String() = Nothing
        OnDialog(Sub(f) sShown = f.Controls.OfType(Of ListBox).Single().Items.Cast(Of String).ToArray())
        Item(frmEdit, "FullSpellCheck").PerformClick()
        ' Only "mesage" is listed; "Regards" on the next line passes the check.
        Assert.Equal({"mesage"}, sShown)
    End Sub

End Class
