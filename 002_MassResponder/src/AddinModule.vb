' Outlook add-in that replies to each selected mail with a reply template stored in an Access
' database. The constructor builds the toolbar only when the database file exists. Once startup
' completes, LoadResponseTypes fills the drop-down with the names of active templates from
' tblMail. The toolbar's Send button and the entries in the context-menu popup both lead into
' SendMail, which reads the template text and attachment names, then replies to and sends every
' selected mail. CommandBarsUpdate rebuilds that popup from the same table through AddControl, and
' a folder switch shows or hides the toolbar according to the folder's default message class.
' CONNECTION_STRING is shared by all of these methods and is empty when the database is missing.
Option Strict Off
Option Explicit On

Imports AddinExpress.MSO
Imports AddinExpress.Outlook
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Reflection
Imports Helper.Functions._2005.Logging

''' <summary>
''' This GUID and ProgId are what the COM registration functions below write, so changing them
''' registers the add-in as a different COM class.
''' </summary>
<System.Runtime.InteropServices.Guid("6DE085CD-8A37-468A-8F2D-C6C1CA3F2D64"), _
    System.Runtime.InteropServices.ProgId("MassResponder.AddinModule")> _
Public Class AddinModule
	Inherits AddinExpress.MSO.ADXAddinModule

#Region "Add-in Express automatic code"
	
	' Required by Add-in Express - do not modify
	' the methods within this region
	
	Public Overrides Function GetContainer() As System.ComponentModel.IContainer
		' The container is created lazily so that Add-in Express and InitializeComponent share one
		' owner for all designer components.
		If components Is Nothing Then
			components = New System.ComponentModel.Container
		End If
		Return components
	End Function
	
	''' <summary>
	''' Runs when the assembly is registered for COM and hands the type to Add-in Express to write
	''' its registration.
	''' </summary>
	<System.Runtime.InteropServices.ComRegisterFunction()> _
	Public Shared Sub AddinRegister(ByVal t As System.Type)
		AddinExpress.MSO.ADXAddinModule.ADXRegister(t)
	End Sub
	
	<System.Runtime.InteropServices.ComUnregisterFunction()> _
	Public Shared Sub AddinUnregister(ByVal t As System.Type)
		AddinExpress.MSO.ADXAddinModule.ADXUnregister(t)
	End Sub
	
	Public Overrides Sub UninstallControls()
		MyBase.UninstallControls()
	End Sub
	
	''' <summary>
	''' LoadResponseTypes assigns this field a fresh button for every template row and sets only its
	''' caption.
	''' </summary>
	Friend WithEvents oCmdBtn As AddinExpress.MSO.ADXCommandBarButton
	Friend WithEvents imgImage As System.Windows.Forms.ImageList
	''' <summary>
	''' Created on the first CommandBarsUpdate that finds the context menu, then reused and
	''' repointed at that menu on every later update.
	''' </summary>
	Private cmdCommandBar As AddinExpress.MSO.ADXCommandBar
	''' <summary>
	''' Together with the three controls below, this toolbar is shown or hidden as a group in
	''' ExplorerFolderSwitch.
	''' </summary>
	Friend WithEvents cmdbarMassResponder As AddinExpress.MSO.ADXCommandBar
	Friend WithEvents cmdMassResponder As AddinExpress.MSO.ADXCommandBarButton
	Friend WithEvents cmdddlMassResponder As AddinExpress.MSO.ADXCommandBarDropDownList
	Friend WithEvents cmdbtnMassResponder As AddinExpress.MSO.ADXCommandBarButton
	Friend WithEvents adxOutlookEvents As AddinExpress.MSO.ADXOutlookAppEvents
	Private components As System.ComponentModel.IContainer
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinModule))
		Me.adxOutlookEvents = New AddinExpress.MSO.ADXOutlookAppEvents(Me.components)
		Me.imgImage = New System.Windows.Forms.ImageList(Me.components)
		Me.cmdbarMassResponder = New AddinExpress.MSO.ADXCommandBar(Me.components)
		Me.cmdMassResponder = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
		Me.cmdddlMassResponder = New AddinExpress.MSO.ADXCommandBarDropDownList(Me.components)
		Me.cmdbtnMassResponder = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
		'
		'imgImage
		'
		Me.imgImage.ImageStream = CType(resources.GetObject("imgImage.ImageStream"),System.Windows.Forms.ImageListStreamer)
		Me.imgImage.TransparentColor = System.Drawing.Color.White
		Me.imgImage.Images.SetKeyName(0,"")
		Me.imgImage.Images.SetKeyName(1,"")
		Me.imgImage.Images.SetKeyName(2,"")
		Me.imgImage.Images.SetKeyName(3,"")
		Me.imgImage.Images.SetKeyName(4,"")
		Me.imgImage.Images.SetKeyName(5,"")
		Me.imgImage.Images.SetKeyName(6,"")
		Me.imgImage.Images.SetKeyName(7,"")
		Me.imgImage.Images.SetKeyName(8,"")
		Me.imgImage.Images.SetKeyName(9,"")
		Me.imgImage.Images.SetKeyName(10,"")
		Me.imgImage.Images.SetKeyName(11,"")
		Me.imgImage.Images.SetKeyName(12,"")
		Me.imgImage.Images.SetKeyName(13,"")
		Me.imgImage.Images.SetKeyName(14,"")
		Me.imgImage.Images.SetKeyName(15,"logobright1.ico")
		Me.imgImage.Images.SetKeyName(16,"logobright2.ico")
		Me.imgImage.Images.SetKeyName(17,"logo-23-1.ico")
		Me.imgImage.Images.SetKeyName(18,"NOTEL.ico")
		Me.imgImage.Images.SetKeyName(19,"newlogo.ico")
		'
		'cmdbarMassResponder
		'
		Me.cmdbarMassResponder.CommandBarName = "GC Mass Responder"
		Me.cmdbarMassResponder.CommandBarTag = "d9cedc9e-051d-4bbc-b7a3-c332cea043c4"
		Me.cmdbarMassResponder.Controls.Add(Me.cmdMassResponder)
		Me.cmdbarMassResponder.Controls.Add(Me.cmdddlMassResponder)
		Me.cmdbarMassResponder.Controls.Add(Me.cmdbtnMassResponder)
		Me.cmdbarMassResponder.Position = AddinExpress.MSO.ADXMsoBarPosition.msoBarTop
		Me.cmdbarMassResponder.Temporary = true
		Me.cmdbarMassResponder.UpdateCounter = 28
		Me.cmdbarMassResponder.UseForRibbon = true
		'
		'cmdMassResponder
		'
		Me.cmdMassResponder.BeginGroup = true
		Me.cmdMassResponder.Caption = "Select Response Message"
		Me.cmdMassResponder.ControlTag = "e5cd46f1-faab-4988-a461-66190a934040"
		Me.cmdMassResponder.Image = 19
		Me.cmdMassResponder.ImageList = Me.imgImage
		Me.cmdMassResponder.ImageTransparentColor = System.Drawing.Color.White
		Me.cmdMassResponder.OlExplorerItemTypes = CType((AddinExpress.MSO.ADXOlExplorerItemTypes.olMailItem Or AddinExpress.MSO.ADXOlExplorerItemTypes.olPostItem), AddinExpress.MSO.ADXOlExplorerItemTypes)
		Me.cmdMassResponder.OlInspectorItemTypes = CType((AddinExpress.MSO.ADXOlInspectorItemTypes.olMail Or AddinExpress.MSO.ADXOlInspectorItemTypes.olPost), AddinExpress.MSO.ADXOlInspectorItemTypes)
		Me.cmdMassResponder.OlItemTypeAction = AddinExpress.MSO.ADXOLItemTypeAction.olEnable
		Me.cmdMassResponder.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
		Me.cmdMassResponder.Temporary = true
		Me.cmdMassResponder.TooltipText = "EvvaVio - Mass Auto Responder"
		Me.cmdMassResponder.UpdateCounter = 47
		'
		'cmdddlMassResponder
		'
		Me.cmdddlMassResponder.ControlTag = "6238509a-d026-4632-aa53-808b3cf6eb3f"
		Me.cmdddlMassResponder.DropDownWidth = 172
		Me.cmdddlMassResponder.OlExplorerItemTypes = CType((AddinExpress.MSO.ADXOlExplorerItemTypes.olMailItem Or AddinExpress.MSO.ADXOlExplorerItemTypes.olPostItem), AddinExpress.MSO.ADXOlExplorerItemTypes)
		Me.cmdddlMassResponder.OlInspectorItemTypes = CType((AddinExpress.MSO.ADXOlInspectorItemTypes.olMail Or AddinExpress.MSO.ADXOlInspectorItemTypes.olPost), AddinExpress.MSO.ADXOlInspectorItemTypes)
		Me.cmdddlMassResponder.OlItemTypeAction = AddinExpress.MSO.ADXOLItemTypeAction.olEnable
		Me.cmdddlMassResponder.Temporary = true
		Me.cmdddlMassResponder.UpdateCounter = 15
		Me.cmdddlMassResponder.Width = 175
		'
		'cmdbtnMassResponder
		'
		Me.cmdbtnMassResponder.Caption = "Send"
		Me.cmdbtnMassResponder.ControlTag = "568fb48b-1dc6-407b-b5c9-f66dd3205636"
		Me.cmdbtnMassResponder.FaceID = 3738
		Me.cmdbtnMassResponder.ImageTransparentColor = System.Drawing.Color.Transparent
		Me.cmdbtnMassResponder.OlExplorerItemTypes = CType((AddinExpress.MSO.ADXOlExplorerItemTypes.olMailItem Or AddinExpress.MSO.ADXOlExplorerItemTypes.olPostItem), AddinExpress.MSO.ADXOlExplorerItemTypes)
		Me.cmdbtnMassResponder.OlInspectorItemTypes = CType((AddinExpress.MSO.ADXOlInspectorItemTypes.olMail Or AddinExpress.MSO.ADXOlInspectorItemTypes.olPost), AddinExpress.MSO.ADXOlInspectorItemTypes)
		Me.cmdbtnMassResponder.OlItemTypeAction = AddinExpress.MSO.ADXOLItemTypeAction.olEnable
		Me.cmdbtnMassResponder.Style = AddinExpress.MSO.ADXMsoButtonStyle.msoButtonIconAndCaption
		Me.cmdbtnMassResponder.Temporary = true
		Me.cmdbtnMassResponder.TooltipText = "Send Auto Response"
		Me.cmdbtnMassResponder.UpdateCounter = 23
		'
		'AddinModule
		'
		Me.AddinName = "MassResponder from www.EvvaVio.example"
		Me.PageTitle = "Mass Responder"
		Me.PageType = "MassResponder.MassResponderConfig"
		Me.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook

	End Sub
#End Region

    ''' <summary>
    ''' The application folder is created before the log is opened inside it. Under On Error Resume
    ''' Next, any failure here is passed over silently. When the database file is absent,
    ''' InitializeComponent is skipped, so no toolbar controls are created and CONNECTION_STRING
    ''' stays empty.
    ''' </summary>
    Public Sub New()
        cmdCommandBar = Nothing
        On Error Resume Next
        If Not System.IO.Directory.Exists(sAppPath) Then System.IO.Directory.CreateDirectory(sAppPath)
        hfLogger.InitializeLog(sAppPath & "\Log.txt", modMain.LogLevel, 10000)
        If System.IO.File.Exists(sDatabasePath) Then
            ' This connection string is handed to oDataAccessObject before every query and is also
            ' used for the attachment adapter in SendMail.
            CONNECTION_STRING = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDatabasePath & ";user Id=admin;Password=;"
            InitializeComponent()
        Else
            CONNECTION_STRING = ""
        End If
    End Sub

    ''' <summary>
    ''' The Outlook application object, through which every handler below reaches ActiveExplorer.
    ''' </summary>
    Public ReadOnly Property OutlookApp() As Outlook._Application
        Get
            Return CType(HostApplication, Outlook._Application)
        End Get
    End Property
    ''' <summary>
    ''' Sends using whatever text the drop-down shows; an empty choice ends in SendMail's warning.
    ''' </summary>
    Private Sub cmdbtnMassResponder_Click(ByVal sender As System.Object) Handles cmdbtnMassResponder.Click
        On Error Resume Next
        Call SendMail(cmdddlMassResponder.Text)
    End Sub

    ''' <summary>
    ''' The sender is the clicked context-menu control, read late-bound under Option Strict Off. Its
    ''' caption is the template name that AddControl gave it.
    ''' </summary>
    Private Sub SendAllClick_Event(ByVal sender As System.Object)
        On Error Resume Next
        Call SendMail(sender.Caption)
    End Sub

    ''' <summary>
    ''' The drop-down is filled once, after Outlook has finished loading the add-in.
    ''' </summary>
    Private Sub AddinModule_AddinStartupComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.AddinStartupComplete
        On Error Resume Next
        Call LoadResponseTypes()
    End Sub

    ''' <summary>
    ''' Adds a control with the given tag to a bar or popup and wires its event. CommandBarsUpdate
    ''' calls this again and again with the same tags. Removing the handler from a control that
    ''' already has that tag keeps handlers from piling up, and the removal matches because
    ''' delegates compare equal by target and method.
    ''' </summary>
    Private Function AddControl(ByVal Container As Object, ByVal CtrlType As Type, ByVal Caption As String, _
                                ByVal ControlTag As String, ByVal Before As Integer, _
                                ByVal BeginGroup As Boolean, ByVal EventHandler As Object) As ADXCommandBarControl
        On Error Resume Next
        Dim Ctrl As ADXCommandBarControl = Nothing
        Dim Controls As ADXBaseControlCollection = Nothing

        ' Container is late-bound: either an ADXCommandBar or a popup control returned by an
        ' earlier AddControl call.
        Controls = Container.Controls()

        If Not EventHandler Is Nothing Then
            Ctrl = Controls.GetControlByControlTag(ControlTag, False)
            If Not Ctrl Is Nothing Then
                ' Dispatch is by type name. A popup matches no case, so any handler passed with a
                ' popup, as at the context-menu call, is neither removed nor attached.
                Select Case CtrlType.Name
                    Case "ADXCommandBarButton"
                        RemoveHandler Ctrl.AsButton.Click, CType(EventHandler, ADXClick_EventHandler)
                    Case "ADXCommandBarComboBox"
                        RemoveHandler Ctrl.AsComboBox.Change, CType(EventHandler, ADXChange_EventHandler)
                    Case "ADXCommandBarDropDownList"
                        RemoveHandler Ctrl.AsDropDownList.Change, CType(EventHandler, ADXChange_EventHandler)
                    Case "ADXCommandBarEdit"
                        RemoveHandler Ctrl.AsEdit.Change, CType(EventHandler, ADXChange_EventHandler)
                End Select
            End If
        End If

        ' Before is the position to insert at. Each template button goes in at position 1, ahead
        ' of those already added, so rows A, B and C end up listed as C, B, A.
        Ctrl = Controls.Add(CtrlType, ControlTag, 1, Before, True)
        Ctrl.BeginGroup = BeginGroup
        Ctrl.Caption = Caption

        Select Case CtrlType.Name
            Case "ADXCommandBarButton"
                ' Buttons show their caption only, because the caption carries the template name.
                Ctrl.AsButton.Style = ADXMsoButtonStyle.msoButtonCaption
                If Not EventHandler Is Nothing Then
                    AddHandler Ctrl.AsButton.Click, CType(EventHandler, ADXClick_EventHandler)
                End If
            Case "ADXCommandBarComboBox"
                If Not EventHandler Is Nothing Then
                    AddHandler Ctrl.AsComboBox.Change, CType(EventHandler, ADXChange_EventHandler)
                End If
            Case "ADXCommandBarDropDownList"
                If Not EventHandler Is Nothing Then
                    AddHandler Ctrl.AsDropDownList.Change, CType(EventHandler, ADXChange_EventHandler)
                End If
            Case "ADXCommandBarEdit"
                If Not EventHandler Is Nothing Then
                    AddHandler Ctrl.AsEdit.Change, CType(EventHandler, ADXChange_EventHandler)
                End If
        End Select

        Return Ctrl
    End Function
    ''' <summary>
    ''' Both checks run before anything is opened: a template name is required, and at least one
    ''' item must be selected in the active explorer.
    ''' </summary>
    Private Sub SendMail(ByVal ResponseProfile As String)
        If ResponseProfile = "" Then
            MessageBox.Show("Please select the response message type that you would like to respond with.", "EvvaVio – Mass Auto Responder v2.01", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If OutlookApp.ActiveExplorer.Selection.Count = 0 Then
            MessageBox.Show("Please select the mail items that you would like to respond to.", "EvvaVio – Mass Auto Responder v2.01", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Outlook object-model warnings stay off only while the replies are built and sent, and
        ' the Finally block turns them back on.
        Dim oDisabler As New SecurityManager
        Dim oMail As Outlook.MailItem = Nothing
        Dim i As Integer
        Dim nResponderID As Integer = 0
        Try
            oDisabler.DisableOOMWarnings = True
            oDataAccessObject.ConnectionString = CONNECTION_STRING

            Dim sResponseText As String = ""
            Dim sAttachments As String() = Nothing
            Dim sPath As String
            Dim dsReplyAttachment As New DataSet

            ' Single quotes in the name are doubled, so the name O'Brien is queried as 'O''Brien'.
            Dim oReader As System.Data.OleDb.OleDbDataReader = oDataAccessObject.runSQLACCESSDataReader("SELECT * FROM tblMail WHERE Name='" & ResponseProfile.Replace("'", "''") & "'")
            If oReader.HasRows Then
                oReader.Read()
                ' A null Id falls back to 0 and null text to an empty string. Only the first
                ' matching row is used.
                nResponderID = IIf(IsDBNull(oReader.Item("Id")), 0, oReader.Item("Id"))
                sResponseText = IIf(IsDBNull(oReader.Item("MailText")), "", oReader.Item("MailText"))
                oReader.Close()

                ' The adapter uses its own connection. Fill opens and closes a closed connection
                ' by itself, so the state check afterwards only matters if the connection was left
                ' open.
                Dim oConnection As System.Data.OleDb.OleDbConnection
                oConnection = New System.Data.OleDb.OleDbConnection()
                oConnection.ConnectionString = CONNECTION_STRING
                Try
                    ' DISTINCT makes a file name listed twice for one template attach only once. A
                    ' failed Fill is shown and logged, and processing goes on.
                    Dim oDataAdapterReplyAttachment As New System.Data.OleDb.OleDbDataAdapter("SELECT DISTINCT(Attachments) FROM tblAttachments WHERE MailId=" & nResponderID, oConnection)
                    oDataAdapterReplyAttachment.Fill(dsReplyAttachment)
                Catch ex As Exception
                    hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
                    hfLogger.Log("SendMail", "Error was occured when fill dsReplyAttachment  " & Constants.vbNewLine & ex.Message & Constants.vbNewLine & ex.StackTrace, Logger.DetailLevel.Errors)
                End Try
                If oConnection.State = ConnectionState.Open Then oConnection.Close()
            Else
                MessageBox.Show("Could not find the response template. Please contact support@evvavio.example.", "EvvaVio – Mass Auto Responder v2.01", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The reader's connection is closed before this early return. The Finally block
                ' closes it again.
                oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
                Exit Sub
            End If

            ' Outlook collections are 1-based, so the loop runs from 1 to Count.
            For i = 1 To OutlookApp.ActiveExplorer.Selection.Count
                ' Only mail items are answered; a post or other item in the selection is passed over.
                If Not TypeOf OutlookApp.ActiveExplorer.Selection.Item(i) Is Outlook.MailItem Then Continue For
                oMail = OutlookApp.ActiveExplorer.Selection.Item(i)
                Dim oReply As Outlook._MailItem
                oReply = oMail.Reply()
                For j As Integer = 0 To dsReplyAttachment.Tables(0).Rows.Count - 1
                    ' For Id 7 and the file price.pdf, the parts join to sAppPath &
                    ' "\Attachments\7\price.pdf".
                    sAttachments = New String() {sAppPath, "\Attachments\", nResponderID, "\", dsReplyAttachment.Tables(0).Rows(j).Item("Attachments").ToString}
                    sPath = String.Concat(sAttachments)
                    oReply.Attachments.Add(sPath, Type.Missing, Type.Missing, Type.Missing)
                Next

                ' The template goes straight after the closing head tag, above the quoted
                ' original. The upper-case tag is tried first, then the lower-case one. If neither
                ' appears after position 0, the reply is sent without the template text. Every
                ' "edsp" in the stored text becomes "nbsp", so "&edsp;" is written as "&nbsp;".
                If oReply.HTMLBody.IndexOf("</HEAD>") > 0 Then
                    oReply.HTMLBody = oReply.HTMLBody.Replace("</HEAD>", "</HEAD>" & sResponseText.Replace("edsp", "nbsp"))
                ElseIf oReply.HTMLBody.IndexOf("</head>") > 0 Then
                    oReply.HTMLBody = oReply.HTMLBody.Replace("</head>", "</head>" & sResponseText.Replace("edsp", "nbsp"))
                End If

                ' Each reply is saved and then sent within the same pass.
                oReply.Save()
                oReply.Send()
            Next
        Catch ex As Exception
            hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
            hfLogger.Log("SendMail", "Error while sending response. Error returned was " & Constants.vbNewLine & ex.Message & Constants.vbNewLine & ex.StackTrace, Logger.DetailLevel.Errors)
        Finally
            ' Only the mail item last held in oMail is released here.
            If Not oMail Is Nothing Then Runtime.InteropServices.Marshal.ReleaseComObject(oMail)
            oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
            oDisabler.DisableOOMWarnings = False
        End Try
    End Sub
    ''' <summary>
    ''' Returns at once when there is no database. Otherwise it clears the drop-down and refills it,
    ''' so repeated calls do not duplicate the names.
    ''' </summary>
    Public Sub LoadResponseTypes()
        If CONNECTION_STRING = "" Then
            Exit Sub
        End If
        Try
            cmdddlMassResponder.Items.Clear()
            oDataAccessObject.ConnectionString = CONNECTION_STRING
            Dim oReader As System.Data.OleDb.OleDbDataReader = oDataAccessObject.runSQLACCESSDataReader("SELECT Name FROM tblMail WHERE Active=True")
            Try
                If oReader.HasRows Then
                    While oReader.Read
                        oCmdBtn = New ADXCommandBarButton
                        oCmdBtn.Caption = oReader.Item("Name")
                        cmdddlMassResponder.Items.Add(oReader.Item("Name"))
                    End While
                    oReader.Close()
                End If
                ' The reader connection is closed on the success path, in the inner Catch and
                ' again in Finally.
                oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
            Catch ex As Exception
                oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
                hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
                hfLogger.Log("LoadResponseTypes", "Error while reading data. Error returned was" & Constants.vbNewLine & ex.Message & Constants.vbNewLine & ex.StackTrace, Logger.DetailLevel.Errors)
            End Try
        Catch ex As Exception
            hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
            hfLogger.Log("LoadResponseTypes", "Error while loading response types. Error returned was" & Constants.vbNewLine & ex.Message & Constants.vbNewLine & ex.StackTrace, Logger.DetailLevel.Errors)
        Finally
            oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the context-menu popup whenever the command bars update and items are selected.
    ''' Each nested Finally releases the COM objects taken at its own level. The outer empty Catch
    ''' swallows every exception, so nothing from this handler reaches Outlook.
    ''' </summary>
    Private Overloads Sub adxOutlookEvents_CommandBarsUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles adxOutlookEvents.CommandBarsUpdate
        Try
            Dim oFolderInbox As Outlook.MAPIFolder = Nothing
            Dim oCurrentFolder As Outlook.MAPIFolder = Nothing
            Dim oSelection As Outlook.Selection = Nothing
            Dim oNamespace As Outlook.NameSpace = Nothing
            Dim oExplorer As Outlook.Explorer = Nothing
            Dim oCmdBarMain As Office.CommandBar = Nothing

            Try
                oNamespace = OutlookApp.GetNamespace("MAPI")
                oExplorer = OutlookApp.ActiveExplorer
                Try
                    oFolderInbox = oNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
                    oCurrentFolder = oExplorer.CurrentFolder
                    Try
                        ' Reading the selection can throw. The error is ignored and oSelection
                        ' stays Nothing.
                        oSelection = oExplorer.Selection
                    Catch
                    End Try
                    Dim oCmdBarControl As ADXCommandBarControl
                    Dim dsGetFiles As New DataSet
                    Dim j As Integer

                    ' These type objects come from throwaway instances and feed AddControl's
                    ' type-name dispatch and Controls.Add.
                    Dim typeCmdBarButton As Type = (New ADXCommandBarButton).GetType
                    Dim typeCmdBarPopup As Type = (New ADXCommandBarPopup).GetType

                    If Not oSelection Is Nothing And oSelection.Count > 0 Then
                        ' FindCommandBarObj searches CommandBarsObj, so it is pointed at the
                        ' explorer's bars for the lookup and cleared again after the block.
                        Me.CommandBarsObj = oExplorer.CommandBars
                        Try
                            oCmdBarMain = Me.FindCommandBarObj("Context Menu")
                            If Not oCmdBarMain Is Nothing Then
                                If oCmdBarMain.Controls.Count > 0 Then
                                    If cmdCommandBar Is Nothing Then cmdCommandBar = New ADXCommandBar()
                                    cmdCommandBar.CommandBarObj = oCmdBarMain
                                    cmdCommandBar.UpdateCommandBarObj(Me)
                                    Try
                                        ' The popup uses tag "MY_UNIQUE_TAG 1" at position 2, and
                                        ' its entries are added inside it.
                                        oCmdBarControl = AddControl(cmdCommandBar, typeCmdBarPopup, "Mass Responder", "MY_UNIQUE_TAG 1", 2, True, New ADXClick_EventHandler(AddressOf SendAllClick_Event))
                                        oDataAccessObject.ConnectionString = CONNECTION_STRING
                                        dsGetFiles = oDataAccessObject.runSQLACCESSDataSet("SELECT Name FROM tblMail WHERE Active=True", Nothing)
                                        For j = 0 To dsGetFiles.Tables(0).Rows.Count - 1
                                            ' Row j gets the tag "MY_UNIQUE_TAG " & j + 2, so rows
                                            ' 0, 1 and 2 get tags 2, 3 and 4, which never clash
                                            ' with the popup's tag 1. Because the same tags come
                                            ' back on every update, AddControl can find the
                                            ' earlier controls.
                                            AddControl(oCmdBarControl, typeCmdBarButton, dsGetFiles.Tables(0).Rows(j).Item("Name").ToString, "MY_UNIQUE_TAG " & j + 2 & "", 1, False, New ADXClick_EventHandler(AddressOf SendAllClick_Event))
                                        Next
                                    Catch ex As Exception
                                        hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
                                        hfLogger.Log("adxOutlookEvents_CommandBarsUpdate", "Error in updating outlook command bar. Error returned was " & Constants.vbNewLine & ex.Message & Constants.vbNewLine & ex.StackTrace, Logger.DetailLevel.Errors)
                                    End Try
                                End If
                            End If
                        Finally
                            If Not oCmdBarMain Is Nothing Then Runtime.InteropServices.Marshal.ReleaseComObject(oCmdBarMain)
                            oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
                        End Try
                        Me.CommandBarsObj = Nothing
                    End If
                Finally

                    If Not oSelection Is Nothing Then
                        Runtime.InteropServices.Marshal.ReleaseComObject(oSelection)
                    End If

                    If Not oFolderInbox Is Nothing Then
                        Runtime.InteropServices.Marshal.ReleaseComObject(oFolderInbox)
                    End If

                    If Not oCurrentFolder Is Nothing Then
                        Runtime.InteropServices.Marshal.ReleaseComObject(oCurrentFolder)
                    End If
                    oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
                End Try
            Finally

                If Not oNamespace Is Nothing Then
                    Runtime.InteropServices.Marshal.ReleaseComObject(oNamespace)
                End If

                If Not oExplorer Is Nothing Then
                    Runtime.InteropServices.Marshal.ReleaseComObject(oExplorer)
                End If
                oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
            End Try
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' On each folder switch, the toolbar and its three controls are shown only for folders whose
    ''' default items are mail (IPM.Note) or posts (IPM.Post), and hidden for any other folder.
    ''' </summary>
    Private Sub adxOutlookEvents_ExplorerFolderSwitch(ByVal sender As Object, ByVal explorer As Object) Handles adxOutlookEvents.ExplorerFolderSwitch
        On Error Resume Next
        ' The instance is read through CurrentInstance. If anything fails, On Error Resume Next
        ' moves on to the next statement.
        Dim moduleInstance As AddinModule = CType(CurrentInstance, AddinModule)
        Dim MessageClass As String = moduleInstance.OutlookApp.ActiveExplorer.CurrentFolder.DefaultMessageClass
        If MessageClass = "IPM.Post" Or MessageClass = "IPM.Note" Then
            cmdbarMassResponder.Visible = True
            cmdMassResponder.Visible = True
            cmdddlMassResponder.Visible = True
            cmdbtnMassResponder.Visible = True
        Else
            cmdbarMassResponder.Visible = False
            cmdMassResponder.Visible = False
            cmdddlMassResponder.Visible = False
            cmdbtnMassResponder.Visible = False
        End If
    End Sub

End Class
