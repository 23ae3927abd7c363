Imports Microsoft.Office.Core

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The add-in as Outlook loads it: its toolbar, its folder switch, its registration.</summary>
Public Class AddinLoadTests
    Implements IDisposable

    ''' <summary>
    ''' CloseAll runs after each test, disposing the answer timers and every open form so that no
    ''' host window carries over into the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub Load_ShowsToolbarListingActiveTemplates()
        Dim sDir As String = NewAddinDir()
        ' Active is 1 or 0; the inactive "Retired" template must be left out of the list.
        Execute(sDir, "INSERT INTO tblMail (Active, Name, MailText) VALUES (1, 'Thanks', 'a'), (0, 'Retired', 'b'), (1, 'Holiday', 'c')")
        Dim frmHost = StartHost(sDir)
        Dim oBar As CommandBar = Bar(frmHost, "GC Mass Responder")
        Assert.True(oBar.Visible)
        ' The combo box carries no caption, hence the empty middle entry.
        Assert.Equal(New String() {"Select Response Message", "", "Send"}, oBar.Controls.All.Select(Function(c) c.Caption).ToArray())
        ' CommandBar controls and combo list entries both count from 1, so Controls(2) is the
        ' combo and the range starts at 1; the templates keep their insertion order.
        Dim oList As CommandBarComboBox = DirectCast(oBar.Controls(2), CommandBarComboBox)
        Assert.Equal(New String() {"Thanks", "Holiday"}, Enumerable.Range(1, oList.ListCount).Select(Function(i) oList.List(i)).ToArray())
    End Sub

    <Fact>
    Public Sub Load_WithoutDatabaseGivesNoToolbar()
        Dim sDir As String = NewAddinDir(WithDatabase:=False)
        Dim frmHost = StartHost(sDir)
        Assert.Null(Bar(frmHost, "GC Mass Responder"))
        ' CONNECTION_STRING stays as NewAddinDir reset it.
        Assert.Equal("", MassResponder.modMain.CONNECTION_STRING)
    End Sub

    <Fact>
    Public Sub FolderSwitch_ShowsToolbarOnlyInMailFolders()
        Dim frmHost = StartHost(NewAddinDir())
        Dim oBar As CommandBar = Bar(frmHost, "GC Mass Responder")
        Dim oSession = DirectCast(frmHost.AddinModule, MassResponder.AddinModule).OutlookApp.GetNamespace("MAPI")
        ' A calendar folder hides the bar and every control on it; a mail folder such as Sent
        ' Items shows them all again.
        frmHost.SwitchFolder(oSession.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderCalendar))
        Assert.False(oBar.Visible)
        Assert.True(oBar.Controls.All.All(Function(c) Not c.Visible))
        frmHost.SwitchFolder(oSession.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderSentMail))
        Assert.True(oBar.Visible)
        Assert.True(oBar.Controls.All.All(Function(c) c.Visible))
    End Sub

    <Fact>
    Public Sub Registration_RecordsAndRemovesTheAddin()
        ' XDG_CONFIG_HOME is pointed at a fresh folder so registration writes there, and the old
        ' value is restored in Finally even when an assertion fails.
        Dim sConfig As String = Path.Combine(Path.GetTempPath(), "mr-" & Guid.NewGuid().ToString("N"))
        Dim sOldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", sConfig)
        Try
            MassResponder.AddinModule.AddinRegister(GetType(MassResponder.AddinModule))
            Dim sRegistry As String = Path.Combine(sConfig, "AddinExpress", "Addins.txt")
            ' Registration writes one line: the class's full name, a tab, and the assembly's
            ' location.
            Assert.Equal(New String() {"MassResponder.AddinModule" & vbTab & GetType(MassResponder.AddinModule).Assembly.Location}, File.ReadAllLines(sRegistry))
            MassResponder.AddinModule.AddinUnregister(GetType(MassResponder.AddinModule))
            ' Unregistering keeps the file but leaves it empty.
            Assert.Empty(File.ReadAllLines(sRegistry))
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", sOldConfig)
        End Try
    End Sub

End Class
