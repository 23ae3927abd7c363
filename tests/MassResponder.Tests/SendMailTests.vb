''' <summary>Answering selected mails with a template, from the toolbar and from the context menu.</summary>
Public Class SendMailTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so CloseAll runs once
    ''' after every test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>A template with the given text; its attachments are written to its folder.</summary>
    Private Shared Sub AddTemplate(ByVal AddinDir As String, ByVal Name As String, ByVal Active As Boolean, ByVal Text As String, ParamArray Attachments As String())
        ' Single quotes in the name are doubled so that a name with an apostrophe stays one SQL
        ' string literal. Active is stored as 1 or 0.
        Execute(AddinDir, "INSERT INTO tblMail (Active, Name, MailText) VALUES (" & If(Active, 1, 0) & ", '" & Name.Replace("'", "''") & "', '" & Text & "')")
        ' The new row's ID is read back as the largest ID. This needs IDs to grow and no other
        ' insert between the two statements. The ID names the template's attachment folder.
        Dim nId As Long = CLng(Execute(AddinDir, "SELECT MAX(ID) FROM tblMail").Rows(0)(0))
        ' Each template gets its own folder Attachments\<id>, and it is created even when no
        ' attachments are given.
        Directory.CreateDirectory(Path.Combine(AddinDir, "Attachments", nId.ToString()))
        For Each sName As String In Attachments
            ' Each attachment needs both a tblAttachments row under the template's ID and a file
            ' of that name in the template's folder.
            Execute(AddinDir, "INSERT INTO tblAttachments (MailId, Attachments) VALUES (" & nId & ", '" & sName & "')")
            ' The file holds "content of " plus its name, so a sent mail's attachment can be
            ' traced to its template.
            File.WriteAllText(Path.Combine(AddinDir, "Attachments", nId.ToString(), sName), "content of " & sName)
        Next
    End Sub

    Private Shared Sub SendFromToolbar(ByVal Host As OutlookHost.HostForm, ByVal Template As String)
        ' Single fails the test unless the toolbar holds exactly one combo box.
        Dim tsTemplates As ToolStripComboBox = ToolbarItems(Host).OfType(Of ToolStripComboBox).Single()
        ' Nothing leaves the combo's selection as it is, which lets the warning test click Send
        ' with no template chosen.
        If Template IsNot Nothing Then tsTemplates.SelectedItem = Template
        ' The Send button is found by its text, and PerformClick raises its Click as a user's
        ' click would.
        ToolbarItems(Host).Single(Function(i) i.Text = "Send").PerformClick()
    End Sub

    <Fact>
    Public Sub SendFromToolbar_RepliesToEachSelectedMailWithTextAndAttachments()
        Dim sDir As String = NewAddinDir()
        AddTemplate(sDir, "Thanks", True, "<p>Thank you.</p>", "terms.pdf", "price list.txt")
        Dim frmHost = StartHost(sDir)
        ' Mails 1 and 2 are selected, and the replies come back in that order. For example, the
        ' first reply goes to mail 1 with its subject prefixed "RE: ".
        frmHost.SelectMails(1, 2)
        SendFromToolbar(frmHost, "Thanks")
        Dim sSent As String() = SentMails(sDir)
        Assert.Equal(2, sSent.Length)
        Assert.StartsWith("To: ben@example.com", sSent(0))
        Assert.Contains("Subject: RE: Second", sSent(0))
        Assert.StartsWith("To: cy@example.com", sSent(1))
        For Each sMail As String In sSent
            Assert.Contains("Attachment: terms.pdf", sMail)
            Assert.Contains("Attachment: price list.txt", sMail)
            ' The template text must follow the original body's upper-case closing HEAD tag
            ' directly.
            Assert.Contains("</HEAD><p>Thank you.</p>", sMail)
        Next
    End Sub

    <Fact>
    Public Sub SendFromContextMenu_OffersActiveTemplatesOnceAndSendsOnce()
        Dim sDir As String = NewAddinDir()
        AddTemplate(sDir, "Thanks", True, "<p>Thank you.</p>")
        AddTemplate(sDir, "Retired", False, "<p>old</p>")
        AddTemplate(sDir, "Holiday", True, "<p>Closed.</p>")
        Dim frmHost = StartHost(sDir)
        frmHost.SelectMails(0)
        ' The menu is updated twice. The single "Mass Responder" item and its two entries below
        ' then show that a second update adds neither the menu nor its templates again.
        frmHost.ContextMenuAfterUpdate()
        Dim mnuContext As ContextMenuStrip = frmHost.ContextMenuAfterUpdate()
        Dim mnuResponder As ToolStripMenuItem = mnuContext.Items.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Mass Responder")
        ' Sorting makes the check independent of the menu's order. The inactive "Retired" template
        ' must not be offered.
        Assert.Equal(New String() {"Holiday", "Thanks"}, mnuResponder.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray())
        ' Clicking a template's entry sends at once with that template, with no toolbar selection
        ' needed.
        mnuResponder.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Holiday").PerformClick()
        Dim sSent As String() = SentMails(sDir)
        Assert.Equal(1, sSent.Length)
        Assert.StartsWith("To: ann@example.com", sSent(0))
        Assert.Contains("<p>Closed.</p>", sSent(0))
    End Sub

    <Fact>
    Public Sub Send_PutsTemplateAfterLowerCaseHeadSwapsEdspAndFindsNamesWithApostrophes()
        Dim sDir As String = NewAddinDir()
        ' The name's apostrophe checks that the template is still found by its name. Each &edsp;
        ' in the text must come out as &nbsp;.
        AddTemplate(sDir, "Ann's note", True, "<p>Hi&edsp;&edsp;there</p>")
        Dim frmHost = StartHost(sDir)
        frmHost.SelectMails(0)
        SendFromToolbar(frmHost, "Ann's note")
        Dim sSent As String() = SentMails(sDir)
        Assert.Equal(1, sSent.Length)
        ' When the head tag is lower case, the template goes between </head> and <body>.
        Assert.Contains("<head></head><p>Hi&nbsp;&nbsp;there</p><body>", sSent(0))
    End Sub

    <Fact>
    Public Sub Send_WarnsAndSendsNothingWithoutTemplateSelectionOrStoredTemplate()
        Dim sDir As String = NewAddinDir()
        AddTemplate(sDir, "Thanks", True, "<p>Thank you.</p>")
        Dim frmHost = StartHost(sDir)
        ' Every message box is answered with OK and its text collected. The three warnings below
        ' can then be checked in order.
        Dim sMessages As List(Of String) = AnswerMessageBoxes(DialogResult.OK)
        frmHost.SelectMails(0)
        ' First case: a mail is selected but no template is chosen.
        SendFromToolbar(frmHost, Nothing)
        ' Second case: a template is chosen but no mail is selected.
        frmHost.SelectMails()
        SendFromToolbar(frmHost, "Thanks")
        ' The name is still listed, but the template is gone from the database.
        Execute(sDir, "DELETE FROM tblMail")
        ' Third case: the combo still lists "Thanks", but its row was deleted above.
        frmHost.SelectMails(0)
        SendFromToolbar(frmHost, "Thanks")
        Assert.Equal(3, sMessages.Count)
        Assert.StartsWith("Please select the response message type", sMessages(0))
        Assert.StartsWith("Please select the mail items", sMessages(1))
        Assert.StartsWith("Could not find the response template", sMessages(2))
        ' None of the three attempts sent a mail.
        Assert.Empty(SentMails(sDir))
    End Sub

End Class
