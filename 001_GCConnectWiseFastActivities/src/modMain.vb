' Runs a single-instance tray application that loads config.xml into a shared DataSet, then waits
' for the user to open the main form, open settings, sync companies or exit. A left click on the
' tray icon shows the main form filled with the last-used values. Syncing builds a company lookup
' action from the stored URL and credentials, serializes it to XML and sends it to the ConnectWise
' web service. It then replaces the Company table with the reply and saves config.xml. Main must
' load dsConfig first, because every other routine reads row 0 of its Configuration table.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports GC.ConnectWise.FastActivities.ConnectWiseWebServices
Module modMain

    Public APP_NAME As String = "GC - ConnectWise FastActivities"
    ''' <summary>
    ''' config.xml, log.txt and the tray icon are all found next to the executable, whatever the
    ''' working directory is.
    ''' </summary>
    Public APP_PATH As String = AppDomain.CurrentDomain.BaseDirectory

    Public hfLogger As New Helper.Functions._2005.Logging.Logger
    ''' <summary>
    ''' State shared by every routine and form; SyncCompanies replaces its Company table and writes
    ''' the whole set back to config.xml.
    ''' </summary>
    Public dsConfig As New DataSet

    Public WithEvents mnuPopUp As New ContextMenu
    Dim niAppLauncher As New NotifyIcon

    Public Sub Main()
        ' Any failing startup step, such as a missing config.xml or icon file, is skipped and
        ' startup goes on.
        On Error Resume Next
        ' If another process with the same name is running, this new copy kills itself, so a
        ' second launch ends at once.
        If Process.GetProcessesByName(Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            Diagnostics.Process.GetCurrentProcess.Kill()
        End If

        dsConfig.ReadXml(APP_PATH & "\config.xml")
        ' Change ID back to Zero (didn't want to release an update and risk losing the config)
        dsConfig.Tables("Member").Columns.Item("Configuration_Id").DefaultValue = 0
        ' initialize log
        hfLogger.InitializeLog(APP_PATH & "\log.txt", CInt(dsConfig.Tables("Configuration").Rows(0).Item("LogLevel")), 10000)

        ' add the menu to the menu property
        hfLogger.Log("Main", "Create new context menu", Helper.Functions._2005.Logging.Logger.DetailLevel.Debug)

        With mnuPopUp.MenuItems
            hfLogger.Log("menucreation", "menucreation: ", Helper.Functions._2005.Logging.Logger.DetailLevel.Minimum)

            .Add("Settings", AddressOf ShowSettings)
            .Add("Sync Companies", AddressOf SyncCompanies)

            .Add("Exit", AddressOf ExitApplication)
        End With


        With niAppLauncher
            ' MouseClick fires for every button; ShowMainForm acts only on the left button, and
            ' the right button opens the context menu.
            AddHandler .MouseClick, AddressOf ShowMainForm
            .ContextMenu = mnuPopUp
            .Text = "Add activity to ConnectWise"
            .Visible = True
            .Icon = New Icon(APP_PATH & "\Images\favicon.ico")
        End With
        ' Showing and then hiding the form creates it without displaying it; Application.Run with
        ' no form keeps the message loop alive until Application.Exit.
        frmMain.Show()
        frmMain.Visible = False
        Application.Run()
    End Sub

    Public Sub ClearFields()
        On Error Resume Next

        frmMain.utxtSubject.Text = ""
        frmMain.rtxtNotes.Text = ""
        frmMain.utxtSubject.Focus()
        ' ShowMainForm replaces this default with LastUsedDate whenever a configuration row
        ' exists.
        frmMain.udtDueDate.Value = DateTime.Now
    End Sub
    Private Sub ShowMainForm(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next

        ' Show our main form
        If e.Button = Windows.Forms.MouseButtons.Left Then
            frmMain.Visible = True

            ClearFields()
            ' With no configuration row the form keeps the cleared values from ClearFields.
            If dsConfig.Tables("Configuration").Rows.Count > 0 Then
                frmMain.uChkAutoHide.Checked = dsConfig.Tables("Configuration").Rows(0).Item("AutoHide").ToString
                frmMain.ucmbCompany.Text = dsConfig.Tables("Configuration").Rows(0).Item("LastUsedCompany")
                frmMain.ucmbAssignTo.Text = dsConfig.Tables("Configuration").Rows(0).Item("LastUsedMember")
                frmMain.udtDueDate.Value = dsConfig.Tables("Configuration").Rows(0).Item("LastUsedDate")
            End If
        End If
    End Sub

    Private Sub ShowSettings()
        On Error Resume Next

        ' Show our options form

        frmConfig.Show()

    End Sub
    Private Sub ExitApplication()
        ' this could be easier but I have left it long enough
        Application.Exit()
        ' Disposing the icon removes it from the notification area as the application closes.
        niAppLauncher.Dispose()
    End Sub

    Public Sub SyncCompanies()
        Try
            ' Create new configuration service
            frmProgress.Show()
            ' Lets the progress form paint before the blocking web service call.
            System.Windows.Forms.Application.DoEvents()

            Dim CWIntegration As New ConnectWiseWebServices.integration_io
            ' Assign url value
            CWIntegration.Url = dsConfig.Tables("Configuration").Rows(0).Item("Url")
            ' Send request message here
            Dim oLogAction As FindPartnerCompaniesAction = FindPartnerCompaniesAction()
            oLogAction.IntegrationPassword = "****"
            hfLogger.Log("SyncCompanies", "Request message: " & vbCrLf & GetSerializedAction(oLogAction), Helper.Functions._2005.Logging.Logger.DetailLevel.Verbose)

            Dim sNewLinkXML As String = CWIntegration.ProcessClientAction(FindCompaniesActionText)
            ' Write the response here

            hfLogger.Log("SyncCompanies", "Response message: " & vbCrLf & sNewLinkXML, Helper.Functions._2005.Logging.Logger.DetailLevel.Verbose)
            Dim oData As New DataSet
            Dim oReader As New StringReader(sNewLinkXML)
            oData.ReadXml(oReader)
            ' The column is renamed to match the key column of dsConfig's Company table, so Merge
            ' fills that column.
            oData.Tables("Company").Columns("Companies_Id").ColumnName = "Configuration_Id"
            oData.AcceptChanges()
            ' Reset the Company table so we remove old links and merge in our new ones.
            dsConfig.Tables("Company").Rows.Clear()
            ' ToTable(True, ...) keeps only these three columns and drops rows that repeat, so two
            ' identical company rows in the reply become one.
            dsConfig.Tables("Company").Merge(oData.Tables("Company").DefaultView.ToTable(True, "CompanyId", "CompanyName", "Configuration_Id"))
            ' The file is written only after a merge succeeds. If anything throws earlier,
            ' config.xml stays as it was and the error is logged and shown.
            dsConfig.WriteXml(APP_PATH & "\config.xml")
            frmProgress.Close()
            MessageBox.Show("Companies downloaded successfully.", APP_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        Catch ex As Exception
            frmProgress.Close()
            hfLogger.Log("SyncCompanies", "Error while getting companies. Error returned was " & vbCrLf & _
                                  ex.Message & vbCrLf & _
                                  ex.StackTrace, Helper.Functions._2005.Logging.Logger.DetailLevel.Minimum)
            MessageBox.Show("The companies could not be downloaded." & vbCrLf & ex.Message, APP_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    Public Function FindPartnerCompaniesAction() As FindPartnerCompaniesAction
        Try
            ' Create our lookup variables
            Dim oIntegrationAction As New FindPartnerCompaniesAction
            oIntegrationAction.CompanyName = dsConfig.Tables("Configuration").Rows(0).Item("Database")    ' Login company Id
            oIntegrationAction.IntegrationLoginId = dsConfig.Tables("Configuration").Rows(0).Item("UserName") ' Login Id for security
            oIntegrationAction.IntegrationPassword = ConfigPassword() ' Login password for security
            Return oIntegrationAction
        Catch ex As Exception
            hfLogger.Log("FindPartnerCompaniesAction", "Error while getting companies. Error returned was " & vbCrLf & _
                                  ex.Message & vbCrLf & _
                                  ex.StackTrace, Helper.Functions._2005.Logging.Logger.DetailLevel.Minimum)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' config.xml keeps the password protected for the current user, so the file holds no plain
    ''' text. A password that an earlier version kept in plain text is read as it stands.
    ''' </summary>
    Public Function ConfigPassword() As String
        ' This read is outside the Try, so a missing configuration row throws to the caller.
        Dim sPassword As String = dsConfig.Tables("Configuration").Rows(0).Item("Password").ToString
        Try
            ' Unprotect only works for the Windows user who protected the value; text that is not
            ' Base64, or not protected, also ends in the Catch.
            Return Text.Encoding.UTF8.GetString(Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(sPassword), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch
            Return sPassword
        End Try
    End Function

    Public Function ProtectPassword(ByVal Password As String) As String
        ' This is the counterpart of ConfigPassword: the Base64 result goes in the Password
        ' column, and both use no extra entropy.
        Return Convert.ToBase64String(Security.Cryptography.ProtectedData.Protect(Text.Encoding.UTF8.GetBytes(Password), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function

    Public Function FindCompaniesActionText() As String
        ' The bare name calls FindPartnerCompaniesAction, so each request gets a fresh action with
        ' the real stored password.
        Return GetSerializedAction(FindPartnerCompaniesAction)
    End Function



    Public Function GetSerializedAction(ByVal oApiAction As ApiAction) As String
        Dim oStringWriter As New StringWriter
        ' The serializer is built from the runtime type, so the XML has the concrete action's own
        ' root element and members.
        Dim oSerializer As New XmlSerializer(oApiAction.GetType)
        oSerializer.Serialize(oStringWriter, oApiAction)
        Return oStringWriter.ToString
    End Function

End Module
