Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports GC.ConnectWise.FastActivities

''' <summary>
''' Runs the program's own Main against a config.xml in a folder of its own, answers its message
''' boxes and clicks its tray icon and menu the way a user does.
''' </summary>
Friend Module Harness

    Public Function NewAppDir(Optional ByVal ConfigXml As String = Nothing) As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "fa-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(sDir, "Images"))
        Dim sBase As String = AppDomain.CurrentDomain.BaseDirectory
        File.Copy(Path.Combine(sBase, "Images", "favicon.ico"), Path.Combine(sDir, "Images", "favicon.ico"))
        If ConfigXml Is Nothing Then
            File.Copy(Path.Combine(sBase, "config.xml"), Path.Combine(sDir, "config.xml"))
        Else
            File.WriteAllText(Path.Combine(sDir, "config.xml"), ConfigXml)
        End If
        ' A fresh program state for each run, as a new process would have.
        modMain.APP_PATH = sDir & Path.DirectorySeparatorChar
        modMain.dsConfig = New DataSet
        modMain.mnuPopUp = New ContextMenu
        ModuleField("niAppLauncher").SetValue(Nothing, New NotifyIcon)
        Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmMain = Nothing
        Global.GC.ConnectWise.FastActivities.My.MyProject.Forms.frmConfig = Nothing
        Return sDir
    End Function

    Public Function ModuleField(ByVal Name As String) As FieldInfo
        Return GetType(modMain).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static)
    End Function

    Public ReadOnly Property TrayIcon As NotifyIcon
        Get
            Return CType(ModuleField("niAppLauncher").GetValue(Nothing), NotifyIcon)
        End Get
    End Property

    Public Sub ClickTray(ByVal Button As MouseButtons)
        GetType(NotifyIcon).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(TrayIcon, New Object() {New MouseEventArgs(Button, 1, 0, 0, 0)})
    End Sub

    Public Sub ClickMenu(ByVal Caption As String)
        For Each oItem As MenuItem In modMain.mnuPopUp.MenuItems
            If oItem.Text = Caption Then oItem.PerformClick() : Exit Sub
        Next
        Throw New InvalidOperationException("No menu item " & Caption)
    End Sub

    ''' <summary>
    ''' Runs Main; once its message loop runs, Check runs, then the program ends through its own
    ''' Exit menu item unless Check ended it. A failure in Check is thrown after Main returns.
    ''' </summary>
    Public Sub RunMain(ByVal Check As Action)
        Dim oFailure As Exception = New InvalidOperationException("Main ended before its message loop ran")
        Dim tmrCheck As New Timer With {.Interval = 50}
        Dim tmrWatchdog As New Timer With {.Interval = 30000}
        AddHandler tmrCheck.Tick, Sub()
                                      tmrCheck.Stop()
                                      oFailure = Nothing
                                      Try
                                          Check()
                                      Catch ex As Exception
                                          oFailure = ex
                                      End Try
                                      ' Under Mono a disposed NotifyIcon stays Visible but loses its icon.
                                      If TrayIcon.Icon IsNot Nothing Then ClickMenu("Exit")
                                  End Sub
        AddHandler tmrWatchdog.Tick, Sub()
                                         tmrWatchdog.Stop()
                                         oFailure = New TimeoutException("Main did not end")
                                         Application.ExitThread()
                                     End Sub
        tmrCheck.Start()
        tmrWatchdog.Start()
        modMain.Main()
        tmrWatchdog.Stop()
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            oForm.Dispose()
        Next
        If oFailure IsNot Nothing Then Throw New Exception(oFailure.Message, oFailure)
    End Sub

    ''' <summary>Answers the next message box with the given button and keeps its message.</summary>
    Public Function AnswerMessageBox(ByVal Answer As DialogResult) As List(Of String)
        Dim oTexts As New List(Of String)
        Dim tmrAnswer As New Timer With {.Interval = 50}
        AddHandler tmrAnswer.Tick, Sub()
                                       Dim oBox As Form = Application.OpenForms.Cast(Of Form).LastOrDefault()
                                       If oBox Is Nothing OrElse oBox.GetType().Name <> "MessageBoxForm" Then Exit Sub
                                       tmrAnswer.Stop()
                                       oTexts.Add(CStr(oBox.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oBox)))
                                       oBox.DialogResult = Answer
                                       oBox.Close()
                                   End Sub
        tmrAnswer.Start()
        Return oTexts
    End Function

    Public Function GridView(ByVal Grid As Control) As DataGridView
        Return Grid.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>Starts the integration service stand-in on a free localhost port, serving DataFile.</summary>
    Public Function StartService(ByVal DataFile As String) As HttpListener
        ' Port 0 lets the system pick a free port.
        Dim oProbe As New TcpListener(Dns.GetHostAddresses("localhost")(0), 0)
        oProbe.Start()
        Dim nPort As Integer = CType(oProbe.LocalEndpoint, IPEndPoint).Port
        oProbe.Stop()
        Return IntegrationService.modService.Start(nPort, DataFile)
    End Function

    Public Function ReadConfig(ByVal AppDir As String) As DataSet
        Dim oConfig As New DataSet
        oConfig.ReadXml(Path.Combine(AppDir, "config.xml"))
        Return oConfig
    End Function

End Module
