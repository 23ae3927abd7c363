Imports System.Reflection
Imports Mono.Data.Sqlite
Imports OutlookHost

''' <summary>
''' Gives the add-in a folder of its own (template database, sample mails) and loads it in the
''' Outlook stand-in's window, as Outlook loads it; answers message boxes as a user does.
''' </summary>
Friend Module Harness

    Public Function NewAddinDir(Optional ByVal WithDatabase As Boolean = True) As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "mr-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(sDir, "Mails"))
        File.WriteAllText(Path.Combine(sDir, "Mails", "1.txt"), "From: ann@example.com" & vbLf & "Subject: First" & vbLf & vbLf & "<html><head></head><body><p>one</p></body></html>")
        File.WriteAllText(Path.Combine(sDir, "Mails", "2.txt"), "From: ben@example.com" & vbLf & "Subject: Second" & vbLf & vbLf & "<HTML><HEAD></HEAD><BODY><P>two</P></BODY></HTML>")
        File.WriteAllText(Path.Combine(sDir, "Mails", "3.txt"), "From: cy@example.com" & vbLf & "Subject: Third" & vbLf & vbLf & "<p>three</p>")
        ' The add-in's own folder, as modMain keeps it beside the assembly.
        MassResponder.modMain.sAppPath = sDir
        MassResponder.modMain.sAppPathImage = sDir & "\Images"
        MassResponder.modMain.sDatabasePath = sDir & "\MassResponder.mdb"
        MassResponder.modMain.CONNECTION_STRING = ""
        If WithDatabase Then Execute(sDir, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MassResponder.sql")))
        Return sDir
    End Function

    ''' <summary>Runs SQL on the add-in's database directly, as a user editing it by hand would.</summary>
    Public Function Execute(ByVal AddinDir As String, ByVal Sql As String) As DataTable
        Using oConnection As New SqliteConnection("Data Source=" & Path.Combine(AddinDir, "MassResponder.mdb") & ";Version=3")
            oConnection.Open()
            Dim oTable As New DataTable
            oTable.Load(New SqliteCommand(Sql, oConnection).ExecuteReader())
            Return oTable
        End Using
    End Function

    ''' <summary>Starts the Outlook window with the add-in and the folder's sample mails.</summary>
    Public Function StartHost(ByVal AddinDir As String) As HostForm
        Dim frmHost As New HostForm(GetType(MassResponder.AddinModule).Assembly.Location, Path.Combine(AddinDir, "Mails"), Path.Combine(AddinDir, "Sent"))
        frmHost.Show()
        Application.DoEvents()
        Return frmHost
    End Function

    ''' <summary>The items of the toolbars the host window shows.</summary>
    Public Function ToolbarItems(ByVal Host As HostForm) As List(Of ToolStripItem)
        Dim oItems As New List(Of ToolStripItem)
        For Each pnlBars As FlowLayoutPanel In Host.Controls.OfType(Of FlowLayoutPanel)()
            For Each tsBar As ToolStrip In pnlBars.Controls
                oItems.AddRange(tsBar.Items.Cast(Of ToolStripItem))
            Next
        Next
        Return oItems
    End Function

    ''' <summary>The replies written to the add-in folder's Sent folder, oldest first.</summary>
    Public Function SentMails(ByVal AddinDir As String) As String()
        Dim sSent As String = Path.Combine(AddinDir, "Sent")
        If Not Directory.Exists(sSent) Then Return New String() {}
        Return Directory.GetFiles(sSent).OrderBy(Function(f) f).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    Public Function Bar(ByVal Host As HostForm, ByVal Name As String) As Microsoft.Office.Core.CommandBar
        Return Host.Explorer.CommandBars.All.Find(Function(b) b.Name = Name)
    End Function

    ''' <summary>Answers each message box with the given button, keeping its message, until stopped.</summary>
    Public Function AnswerMessageBoxes(ByVal Answer As DialogResult) As List(Of String)
        Dim oTexts As New List(Of String)
        Dim tmrAnswer As New Timer With {.Interval = 50}
        AddHandler tmrAnswer.Tick, Sub()
                                       Dim oBox As Form = Application.OpenForms.Cast(Of Form).LastOrDefault()
                                       If oBox Is Nothing OrElse oBox.GetType().Name <> "MessageBoxForm" Then Exit Sub
                                       oTexts.Add(CStr(oBox.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oBox)))
                                       oBox.DialogResult = Answer
                                       oBox.Close()
                                   End Sub
        tmrAnswer.Start()
        MessageBoxTimers.Add(tmrAnswer)
        Return oTexts
    End Function

    Public ReadOnly MessageBoxTimers As New List(Of Timer)

    ''' <summary>Closes what a test left open: the host windows, dialogs and answering timers.</summary>
    Public Sub CloseAll()
        For Each tmrAnswer As Timer In MessageBoxTimers
            tmrAnswer.Dispose()
        Next
        MessageBoxTimers.Clear()
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            oForm.Dispose()
        Next
    End Sub

End Module
