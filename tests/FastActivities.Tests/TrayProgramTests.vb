Imports GC.ConnectWise.FastActivities

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The tray program's jobs, run through Main as a user meets them.</summary>
Public Class TrayProgramTests

    ''' <summary>
    ''' Settings with last-used company Beta Ltd, member Bob and date 2027-03-04, AutoHide on, and
    ''' matching company and member rows, so a left click can show all of them preselected.
    ''' </summary>
    Private Const CONFIG_WITH_LAST_USED As String =
        "<Settings><Configuration><Url>http://localhost:1/x.asmx</Url><UserName>u</UserName><Password>p</Password>" &
        "<Database>db</Database><LogLevel>20</LogLevel><AutoHide>True</AutoHide><LastUsedCompany>Beta Ltd</LastUsedCompany>" &
        "<LastUsedMember>Bob</LastUsedMember><LastUsedDate>2027-03-04</LastUsedDate>" &
        "<Company><CompanyId>a1</CompanyId><CompanyName>Acme</CompanyName></Company>" &
        "<Company><CompanyId>b2</CompanyId><CompanyName>Beta Ltd</CompanyName></Company>" &
        "<Member><MemberId>al</MemberId><MemberName>Alice</MemberName></Member>" &
        "<Member><MemberId>bo</MemberId><MemberName>Bob</MemberName></Member></Configuration></Settings>"

    <Fact>
    Public Sub Start_ShowsTrayIconWithItsMenuAndKeepsMainFormHidden()
        ' No settings are written here, and the checks below expect a default Url on localhost
        ' port 8085.
        Dim sDir As String = NewAppDir()
        RunMain(Sub()
                    Assert.True(TrayIcon.Visible)
                    Assert.Equal("Add activity to ConnectWise", TrayIcon.Text)
                    ' Same rather than Equal: the icon must use the very menu instance held in
                    ' modMain.
                    Assert.Same(modMain.mnuPopUp, TrayIcon.ContextMenu)
                    ' Both the item texts and their order are fixed.
                    Assert.Equal(New String() {"Settings", "Sync Companies", "Exit"}, modMain.mnuPopUp.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text).ToArray())
                    Assert.False(Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmMain.Visible)
                    Assert.Equal("http://localhost:8085/integration_io.asmx", modMain.dsConfig.Tables("Configuration").Rows(0)("Url"))
                End Sub)
        ' At the default level the startup message is logged; RuleTests shows that the Minimum
        ' level filters it out.
        Assert.Contains("Create new context menu", File.ReadAllText(Path.Combine(sDir, "log.txt")))
    End Sub

    <Fact>
    Public Sub LeftClick_ShowsMainFormClearedWithLastUsedValues()
        NewAppDir(CONFIG_WITH_LAST_USED)
        RunMain(Sub()
                    Dim oForm As frmMain = Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmMain
                    ' Stale text is typed first so the left click can be seen to clear it.
                    oForm.utxtSubject.Text = "left over"
                    oForm.rtxtNotes.Text = "left over"
                    ' A right click only opens the menu and must not show the form.
                    ClickTray(MouseButtons.Right)
                    Assert.False(oForm.Visible)
                    ClickTray(MouseButtons.Left)
                    Assert.True(oForm.Visible)
                    Assert.Equal("", oForm.utxtSubject.Text)
                    Assert.Equal("", oForm.rtxtNotes.Text)
                    Assert.Equal("Beta Ltd", oForm.ucmbCompany.Text)
                    ' Text shows the name while SelectedValue holds the ID: Beta Ltd maps to b2
                    ' and Bob to bo.
                    Assert.Equal("b2", oForm.ucmbCompany.SelectedValue)
                    Assert.Equal("Bob", oForm.ucmbAssignTo.Text)
                    Assert.Equal("bo", oForm.ucmbAssignTo.SelectedValue)
                    ' The stored text "2027-03-04" is parsed into the picker's date.
                    Assert.Equal(New Date(2027, 3, 4), CDate(oForm.udtDueDate.Value).Date)
                    Assert.True(oForm.uChkAutoHide.Checked)
                End Sub)
    End Sub

    <Fact>
    Public Sub Settings_ShowsConfigAndSaveWritesIt()
        Dim sDir As String = NewAppDir(CONFIG_WITH_LAST_USED)
        Dim oMessages As List(Of String) = Nothing
        RunMain(Sub()
                    ClickMenu("Settings")
                    Dim oForm As frmConfig = Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmConfig
                    Assert.True(oForm.Visible)
                    Assert.Equal("http://localhost:1/x.asmx", oForm.utxtURL.Text)
                    Assert.Equal("u", oForm.utxtUserName.Text)
                    Assert.Equal("p", oForm.utxtPassword.Text)
                    Assert.Equal("*"c, oForm.utxtPassword.PasswordChar)
                    Assert.Equal("db", oForm.utxtDatabase.Text)
                    oForm.utxtURL.Text = "http://localhost:2/y.asmx"
                    oForm.utxtUserName.Text = "user2"
                    oForm.utxtPassword.Text = "secret"
                    oForm.utxtDatabase.Text = "db2"
                    ' The answerer is started before Save because the confirmation box is modal
                    ' and would block PerformClick.
                    oMessages = AnswerMessageBox(DialogResult.OK)
                    oForm.ubtnSave.PerformClick()
                    oForm.ubtnClose.PerformClick()
                    ' Close disposes the form, so the next Settings click builds a fresh one that
                    ' reloads the saved settings.
                    Assert.True(oForm.IsDisposed)
                    ' The password comes back from its protected form when Settings opens again.
                    ClickMenu("Settings")
                    Assert.Equal("secret", Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmConfig.utxtPassword.Text)
                End Sub)
        Assert.Equal(New String() {"Settings saved successfully."}, oMessages.ToArray())
        Dim oRow As DataRow = ReadConfig(sDir).Tables("Configuration").Rows(0)
        Assert.Equal("http://localhost:2/y.asmx", oRow("Url"))
        Assert.Equal("user2", oRow("UserName"))
        ' The typed password never appears as plain text in config.xml, yet reopening Settings
        ' shows it.
        Assert.DoesNotContain("secret", File.ReadAllText(Path.Combine(sDir, "config.xml")))
        Assert.Equal("db2", oRow("Database"))
    End Sub

    <Fact>
    Public Sub Settings_SaveThatCannotWriteTheFileSaysSo()
        Dim sDir As String = NewAppDir(CONFIG_WITH_LAST_USED)
        Dim oMessages As List(Of String) = Nothing
        RunMain(Sub()
                    ClickMenu("Settings")
                    ' The folder is removed while Settings is open, so writing config.xml fails
                    ' and Save must report it.
                    Directory.Delete(sDir, True)
                    oMessages = AnswerMessageBox(DialogResult.OK)
                    Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmConfig.ubtnSave.PerformClick()
                End Sub)
        Assert.StartsWith("The settings could not be saved.", oMessages.Single())
    End Sub

    <Fact>
    Public Sub Members_AddedAndEditedInTheGridAreSaved()
        Dim sDir As String = NewAppDir(CONFIG_WITH_LAST_USED)
        RunMain(Sub()
                    ClickMenu("Settings")
                    Dim oForm As frmConfig = Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmConfig
                    Dim dgvMembers As DataGridView = GridView(oForm.uGridMembers)
                    ' Two members plus the add row.
                    Assert.Equal(3, dgvMembers.Rows.Count)
                    Assert.Equal("Member ID", dgvMembers.Columns("MemberId").HeaderText)
                    ' The add row is on top; typing into it and leaving it adds the member.
                    dgvMembers.CurrentCell = dgvMembers.Rows(0).Cells("MemberId")
                    dgvMembers.Rows(0).Cells("MemberId").Value = "ca"
                    dgvMembers.Rows(0).Cells("MemberName").Value = "Carol"
                    ' Moving the current cell out of the add row commits Carol; after DoEvents the
                    ' grid has a new add row, making four rows.
                    dgvMembers.CurrentCell = dgvMembers.Rows(1).Cells("MemberId")
                    Application.DoEvents()
                    Assert.Equal(4, dgvMembers.Rows.Count)
                    ' Row 1 still holds Alice, as the saved "al:Alice Smith" shows; an edit to an
                    ' existing row is saved without leaving it first.
                    dgvMembers.Rows(1).Cells("MemberName").Value = "Alice Smith"
                    AnswerMessageBox(DialogResult.OK)
                    oForm.ubtnSave.PerformClick()
                End Sub)
        Dim oMembers As DataTable = ReadConfig(sDir).Tables("Member")
        Assert.Equal(New String() {"al:Alice Smith", "bo:Bob", "ca:Carol"}, oMembers.Rows.Cast(Of DataRow).Select(Function(r) r("MemberId") & ":" & r("MemberName")).OrderBy(Function(s) s).ToArray())
    End Sub

    <Fact>
    Public Sub Exit_EndsTheProgramAndRemovesTheIcon()
        NewAppDir()
        ' The icon is fetched before Main runs so it can still be inspected after Main has
        ' returned.
        Dim oIcon As NotifyIcon = TrayIcon
        RunMain(Sub() ClickMenu("Exit"))
        ' Exit must clear the icon so that nothing is left in the tray.
        Assert.Null(oIcon.Icon)
    End Sub

End Class
