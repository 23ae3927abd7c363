Imports GC.ConnectWise.FastActivities

''' <summary>The jobs that talk to the integration service, run against its stand-in.</summary>
Public Class ServiceJobTests
    Implements IDisposable

    ' Beta Ltd is listed twice: the program keeps one row per distinct company.
    Private Const SERVICE_DATA As String =
        "<Service><Login><CompanyName>db</CompanyName><IntegrationLoginId>u</IntegrationLoginId><IntegrationPassword>p</IntegrationPassword></Login>" &
        "<Company><CompanyId>a1</CompanyId><CompanyName>Acme</CompanyName></Company>" &
        "<Company><CompanyId>b2</CompanyId><CompanyName>Beta Ltd</CompanyName></Company>" &
        "<Company><CompanyId>b2</CompanyId><CompanyName>Beta Ltd</CompanyName></Company>" &
        "<Company><CompanyId>c3</CompanyId><CompanyName>Gamma</CompanyName></Company></Service>"

    ''' <summary>
    ''' GetTempFileName creates the file empty; the constructor fills it, and the listener serves it
    ''' and records what it receives, so ReadData sees what the program sent.
    ''' </summary>
    Private ReadOnly sDataFile As String = Path.GetTempFileName()
    Private ReadOnly oService As Net.HttpListener

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh data file and a
    ''' listener of its own.
    ''' </summary>
    Public Sub New()
        File.WriteAllText(sDataFile, SERVICE_DATA)
        oService = StartService(sDataFile)
    End Sub

    ''' <summary>
    ''' The listener is closed before its data file is deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        oService.Close()
        File.Delete(sDataFile)
    End Sub

    ''' <summary>
    ''' User name u and database db match the service's login row, so the Password argument alone
    ''' decides acceptance: "p" is accepted and anything else is refused. Locally the config holds
    ''' Acme (a1), which the service knows, and Zeta (z9), which it does not.
    ''' </summary>
    Private Function ConfigWith(ByVal Password As String) As String
        Return "<Settings><Configuration><Url>" & oService.Prefixes.First() & "integration_io.asmx</Url><UserName>u</UserName>" &
               "<Password>" & Password & "</Password><Database>db</Database><LogLevel>20</LogLevel><AutoHide>False</AutoHide>" &
               "<LastUsedCompany /><LastUsedMember /><LastUsedDate />" &
               "<Company><CompanyId>a1</CompanyId><CompanyName>Acme</CompanyName></Company>" &
               "<Company><CompanyId>z9</CompanyId><CompanyName>Zeta</CompanyName></Company>" &
               "<Member><MemberId>bo</MemberId><MemberName>Bob</MemberName></Member></Configuration></Settings>"
    End Function

    Private Function ReadData() As DataSet
        Dim oData As New DataSet
        oData.ReadXml(sDataFile)
        Return oData
    End Function

    <Fact>
    Public Sub SyncCompanies_ReplacesCompaniesWithTheServicesOnesAndLogsNoPassword()
        ' The saved password starts empty, so a successful sync proves that the one typed into
        ' Settings is used.
        Dim sDir As String = NewAppDir(ConfigWith(""))
        Dim oMessages As List(Of String) = Nothing
        RunMain(Sub()
                    ' The password is typed in Settings, as a user sets the login.
                    ClickMenu("Settings")
                    Dim oForm As frmConfig = Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmConfig
                    oForm.utxtPassword.Text = "p"
                    ' This answerer takes Save's confirmation; its messages are not checked.
                    AnswerMessageBox(DialogResult.OK)
                    oForm.ubtnSave.PerformClick()
                    ' Only boxes caught by this second answerer are checked, and they must be the
                    ' sync's single success message.
                    oMessages = AnswerMessageBox(DialogResult.OK)
                    ClickMenu("Sync Companies")
                End Sub)
        Assert.Equal(New String() {"Companies downloaded successfully."}, oMessages.ToArray())
        Dim oCompanies As DataTable = ReadConfig(sDir).Tables("Company")
        ' The four service rows become three: Beta Ltd's duplicate collapses, the local-only Zeta
        ' is gone and Acme appears once.
        Assert.Equal(New String() {"a1:Acme", "b2:Beta Ltd", "c3:Gamma"}, oCompanies.Rows.Cast(Of DataRow).Select(Function(r) r("CompanyId") & ":" & r("CompanyName")).OrderBy(Function(s) s).ToArray())
        Dim sLog As String = File.ReadAllText(Path.Combine(sDir, "log.txt"))
        ' The logged login request must show the password masked as "****", never as "p".
        Assert.Contains("<IntegrationPassword>****</IntegrationPassword>", sLog)
        Assert.DoesNotContain("<IntegrationPassword>p<", sLog)
    End Sub

    <Fact>
    Public Sub SyncCompanies_RefusedLoginLeavesConfigUnchangedAndClosesTheProgressForm()
        ' "wrong" does not match the service's password "p", so the login is refused.
        Dim sDir As String = NewAppDir(ConfigWith("wrong"))
        ' The file is read as raw text, so the later check proves it was not rewritten at all.
        Dim sConfig As String = File.ReadAllText(Path.Combine(sDir, "config.xml"))
        RunMain(Sub()
                    AnswerMessageBox(DialogResult.OK)
                    ClickMenu("Sync Companies")
                    ' Checked inside RunMain after the click returns, so the progress form must
                    ' already be closed.
                    Assert.False(Application.OpenForms.OfType(Of frmProgress)().Any())
                End Sub)
        Assert.Equal(sConfig, File.ReadAllText(Path.Combine(sDir, "config.xml")))
        Assert.Contains("Login refused", File.ReadAllText(Path.Combine(sDir, "log.txt")))
    End Sub

    <Fact>
    Public Sub Add_SendsTheActivityKeepsItsValuesAsLastUsedAndClearsTheForm()
        Dim sDir As String = NewAppDir(ConfigWith("p"))
        Dim oMessages As List(Of String) = Nothing
        RunMain(Sub()
                    ClickTray(MouseButtons.Left)
                    Dim oForm As frmMain = Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmMain
                    oForm.ucmbCompany.Text = "Acme"
                    oForm.ucmbAssignTo.Text = "Bob"
                    oForm.utxtSubject.Text = "Call back"
                    ' The line feed in the notes must reach the service unchanged.
                    oForm.rtxtNotes.Text = "line one" & vbLf & "line two"
                    oForm.udtDueDate.Value = New Date(2027, 5, 6)
                    ' With AutoHide checked, the form must hide after a successful add and the
                    ' setting must be saved as "True".
                    oForm.uChkAutoHide.Checked = True
                    oMessages = AnswerMessageBox(DialogResult.OK)
                    oForm.ubtnAdd.PerformClick()
                    Assert.False(oForm.Visible)
                    Assert.Equal("", oForm.utxtSubject.Text)
                    Assert.Equal("", oForm.rtxtNotes.Text)
                End Sub)
        Assert.Equal(New String() {"Activity added successfully."}, oMessages.ToArray())
        ' Single also proves that exactly one activity reached the service.
        Dim oActivity As DataRow = ReadData().Tables("Activity").Rows.Cast(Of DataRow).Single()
        ' Names picked in the form go out as IDs: Acme as a1 and Bob as bo.
        Assert.Equal(New Object() {"Call back", "line one" & vbLf & "line two", "a1", "bo"}, New Object() {oActivity("Subject"), oActivity("Notes"), oActivity("CompanyId"), oActivity("MemberId")})
        Assert.Equal(New Date(2027, 5, 6), CDate(oActivity("DueDate")).Date)
        Dim oRow As DataRow = ReadConfig(sDir).Tables("Configuration").Rows(0)
        ' Last-used values are kept as names, and the due date 2027-05-06 as the text
        ' "2027-05-06".
        Assert.Equal(New Object() {"Acme", "Bob", "2027-05-06", "True"}, New Object() {oRow("LastUsedCompany"), oRow("LastUsedMember"), oRow("LastUsedDate"), oRow("AutoHide")})
    End Sub

    <Fact>
    Public Sub Add_UnknownCompanyIsRefusedAndTheFieldsStay()
        Dim sDir As String = NewAppDir(ConfigWith("p"))
        Dim sConfig As String = File.ReadAllText(Path.Combine(sDir, "config.xml"))
        Dim oMessages As List(Of String) = Nothing
        RunMain(Sub()
                    ClickTray(MouseButtons.Left)
                    Dim oForm As frmMain = Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmMain
                    ' Zeta is in the local list as z9 but absent from the service's companies.
                    oForm.ucmbCompany.Text = "Zeta"
                    oForm.utxtSubject.Text = "Call back"
                    oMessages = AnswerMessageBox(DialogResult.OK)
                    oForm.ubtnAdd.PerformClick()
                    ' After the refusal the form stays open with its typed subject, so the user
                    ' can correct it and retry.
                    Assert.True(oForm.Visible)
                    Assert.Equal("Call back", oForm.utxtSubject.Text)
                End Sub)
        Assert.StartsWith("The activity could not be added.", oMessages.Single())
        ' No Activity table means the service stored nothing, and the unchanged config means no
        ' last-used values were saved.
        Assert.Null(ReadData().Tables("Activity"))
        Assert.Equal(sConfig, File.ReadAllText(Path.Combine(sDir, "config.xml")))
    End Sub

End Class
