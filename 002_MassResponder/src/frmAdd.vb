' Creates or edits one auto-response profile: its name, active flag, formatted body text and
' attached files. Load reads the profile's stored attachment names into dtFileName and keeps a
' copy as dsInitializeData. Grid edits rebuild dtFileName through GetAllFileName, and each rebuild
' is rebound to the grid as dsParentChild. Save writes the tblMail row first, then replaces the
' tblAttachments rows, then copies or deletes files in the profile's folder under
' sAppPath\Attachments by comparing the current list with the load-time copy, and finally asks the
' add-in module to reload its response types. The toolbar handlers turn tool clicks and values
' into style strings for the text editor, and EditStateChanged reflects the caret's style back
' onto the toolbar, with toolbar events switched off while it does so to avoid feedback.
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinToolbars
Imports Helper.Functions._2005.Logging

Public Class frmAdd
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Used as the form caption and as the title of every message box and error display in this
    ''' form.
    ''' </summary>
    Private Const DEFAULT_MAIN_TITLE As String = "EvvaVio – Mass Auto Responder v2.01"
    ''' <summary>
    ''' Profile key given to the constructor. Zero means a new profile, so Save inserts into
    ''' tblMail. Any other value is the tblMail row to update and also names that profile's
    ''' attachments folder.
    ''' </summary>
    Dim iID As Integer
    ' Declare variable to store the style of the clicked item on preview.
    Dim prePreviewStyle As String
    ''' <summary>
    ''' Working attachment list with the columns "File Name" and "Path". Path ends in a backslash,
    ''' so Path &amp; File Name is the full file path. GetAllFileName appends to it, a grid delete
    ''' clears and rebuilds it, and Save inserts one tblAttachments row per row here.
    ''' </summary>
    Dim dtFileName As New DataTable
    ''' <summary>
    ''' Latest copy of the attachment list returned by GetAllFileName and bound to the grid. Save
    ''' compares it by file name with dsInitializeData to decide which files to copy or delete.
    ''' </summary>
    Dim dsParentChild As New DataSet
    ''' <summary>
    ''' ID of the profile row just inserted, read back from tblMail and used for its attachment rows
    ''' and folder name.
    ''' </summary>
    Dim iMaxId As Integer
    Dim dtAttachments As New DataTable
    Dim dsAttachments As New DataSet
    ''' <summary>
    ''' Copy of the attachment list as it stood after Load, before any edits. Its Path values point
    ''' into the profile's attachments folder, which lets Save delete stored files that were dropped
    ''' from the list.
    ''' </summary>
    Dim dsInitializeData As New DataSet

#Region " Public Methods "

    ''' <summary>
    ''' Pass 0 to add a profile, or the ID of an existing tblMail row to edit it. Load and Save both
    ''' branch on this value.
    ''' </summary>
    Public Sub New(ByVal ID As Integer)

        InitializeComponent()

        iID = ID
    End Sub


#End Region

#Region " Form Events "

    'Frm_Load Event
    Private Sub frmAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ds As DataSet
        Dim intCount As Integer

        Me.Text = DEFAULT_MAIN_TITLE

        Try
            ds = New DataSet
            oDataAccessObject.ConnectionString = CONNECTION_STRING
            ' DISTINCT stops a name stored twice for this profile from showing twice in the grid.
            ds = oDataAccessObject.runSQLACCESSDataSet("SELECT DISTINCT(Attachments) FROM tblAttachments WHERE MailId=" & iID, Nothing)

            ' For an existing profile with stored files, each name is appended with the profile
            ' folder as its path. Otherwise the call with two empty strings only creates the empty
            ' two-column schema, so the grid still has its columns.
            If iID <> 0 And ds.Tables(0).Rows.Count <> 0 Then

                For intCount = 0 To ds.Tables(0).Rows.Count - 1
                    ' Each call returns a copy of the whole list so far, so after the last pass
                    ' both the grid and dsInitializeData hold every row. Example: a.txt and b.pdf
                    ' for profile 7 give two rows, both with Path sAppPath\Attachments\7\.
                    dsParentChild = GetAllFileName(ds.Tables(0).Rows(intCount).Item("Attachments").ToString, sAppPath & "\Attachments\" & iID & "\")
                    ugFileAttach.DataSource = dsParentChild
                    dsInitializeData = dsParentChild.Copy
                Next
            Else
                dsParentChild = GetAllFileName("", "")
                ugFileAttach.DataSource = dsParentChild
                dsInitializeData = dsParentChild.Copy
            End If
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("frmAdd_Load", "Error occured when Loading the page. Error returned was" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        Finally
            ' Runs whether or not the query failed.
            Call oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
        End Try

        ' Sits outside the Try, so the toolbar defaults are set even when loading the attachments
        ' failed.
        Initialize()
    End Sub

    'Save button click for the frmAdd
    Private Sub ubtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubtnSave.Click
        Dim strSQL As String
        Dim intCount As Integer
        Dim strFileNameSaved As String = ""
        Dim dsMaxID As DataSet

        Try
            'Mail Name Empty validation
            If utxtName.Text = "" Then
                MessageBox.Show("Please enter the profile name.", DEFAULT_MAIN_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                utxtName.Focus()
                Exit Sub
            End If

            oDataAccessObject.ConnectionString = CONNECTION_STRING

            For intCount = 0 To dtFileName.Rows.Count - 1
                If strFileNameSaved = "" Then
                    strFileNameSaved = strFileNameSaved & dtFileName.Rows(intCount).Item("File Name").ToString
                Else
                    strFileNameSaved = strFileNameSaved & "," & dtFileName.Rows(intCount).Item("File Name").ToString
                End If
            Next

            Try
                If iID = 0 Then
                    'for insert
                    strSQL = "INSERT INTO tblMail " & _
                                        "(Active,Name,MailText) " & _
                                        "VALUES " & _
                                        "(@Active,@Name,@MailText)"
                    ' Parameters are added in the order their placeholders appear in the
                    ' statement, because OLE DB commands bind parameters by position rather than
                    ' by name.
                    oDataAccessObject.AddOLEDBParameter("@Active", uceActive.Checked, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBBoolean, 0, ParameterDirection.Input)
                    oDataAccessObject.AddOLEDBParameter("@Name", utxtName.Text, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString, 0, ParameterDirection.Input)
                    oDataAccessObject.AddOLEDBParameter("@MailText", urtbMailText.Value, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString, 0, ParameterDirection.Input)
                    oDataAccessObject.runSQLOledb(strSQL)
                Else
                    'for save
                    strSQL = "UPDATE tblMail SET Active=@Active,Name=@Name,MailText=@MailText WHERE ID=@ID"
                    ' Same order as the placeholders, with @ID last because it belongs to the
                    ' WHERE clause.
                    oDataAccessObject.AddOLEDBParameter("@Active", uceActive.Checked, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBBoolean, 0, ParameterDirection.Input)
                    oDataAccessObject.AddOLEDBParameter("@Name", utxtName.Text, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString, 0, ParameterDirection.Input)
                    oDataAccessObject.AddOLEDBParameter("@MailText", urtbMailText.Value, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString, 0, ParameterDirection.Input)
                    oDataAccessObject.AddOLEDBParameter("@ID", iID, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBInteger, 0, ParameterDirection.Input)
                    oDataAccessObject.runSQLOledb(strSQL)
                End If
            Catch ex As Exception
                Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                Call hfLogger.Log("ubtnSave_Click", "Error occured while inserting data. Error returned was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                ' The profile was not stored: no attachments are saved for it, and the form stays
                ' open, as after the name check, so the user can save again or close.
                Exit Sub
            End Try

            oDataAccessObject.ConnectionString = CONNECTION_STRING
            Try
                strSQL = ""
                If iID = 0 Then
                    oDataAccessObject.ConnectionString = CONNECTION_STRING
                    ' The new row's ID is not returned by the insert, so it is read back as the
                    ' largest ID in tblMail.
                    dsMaxID = New DataSet

                    Try
                        dsMaxID = oDataAccessObject.runSQLACCESSDataSet("SELECT MAX(ID) FROM tblMail", Nothing)
                    Catch ex As Exception
                        Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                        Call hfLogger.Log("ubtnSave_Click", "Error occured while getting dataset object. Error returned was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                    End Try

                    ' Val turns the single result cell into a number. Example: if MAX(ID) is 42,
                    ' files go into sAppPath\Attachments\42.
                    iMaxId = Val(dsMaxID.Tables(0).Rows(0).Item(0))

                    ' Each profile keeps its files in its own folder named after its ID.
                    If Not IO.Directory.Exists(sAppPath & "\Attachments\" & iMaxId & "") Then
                        IO.Directory.CreateDirectory(sAppPath & "\Attachments\" & iMaxId & "")
                    End If

                    oDataAccessObject.ConnectionString = CONNECTION_STRING

                    For intCount = 0 To dtFileName.Rows.Count - 1
                        ' The insert and the copy share one Try. A failed insert therefore also
                        ' skips that file's copy, and one file's error does not stop the later
                        ' files. The source is Path & File Name, e.g. "C:\Docs\" & "a.txt", and a
                        ' file of the same name in the profile folder is overwritten.
                        Try
                            strSQL = "INSERT INTO tblAttachments " & _
                                       "(MailId,Attachments) " & _
                                       "VALUES " & _
                                       "(@MailId,@Attachments)"

                            oDataAccessObject.AddOLEDBParameter("@MailId", iMaxId, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBInteger, 0, ParameterDirection.Input)
                            oDataAccessObject.AddOLEDBParameter("@Attachments", dtFileName.Rows(intCount).Item("File Name"), DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString, 0, ParameterDirection.Input)
                            oDataAccessObject.runSQLOledb(strSQL)

                            IO.File.Copy(dtFileName.Rows(intCount).Item("Path").ToString & dtFileName.Rows(intCount).Item("File Name").ToString, sAppPath & "\Attachments\" & iMaxId & "\" & dtFileName.Rows(intCount).Item("File Name").ToString, True)
                        Catch ex As Exception
                            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                            Call hfLogger.Log("ubtnSave_Click", "Error occured while saving the file to backend. Error returned was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                        End Try
                    Next
                Else
                    If iID <> 0 Then
                        oDataAccessObject.ConnectionString = CONNECTION_STRING
                        Try
                            ' For an existing profile the attachment rows are replaced wholesale:
                            ' every row for the ID is deleted, then one row is inserted per
                            ' current list entry. This keeps the table matching the list even when
                            ' entries were removed.
                            strSQL = "DELETE FROM tblAttachments WHERE MailId=" & iID
                            oDataAccessObject.runOLEDB(strSQL)
                        Catch ex As Exception
                            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                            Call hfLogger.Log("ubtnSave_Click", "Error occured while deleting the data to backend. Error return was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                        End Try

                        oDataAccessObject.ConnectionString = CONNECTION_STRING

                        If dtFileName.Rows.Count <> 0 Then
                            For intCount = 0 To dtFileName.Rows.Count - 1
                                Try
                                    strSQL = "INSERT INTO tblAttachments " & _
                                                "(MailId,Attachments) " & _
                                                "VALUES " & _
                                                "(@MailId,@Attachments)"
                                    oDataAccessObject.AddOLEDBParameter("@MailId", iID, DataAccess.OLEDBAccess.OLEDBDataType.OLEDBInteger, 0, ParameterDirection.Input)
                                    oDataAccessObject.AddOLEDBParameter("@Attachments", dtFileName.Rows(intCount).Item("File Name"), DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString, 0, ParameterDirection.Input)
                                    oDataAccessObject.runSQLOledb(strSQL)
                                Catch ex As Exception
                                    Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                                    Call hfLogger.Log("ubtnSave_Click", "Error occured while inserting data.Error return was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                                End Try
                            Next
                        End If

                        'When the Un-Checked File is unchecked kill it
                        If dsInitializeData.Tables(0).Rows.Count <> 0 And dsParentChild.Tables(0).Rows.Count <> 0 Then
                            ' Each file in the load-time copy is looked up by name in the current
                            ' list, and one that is no longer listed is deleted from the path it
                            ' was loaded with, which is the profile folder. Example: loaded {a, b}
                            ' and current {b, c} deletes a. This block and the next run only when
                            ' both lists are non-empty.
                            For intCount = 0 To dsInitializeData.Tables(0).Rows.Count - 1
                                Dim intDCount As Integer
                                Dim blCheck As Boolean = False
                                For intDCount = 0 To dsParentChild.Tables(0).Rows.Count - 1
                                    If dsInitializeData.Tables(0).Rows(intCount).Item("File Name").ToString = dsParentChild.Tables(0).Rows(intDCount).Item("File Name").ToString Then
                                        blCheck = True
                                    End If
                                Next
                                Try
                                    If blCheck = False Then
                                        IO.File.Delete(dsInitializeData.Tables(0).Rows(intCount).Item("Path").ToString & dsInitializeData.Tables(0).Rows(intCount).Item("File Name").ToString)
                                    End If
                                Catch ex As Exception
                                    Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                                    Call hfLogger.Log("ubtnSave_Click", "Error occured while deleting the file.Error return was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                                End Try
                            Next
                        End If

                        'When the File is checked then copy the file.
                        If dsInitializeData.Tables(0).Rows.Count <> 0 And dsParentChild.Tables(0).Rows.Count <> 0 Then
                            ' Reverse check: each listed file whose name was not loaded is copied
                            ' from its picked path into the profile folder. With the example above
                            ' this copies c. Because matching is by name only, a newly picked file
                            ' with the same name as a stored one is not copied.
                            For intCount = 0 To dsParentChild.Tables(0).Rows.Count - 1
                                Dim intDCount As Integer
                                Dim blCheck As Boolean = False
                                For intDCount = 0 To dsInitializeData.Tables(0).Rows.Count - 1
                                    If dsParentChild.Tables(0).Rows(intCount).Item("File Name").ToString = dsInitializeData.Tables(0).Rows(intDCount).Item("File Name").ToString Then
                                        blCheck = True
                                    End If
                                Next
                                Try
                                    If blCheck = False Then
                                        IO.File.Copy(dsParentChild.Tables(0).Rows(intCount).Item("Path").ToString & dsParentChild.Tables(0).Rows(intCount).Item("File Name").ToString, sAppPath & "\Attachments\" & iID & "\" & dsParentChild.Tables(0).Rows(intCount).Item("File Name").ToString, True)
                                    End If
                                Catch ex As Exception
                                    Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                                    Call hfLogger.Log("ubtnSave_Click", "Error occured while copying the file.Error return was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                                End Try
                            Next
                        End If

                        'When there were no attachments before
                        If dsInitializeData.Tables(0).Rows.Count = 0 And dsParentChild.Tables(0).Rows.Count <> 0 Then
                            ' Covers a profile that had no stored files. Unlike the two blocks
                            ' above, one Try wraps the whole loop, so the first failed copy stops
                            ' the rest. When both lists are empty, none of these four blocks runs.
                            Try
                                For intCount = 0 To dsParentChild.Tables(0).Rows.Count - 1
                                    IO.File.Copy(dsParentChild.Tables(0).Rows(intCount).Item("Path").ToString & dsParentChild.Tables(0).Rows(intCount).Item("File Name").ToString, sAppPath & "\Attachments\" & iID & "\" & dsParentChild.Tables(0).Rows(intCount).Item("File Name").ToString, True)
                                Next
                            Catch ex As Exception
                                Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                                Call hfLogger.Log("ubtnSave_Click", "Error occured while copying the file.Error return was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                            End Try

                        End If

                        'When all attachments are Un-checked
                        If dsInitializeData.Tables(0).Rows.Count <> 0 And dsParentChild.Tables(0).Rows.Count = 0 Then
                            ' Covers a list emptied by the user: every loaded file is deleted. A
                            ' single Try again wraps the loop, so the first failure stops the
                            ' remaining deletes.
                            Try
                                For intCount = 0 To dsInitializeData.Tables(0).Rows.Count - 1
                                    IO.File.Delete(dsInitializeData.Tables(0).Rows(intCount).Item("Path").ToString & dsInitializeData.Tables(0).Rows(intCount).Item("File Name").ToString)
                                Next
                            Catch ex As Exception
                                Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                                Call hfLogger.Log("ubtnSave_Click", "Error occured while deleting the file.Error return was " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
                            End Try
                        End If
                    End If
                End If

            Catch ex As Exception
                Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
                Call hfLogger.Log("ubtnSave_Click", "Error occured when copying the file. Error returned was" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
            End Try

            'Load the response types for the addin
            Dim ofrmOutlookAddin As AddinModule
            ' The running add-in module is reached through its current instance and cast to this
            ' program's AddinModule type.
            ofrmOutlookAddin = CType(AddinExpress.MSO.ADXAddinModule.CurrentInstance, AddinModule)
            ' This reloads the add-in's profiles so the saved changes take effect. It runs even
            ' when an attachment step failed, because each of those steps catches its own error.
            ofrmOutlookAddin.LoadResponseTypes()
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("ubtnSave_Click", "Error occured when saving the entry. Error returned was" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        Finally
            ' Closes the connection through the data-access object whether the save succeeded or
            ' failed.
            Call oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
        End Try

        ' The form closes after every save attempt that stored the profile row, including ones
        ' where an attachment step showed an error.
        Me.Close()
    End Sub

    'Close button click for the form
    Private Sub ubtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubtnClose.Click
        ' Any error raised while closing is ignored.
        On Error Resume Next
        Me.Close()
    End Sub

    'LinkLabel click event for the form.
    Private Sub ulbtnurl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        ' Opens the web address with the system's default handler for it.
        Diagnostics.Process.Start("http://www.evvavio.com")
    End Sub
#End Region


    'File open event
    Private Sub dlgFileAttachments_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgFileAttachments.FileOk
        Dim strFileName As String = ""
        Dim strDirectoryPath As String = ""
        Dim strPath As String = ""

        Try
            strPath = dlgFileAttachments.FileName
            If strPath <> "" Then
                'New Add
                If iID = 0 Then
                    ' GetDirectoryName leaves off the trailing separator except at a drive root,
                    ' so one is added when missing. Example: "C:\Docs\a.txt" gives name "a.txt"
                    ' and path "C:\Docs\", while "C:\a.txt" already gives "C:\". Save relies on
                    ' this when it joins path and name.
                    strFileName = System.IO.Path.GetFileName(strPath)
                    strDirectoryPath = System.IO.Path.GetDirectoryName(strPath)
                    If strDirectoryPath.EndsWith("\") = True Then
                        dsParentChild = GetAllFileName(strFileName, strDirectoryPath)
                    Else
                        dsParentChild = GetAllFileName(strFileName, strDirectoryPath & "\")
                    End If
                Else
                    'If Update
                    strFileName = System.IO.Path.GetFileName(strPath)
                    strDirectoryPath = System.IO.Path.GetDirectoryName(strPath)
                    If strDirectoryPath.EndsWith("\") = True Then
                        dsParentChild = GetAllFileName(strFileName, strDirectoryPath)
                    Else
                        dsParentChild = GetAllFileName(strFileName, strDirectoryPath & "\")
                    End If
                End If
            End If
            ' Rebinds the grid so the new file shows. If no path came back, the previous list is
            ' simply bound again.
            ugFileAttach.DataSource = dsParentChild

        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("dlgFileAttachments_FileOk", "Error occured when open the folder. Error returned was " & vbCrLf & ex.Message.Substring(0, ex.Message.Length - 15), CType(12, Logger.DetailLevel))
        End Try
        dlgFileAttachments.Dispose()
    End Sub

    'Before Row Insert
    Private Sub ugFileAttach_BeforeRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles ugFileAttach.BeforeRowInsert
        On Error Resume Next
        ' The grid's own new row is always cancelled, whatever the dialog returns. A file enters
        ' the list only through the FileOk handler, which appends to dtFileName and rebinds the
        ' grid.
        If dlgFileAttachments.ShowDialog = Windows.Forms.DialogResult.OK Then
            e.Cancel = True
        Else
            e.Cancel = True
        End If
    End Sub

    'Click Cell Button
    Private Sub ugFileAttach_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugFileAttach.ClickCellButton
        Dim intCount As Integer
        Try
            ' Only the unbound Delete column added in InitializeLayout is handled. Its button is
            ' shown only on the active row, so the active row is the one being removed.
            If e.Cell.Column.Key = "Delete" Then
                'Checking on deletion
                If MessageBox.Show("Are you sure you wish to delete this file?", DEFAULT_MAIN_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    ' Answering No rebinds the unchanged list.
                    ugFileAttach.DataSource = dsParentChild
                    Exit Sub
                End If
                'To clear the file list before rebuilding it
                dtFileName.Clear()

                ' When the only row is deleted, the columns are also cleared so that
                ' GetAllFileName's first branch rebuilds an empty schema. If the columns were
                ' kept, two empty strings would fall to its last branch and add a blank row.
                If ugFileAttach.Rows.Count = 1 And ugFileAttach.Rows(0).Activated = True Then
                    dtFileName.Columns.Clear()
                    dsParentChild = GetAllFileName("", "")
                    ugFileAttach.DataSource = dsParentChild
                Else
                    ' Otherwise every row except the active one is appended back into the emptied
                    ' dtFileName, reading name and path from the grid cells, and only then is the
                    ' grid rebound. Example: rows a, b, c with b active leave a, c.
                    For intCount = 0 To ugFileAttach.Rows.Count - 1
                        If ugFileAttach.Rows(intCount).Activated = False Then
                            dsParentChild = GetAllFileName(ugFileAttach.Rows(intCount).Cells("File Name").Value, ugFileAttach.Rows(intCount).Cells("Path").Value)
                        End If
                    Next
                    ugFileAttach.DataSource = dsParentChild
                End If
            End If
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("ugFileAttach_ClickCellButton", "Error occured when deleting the entry. Error returned was" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub

    'ugFileAttach InitializeLayout Method
    Private Sub ugFileAttach_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugFileAttach.InitializeLayout
        ' Each failing statement is skipped, so the remaining layout settings still apply.
        On Error Resume Next
        ' Path stays in the bound data for Save and deletes but is hidden from view.
        ugFileAttach.DisplayLayout.Bands(0).Columns("Path").Hidden = True
        ugFileAttach.DisplayLayout.Bands(0).Columns("Path").Width = 90
        ugFileAttach.DisplayLayout.Bands(0).Columns("File Name").Width = 250
        ' Delete is an unbound button column. Its button shows only on the active row, which is
        ' the row ClickCellButton removes.
        ugFileAttach.DisplayLayout.Bands(0).Columns.Add("Delete")
        ugFileAttach.DisplayLayout.Bands(0).Columns("Delete").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        ugFileAttach.DisplayLayout.Bands(0).Columns("Delete").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.WhenRowIsActive
        ugFileAttach.DisplayLayout.Bands(0).Columns("Delete").Width = 10
        ugFileAttach.DisplayLayout.Bands(0).Columns("Delete").Header.Caption = ""
        ' A click selects the whole row rather than editing a cell, and column headers are hidden.
        e.Layout.Bands(0).Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    'ugFileAttach Initialize Row Event
    Private Sub ugFileAttach_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugFileAttach.InitializeRow
        On Error Resume Next
        ' Each row's Delete button gets its image from the image folder. If the file is missing or
        ' unreadable, On Error Resume Next leaves the button without an image.
        e.Row.Cells("Delete").ButtonAppearance.Image = Image.FromFile(sAppPathImage & "\cancel1.gif")
    End Sub

    'GetAllFileName Method
    Public Function GetAllFileName(ByVal sFileName As String, ByVal sFolderPath As String) As DataSet
        Dim drFileName As DataRow
        Dim dsFileName As DataSet

        Try
            If sFileName = "" And dtFileName.Columns.Count = 0 And sFolderPath = "" Then
                dtFileName.Columns.Add("File Name", GetType(String))
                dtFileName.Columns.Add("Path", GetType(String))
            ElseIf dtFileName.Columns.Count = 0 And sFileName <> "" And sFolderPath <> "" Then
                dtFileName.Columns.Add("File Name", GetType(String))
                dtFileName.Columns.Add("Path", GetType(String))
                drFileName = dtFileName.NewRow
                drFileName.Item(0) = sFileName
                drFileName.Item(1) = sFolderPath
                dtFileName.Rows.Add(drFileName)
            Else
                drFileName = dtFileName.NewRow
                drFileName.Item(0) = sFileName
                drFileName.Item(1) = sFolderPath
                dtFileName.Rows.Add(drFileName)
            End If
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("GetAllFileName", "Error occured while files are saved in datatable.Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try

        ' Runs even after an error, returning whatever dtFileName holds at that point.
        dsFileName = New DataSet
        dsFileName.Tables.Add(dtFileName.Copy)

        Return dsFileName
    End Function


#Region " UltraFormattedTextEditor Events "

    ''' <summary>
    ''' Keeps the toolbar's state buttons in step with the style at the caret each time the editor's
    ''' edit state changes.
    ''' </summary>
    Private Sub urtbMailText_EditStateChanged(ByVal sender As Object, ByVal e As Infragistics.Win.FormattedLinkLabel.EditStateChangedEventArgs) Handles urtbMailText.EditStateChanged
        ' Get a copy of the current style
        Try
            ' Setting Checked on the tools below would otherwise raise ToolValueChanged, whose
            ' handler writes styles back into the editor. That is why the event is switched off
            ' around them.
            Dim si As Infragistics.Win.FormattedLinkLabel.StyleInfo = urtbMailText.EditInfo.GetCurrentStyle()

            ' Disable repeated firing of ToolValueChanged events on the toolbar
            Me.utbBody.EventManager.SetEnabled(Infragistics.Win.UltraWinToolbars.ToolbarEventIds.ToolValueChanged, False)

            ' Check or uncheck the toolbar state buttons depending on the current style
            CType(Me.utbBody.Tools("Bold"), StateButtonTool).Checked = IIf(si.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True, True, False)
            CType(Me.utbBody.Tools("Italic"), StateButtonTool).Checked = IIf(si.Appearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True, True, False)
            CType(Me.utbBody.Tools("Underline"), StateButtonTool).Checked = IIf(si.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True, True, False)
            ' Left is also checked when the alignment is Default, so text with no alignment set
            ' shows as left-aligned.
            CType(Me.utbBody.Tools("Left"), StateButtonTool).Checked = si.LineAlignment = Infragistics.Win.FormattedLinkLabel.LineAlignment.Left Or si.LineAlignment = Infragistics.Win.FormattedLinkLabel.LineAlignment.Default
            CType(Me.utbBody.Tools("Center"), StateButtonTool).Checked = si.LineAlignment = Infragistics.Win.FormattedLinkLabel.LineAlignment.Center
            CType(Me.utbBody.Tools("Right"), StateButtonTool).Checked = si.LineAlignment = Infragistics.Win.FormattedLinkLabel.LineAlignment.Right
            CType(Me.utbBody.Tools("Justify"), StateButtonTool).Checked = si.LineAlignment = Infragistics.Win.FormattedLinkLabel.LineAlignment.Justified

            ' Re-enable ToolValueChanged event
            Me.utbBody.EventManager.SetEnabled(Infragistics.Win.UltraWinToolbars.ToolbarEventIds.ToolValueChanged, True)
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("urtbMailText_EditStateChanged", "Error occured when calling events of urtbMailText_EditStateChanged.Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub

#End Region

#Region "Toolbar_Items_Click"
    ''' <summary>
    ''' The tool's Key picks the editor action. Keys not listed here do nothing.
    ''' </summary>
    Private Sub utbBody_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utbBody.ToolClick
        Try
            ' Process the appropriate action, depending on the Key property of the tool
            Select Case e.Tool.Key
                'Bold - Regular
                Case "Bold" : urtbMailText.EditInfo.PerformAction(Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.ToggleBold)

                ' Italic
                Case "Italic" : urtbMailText.EditInfo.PerformAction(Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.ToggleItalic)

                'Underline 
                Case "Underline" : urtbMailText.EditInfo.PerformAction(Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.ToggleUnderline)

                'Alignment
                Case "Left", "Center", "Right", "Justify"
                    ' The tool key doubles as the style value. Example: Center gives "Text-align:
                    ' Center".
                    urtbMailText.EditInfo.ApplyStyle("Text-align: " & e.Tool.Key, True)

                ' Reset only returns the toolbar tools to their defaults. The text and its styles
                ' are left as they are.
                Case "Reset" : Call Reset()

                ' Paste
                Case "Paste" : urtbMailText.EditInfo.PerformAction(Infragistics.Win.FormattedLinkLabel.FormattedLinkEditorAction.Paste)

                ' Url
                Case "Hyperlink" : urtbMailText.EditInfo.ShowLinkDialog()

                'Font Color
                Case "FontColor" : Call ApplyFontForeColor()

                'Font Dialog
                Case "FontDialog"
                    Try
                        ' Errors from the font dialog appear in a plain message box rather than
                        ' the shared error display.
                        urtbMailText.EditInfo.ShowFontDialog()
                    Catch ex As Exception
                        MsgBox(ex.Message & vbCrLf & ex.StackTrace)
                    End Try

                'Spell check
                Case "FullSpellCheck" : uscSpellCheck.ShowSpellCheckDialog(Me, urtbMailText)

                'Color Scheme list
                Case "ColorSchemeList"
                    Dim item As ListToolItem = CType(e.Tool, ListTool).SelectedItem
                    If Not item Is Nothing Then
                        ' ColorScheme is set on the type, not on an instance, so the chosen scheme
                        ' is not limited to this form.
                        Infragistics.Win.Office2007ColorTable.ColorScheme = CType(item.Value, Infragistics.Win.Office2007ColorScheme)
                    End If

                'ImageDialog
                Case "ShowImageDialog" : urtbMailText.EditInfo.ShowImageDialog()
            End Select
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("utbBody_ToolClick", "Error occured when calling events of utbBody_ToolClick. Error returned was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub
#End Region


#Region " Toolbar Items Property Changes "

    ''' <summary>
    ''' Each changed tool value becomes a style string for the editor. Example: FontName "Arial"
    ''' gives "Font-family: Arial", and a FontSize value of 12 gives "Font-size: 12".
    ''' </summary>
    Private Sub utbBody_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles utbBody.ToolValueChanged
        Try
            Select Case e.Tool.Key

                ' Font Name
                Case "FontName"
                    Dim s As String = CType(e.Tool, Infragistics.Win.UltraWinToolbars.FontListTool).Text
                    urtbMailText.EditInfo.ApplyStyle("Font-family: " & s, False)

                ' Font Color
                Case "FontColor" : Call ApplyFontForeColor()

                ' Font Size
                Case "FontSize"
                    Dim text As String = CType(e.Tool, Infragistics.Win.UltraWinToolbars.ComboBoxTool).Value.ToString()
                    urtbMailText.EditInfo.ApplyStyle("Font-size: " & text, False)

                'Font Highlight
                Case "FontHighlight"
                    ' The highlight colour is chosen in this order: the picker's colour when the
                    ' tool can activate, otherwise the editor's own back colour if one is set,
                    ' otherwise white. ToHtml then gives a name such as "White" for known colours
                    ' or a #RRGGBB value.
                    Dim t As PopupColorPickerTool = e.Tool
                    Dim cHighlight As Color = Color.White
                    If t.CanActivate Then
                        cHighlight = t.SelectedColor
                    ElseIf (urtbMailText.Appearance.BackColor.IsEmpty = False) Then
                        cHighlight = urtbMailText.Appearance.BackColor
                    End If
                    Dim s As String = ColorTranslator.ToHtml(cHighlight)
                    urtbMailText.EditInfo.ApplyStyle("Background-color: " & s, False)

            End Select

            ' Focus goes back to the editor after any value change, so typing continues there.
            urtbMailText.Focus()
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("utbBody_ToolValueChanged", "Error occured when calling events of urtbMailText_EditStateChanged.Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub

#End Region

#Region " Gallery Events "

    ''' <summary>
    ''' A preset's Tag is a semicolon-separated list of name: value pairs. Clicking the preset
    ''' replaces the current formatting with that list.
    ''' </summary>
    Private Sub utbBody_GalleryToolItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.GalleryToolItemEventArgs) Handles utbBody.GalleryToolItemClick
        Try
            If e.GalleryTool.Key = "PresetsGallery" Then
                ' Clear all the styles from the style info object - this removes formatting from the text
                urtbMailText.EditInfo.ClearAllStyleAttributes()

                ' Apply the selected style, preserving the current selection
                Dim sMatch As String = e.Item.Tag.ToString()
                Call urtbMailText.EditInfo.ApplyStyle(sMatch, False)

                ' If we matched on the pre-selected preview style,
                ' we don't want to reset it since the user selected this item
                If prePreviewStyle = e.Item.Tag.ToString() Then
                    prePreviewStyle = Nothing
                End If

                ' Before trashing the font name and size of the ComboBoxTools (which causes them to fire ToolValueChanged)
                ' turn off the ToolValueChanged event
                Dim tm As UltraToolbarsManager = sender
                ' tm is the toolbars manager that raised this event.
                tm.EventManager.SetEnabled(Infragistics.Win.UltraWinToolbars.ToolbarEventIds.ToolValueChanged, False)

                'disable the gallery tool
                tm.EventManager.SetEnabled(Infragistics.Win.UltraWinToolbars.ToolbarEventIds.GalleryToolDropdown, False)

                ' Modify the font face and size of the ComboBoxTool - this does not actually change 
                ' the matched style but does make it easier for users to select a TextBox and add bold
                Dim s As String
                ' Only the font-size and font-family pairs update toolbar tools. Example: Tag
                ' "Font-family: Arial; Font-size: 12pt" sets FontName to " Arial" and FontSize to
                ' " 12pt", because only the name side is trimmed. A piece without a colon, such as
                ' the empty text after a trailing semicolon, gives a single part that matches no
                ' case, so parts(1) is never read.
                For Each s In sMatch.Split(";"c)
                    Dim parts As String() = s.Split(":"c)
                    Select Case parts(0).Trim().ToLower()
                        Case "font-size"
                            CType(tm.Tools("FontSize"), ComboBoxTool).Text = parts(1)
                        Case "font-family"
                            CType(tm.Tools("FontName"), FontListTool).Text = parts(1)
                    End Select
                Next

                ' Re-enable ToolValueChanged event so that changes to the ComboBoxTools properly change the EditControl
                tm.EventManager.SetEnabled(Infragistics.Win.UltraWinToolbars.ToolbarEventIds.ToolValueChanged, True)
                tm.EventManager.SetEnabled(Infragistics.Win.UltraWinToolbars.ToolbarEventIds.GalleryToolDropdown, True)
            End If
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("utbBody_GalleryToolItemClick", "Error occured when calling events of utbBody_GalleryToolItemClick.Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub

    ''' <summary>
    ''' Live preview while hovering over gallery items. On the first hovered item the current style
    ''' string is saved in prePreviewStyle, and each hovered item's Tag is applied in turn. When the
    ''' pointer leaves all items (Item is Nothing), the previewed attributes are cleared, the saved
    ''' style is applied back, and the saved value is dropped so the next hover saves afresh.
    ''' </summary>
    Private Sub utbBody_GalleryToolActiveItemChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.GalleryToolItemEventArgs) Handles utbBody.GalleryToolActiveItemChange
        Dim bNoSelection As Boolean
        Try
            ' Computed once and passed as the second argument of every style call below.
            bNoSelection = urtbMailText.EditInfo.SelectionLength = 0
            If e.Item Is Nothing Then
                If Not prePreviewStyle Is Nothing Then
                    urtbMailText.EditInfo.ClearStyleAttributes(urtbMailText.EditInfo.GetCurrentStyle.GetSetAttributes(), bNoSelection)
                    urtbMailText.EditInfo.ApplyStyle(prePreviewStyle, bNoSelection)
                    prePreviewStyle = Nothing
                End If
            Else
                If prePreviewStyle Is Nothing Then
                    prePreviewStyle = urtbMailText.EditInfo.GetCurrentStyle.ToString()
                End If
                urtbMailText.EditInfo.ApplyStyle(e.Item.Tag.ToString, bNoSelection)
            End If
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("utbBody_GalleryToolActiveItemChange", "Error occured when calling events of utbBody_GalleryToolActiveItemChange.Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub

#End Region

#Region " Functions & Methods "

    ''' <summary>
    ''' Toolbar defaults: the third font size entry, the first font name, left alignment, and bold,
    ''' italic and underline off. Only the tools' state is set here; the editor is not touched.
    ''' </summary>
    Private Sub Reset()
        Try
            CType(utbBody.Tools("FontSize"), ComboBoxTool).SelectedIndex = 2
            CType(utbBody.Tools("FontName"), FontListTool).SelectedIndex = 0
            CType(utbBody.Tools("Left"), StateButtonTool).Checked = True
            CType(utbBody.Tools("Bold"), StateButtonTool).Checked = False
            CType(utbBody.Tools("Italic"), StateButtonTool).Checked = False
            CType(utbBody.Tools("Underline"), StateButtonTool).Checked = False
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("Reset", "Error occured when calling events of Reset.Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub

    Private Sub Initialize()
        Try
            ' With every toolbar event off, Reset's changes to the tools do not reach this form's
            ' toolbar handlers, so no style is written into the loaded text.
            utbBody.EventManager.AllEventsEnabled = False
            Reset()
            utbBody.EventManager.AllEventsEnabled = True
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("Initialize", "Error occured when calling events of Initialize. Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub

    ''' <summary>
    ''' Compares a style with each preset's Tag, ignoring case and spaces. Example: "Font-Size:
    ''' 12pt" matches "font-size:12pt". On a match it returns True and sets match to that item's
    ''' Key. With no match it sets match to empty text and returns False. If an error is thrown,
    ''' False is returned and match keeps the value it was passed.
    ''' </summary>
    Private Function IsPresetStyle(ByVal si As Infragistics.Win.FormattedLinkLabel.StyleInfo, ByRef match As String) As Boolean
        Try
            ' Get the preset styles in the gallery toolitems 
            Dim pst As PopupGalleryTool = CType(utbBody.Tools("PresetsGallery"), PopupGalleryTool)

            ' Trim any spaces from the compare string
            Dim getStyleData As String = si.ToString().ToLower().Replace(" ", String.Empty)
            Dim styleInfo As String
            Dim py As GalleryToolItem
            For Each py In pst.Items
                styleInfo = py.Tag.ToString().ToLower().Replace(" ", String.Empty)
                If String.Equals(styleInfo, getStyleData) Then
                    match = py.Key
                    Return True
                End If
            Next
            ' If a match is not confirmed
            match = String.Empty
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("IsPresetStyle", "Error occured when calling events of IsPresetStyle.Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads the colour picker's colour and applies it, as HTML text, to both the text colour and
    ''' the border colour. Both ToolClick and ToolValueChanged call this for the FontColor tool.
    ''' </summary>
    Private Sub ApplyFontForeColor()
        Try
            Dim cUser As Color = CType(utbBody.Tools("FontColor"), PopupColorPickerTool).SelectedColor
            Dim sColor As String = ColorTranslator.ToHtml(cUser)

            urtbMailText.EditInfo.ApplyStyle("Color: " & sColor, False)
            urtbMailText.EditInfo.ApplyStyle("Border-color: " & sColor, False)
        Catch ex As Exception
            Call hfErrorDisplay.ErrorDisplay(ex, DEFAULT_MAIN_TITLE)
            Call hfLogger.Log("ApplyFontForeColor", "Error occured when calling the function of ApplyFontForeColor.Error return was " & ex.Message & vbCrLf & ex.StackTrace, CType(12, Logger.DetailLevel))
        End Try
    End Sub

#End Region

    Private lastCheckedText As String

#Region " Spell Check Events "

    Private Sub uscSpellCheck_SpellChecked(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinSpellChecker.SpellCheckedEventArgs) Handles uscSpellCheck.SpellChecked
        ' Stores the checked text with carriage returns removed. Example: "a" CR LF "b" becomes
        ' "a" LF "b".
        lastCheckedText = e.Text.Replace(vbCr, "")
    End Sub

#End Region

End Class
