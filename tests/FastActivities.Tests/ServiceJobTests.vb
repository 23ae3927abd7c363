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

    Private ReadOnly sDataFile As String = Path.GetTempFileName()
    Private ReadOnly oService As Net.HttpListener

    Public Sub New()
        File.WriteAllText(sDataFile, SERVICE_DATA)
        oService = StartService(sDataFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oService.Close()
        File.Delete(sDataFile)
    End Sub

    Private Function ConfigWith(ByVal Password As String) As String
        Return "<Settings><Configuration><Url>" & oService.Prefixes.First() & "integration_io.asmx</Url><UserName>u</UserName>" &
               "<Password>" & Password & "</Password><Database>db</Database><LogLevel>20</LogLevel><AutoHide>False</AutoHide>" &
               "<LastUsedCompany /><LastUsedMember /><LastUsedDate />" &
               "<Company><CompanyId>z9</CompanyId><CompanyName>Zeta</CompanyName></Company>" &
               "<Member><MemberId>bo</MemberId><MemberName>Bob</MemberName></Member></Configuration></Settings>"
    End Function

    <Fact>
    Public Sub SyncCompanies_ReplacesCompaniesWithTheServicesOnesAndLogsNoPassword()
        Dim sDir As String = NewAppDir(ConfigWith("p"))
        Dim oMessages As List(Of String) = Nothing
        RunMain(Sub()
                    oMessages = AnswerMessageBox(DialogResult.OK)
                    ClickMenu("Sync Companies")
                End Sub)
        Assert.Equal(New String() {"Companies downloaded successfully."}, oMessages.ToArray())
        Dim oCompanies As DataTable = ReadConfig(sDir).Tables("Company")
        Assert.Equal(New String() {"a1:Acme", "b2:Beta Ltd", "c3:Gamma"}, oCompanies.Rows.Cast(Of DataRow).Select(Function(r) r("CompanyId") & ":" & r("CompanyName")).OrderBy(Function(s) s).ToArray())
        Dim sLog As String = File.ReadAllText(Path.Combine(sDir, "log.txt"))
        Assert.Contains("<IntegrationPassword>****</IntegrationPassword>", sLog)
        Assert.DoesNotContain("<IntegrationPassword>p<", sLog)
    End Sub

    <Fact>
    Public Sub SyncCompanies_RefusedLoginLeavesConfigUnchanged()
        Dim sDir As String = NewAppDir(ConfigWith("wrong"))
        Dim sConfig As String = File.ReadAllText(Path.Combine(sDir, "config.xml"))
        RunMain(Sub() ClickMenu("Sync Companies"))
        Assert.Equal(sConfig, File.ReadAllText(Path.Combine(sDir, "config.xml")))
        Assert.Contains("Login refused", File.ReadAllText(Path.Combine(sDir, "log.txt")))
    End Sub

End Class
