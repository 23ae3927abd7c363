Imports GC.ConnectWise.FastActivities
Imports Helper.Functions._2005.Logging

''' <summary>The rules the tray program's jobs rest on.</summary>
Public Class RuleTests

    ''' <summary>
    ''' Builds settings whose login, company and last-used fields are empty and whose Url points at
    ''' port 1, so tests differ only in the log level and in the member rows, which are spliced in
    ''' verbatim; the Integer parameter takes Logger.DetailLevel values directly.
    ''' </summary>
    Private Shared Function ConfigWith(ByVal LogLevel As Integer, ByVal Members As String) As String
        Return "<Settings><Configuration><Url>http://localhost:1/x.asmx</Url><UserName /><Password /><Database />" &
               "<LogLevel>" & LogLevel & "</LogLevel><AutoHide>False</AutoHide><LastUsedCompany /><LastUsedMember /><LastUsedDate />" &
               "<Company><CompanyId /><CompanyName /></Company>" & Members & "</Configuration></Settings>"
    End Function

    <Fact>
    Public Sub Log_KeepsOnlyMessagesWithinTheConfiguredLevel()
        ' At the Minimum level, the startup entry tagged "menucreation" must still be written,
        ' while its "Create new context menu" text and the Verbose message logged below must be
        ' filtered out.
        Dim sDir As String = NewAppDir(ConfigWith(Logger.DetailLevel.Minimum, "<Member><MemberId /><MemberName /></Member>"))
        RunMain(Sub() modMain.hfLogger.Log("Test", "verbose detail", Logger.DetailLevel.Verbose))
        Dim sLog As String = File.ReadAllText(Path.Combine(sDir, "log.txt"))
        Assert.Contains("menucreation", sLog)
        Assert.DoesNotContain("Create new context menu", sLog)
        Assert.DoesNotContain("verbose detail", sLog)
    End Sub

    <Fact>
    Public Sub Log_IsKeptNearItsMaximumSizeDroppingTheOldestLines()
        ' The level is Verbose, so nothing is filtered; the 400 Minimum lines exist only to
        ' overflow the log.
        Dim sDir As String = NewAppDir(ConfigWith(Logger.DetailLevel.Verbose, "<Member><MemberId /><MemberName /></Member>"))
        RunMain(Sub()
                    For i As Integer = 1 To 400
                        modMain.hfLogger.Log("Test", "line " & i, Logger.DetailLevel.Minimum)
                    Next
                End Sub)
        Dim sLog As String = File.ReadAllText(Path.Combine(sDir, "log.txt"))
        ' The range shows that trimming leaves the file just under its cap rather than emptying
        ' it, and the startup entry, being oldest, is the one dropped.
        Assert.InRange(sLog.Length, 9000, 10000)
        Assert.DoesNotContain("menucreation", sLog)
        Assert.Contains("line 400", sLog)
    End Sub

    <Fact>
    Public Sub MemberGrid_DropsBlankMembersButNotTheRowBeingAdded()
        ' The member with a blank ID is dropped on load, so the grid's two rows are the add row
        ' and Alice.
        Dim sDir As String = NewAppDir(ConfigWith(Logger.DetailLevel.Minimum,
            "<Member><MemberId /><MemberName>nobody</MemberName></Member><Member><MemberId>al</MemberId><MemberName>Alice</MemberName></Member>"))
        RunMain(Sub()
                    ClickMenu("Settings")
                    Dim oForm As frmConfig = Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmConfig
                    Dim dgvMembers As DataGridView = GridView(oForm.uGridMembers)
                    Assert.Equal(2, dgvMembers.Rows.Count)
                    ' The name typed first leaves the ID blank while the row is still being added.
                    dgvMembers.CurrentCell = dgvMembers.Rows(0).Cells("MemberName")
                    dgvMembers.Rows(0).Cells("MemberName").Value = "Dave"
                    dgvMembers.Rows(0).Cells("MemberId").Value = "da"
                    dgvMembers.CurrentCell = dgvMembers.Rows(1).Cells("MemberId")
                    ' DoEvents lets the grid finish leaving the add row, which commits Dave before
                    ' Save is pressed.
                    Application.DoEvents()
                    AnswerMessageBox(DialogResult.OK)
                    oForm.ubtnSave.PerformClick()
                End Sub)
        Dim oMembers As DataTable = ReadConfig(sDir).Tables("Member")
        ' Sorting makes the check independent of row order: "nobody" is gone, and Dave is kept
        ' even though his ID was typed last.
        Assert.Equal(New String() {"al", "da"}, oMembers.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("MemberId"))).OrderBy(Function(s) s).ToArray())
    End Sub

End Class
