' Manages the list of mail response templates kept in the tblMail table, shown in an Infragistics
' grid on an Add-in Express page. BindGrid loads the rows when the form loads and after each add
' or edit. Each rebind makes the grid raise its layout and row events, which hide the text columns
' and give every row Edit and Delete image buttons. Adding and editing both go through frmAdd, and
' afterwards the grid is reloaded from the table rather than changed in place. Deleting removes
' the template's attachment links, its tblMail row and its attachment folder, in that order. After
' an edit or delete, the add-in module is told to reload its response types.
Imports AddinExpress.MSO
Imports System.IO
<System.Runtime.InteropServices.Guid("8A03CCC7-BC83-40BF-ADFA-457E66808F6F"), _
System.Runtime.InteropServices.ProgId("MassResponderConfig.OutlookPage")> _
Partial Public Class MassResponderConfig
    Dim sAttachementPath As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub MassResponderConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BindGrid()
    End Sub
    ''' <summary>
    ''' The grid's own row insert is replaced by the frmAdd dialog, given 0 where editing passes the
    ''' row's ID. After the dialog closes, the grid is reloaded and the grid's insert is cancelled,
    ''' so a new template appears only if the dialog saved one. Because of On Error Resume Next, a
    ''' failure in the dialog still lets the rebind and the cancel run.
    ''' </summary>
    Private Sub ugMassResponder_BeforeRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles ugMassResponder.BeforeRowInsert
        On Error Resume Next

        Dim oAddFrm As frmAdd = New frmAdd(0)
        oAddFrm.ShowDialog()
        Me.BindGrid()
        oAddFrm.Dispose()
        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Column keys here must match the names in BindGrid's SELECT, and On Error Resume Next
    ''' silently skips any line whose key is absent. ResponseText is hidden but kept so the Edit
    ''' button can pass the full text to frmAdd. Edit and Delete carry no data and exist only to
    ''' hold the image buttons set up in InitializeRow.
    ''' </summary>
    Private Sub ugMassResponder_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugMassResponder.InitializeLayout
        On Error Resume Next

        e.Layout.Bands(0).Columns.Item("ID").Hidden = True
        e.Layout.Bands(0).Columns.Item("ResponseText").Hidden = True

        e.Layout.Bands.Item(0).Columns.Item("Active").Header.Caption = "Active"

        e.Layout.Bands.Item(0).Columns.Item("Edit").Header.Caption = ""

        e.Layout.Bands.Item(0).Columns.Item("Delete").Header.Caption = ""
        e.Layout.Bands.Item(0).Columns.Item("ID").Width = 5
        e.Layout.Bands.Item(0).Columns.Item("Active").Width = 45
        e.Layout.Bands.Item(0).Columns.Item("Name").Width = 250
        e.Layout.Bands.Item(0).Columns.Item("ResponseText").Width = 0

        e.Layout.Bands.Item(0).Columns.Item("Edit").Width = 20
        e.Layout.Bands.Item(0).Columns.Item("Delete").Width = 20
        e.Layout.Bands.Item(0).Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

        e.Layout.Bands(0).Columns.Item("ID").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
        e.Layout.Bands(0).Columns.Item("Edit").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Image
        e.Layout.Bands(0).Columns.Item("Edit").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        e.Layout.Bands(0).Columns.Item("Delete").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Image
        e.Layout.Bands(0).Columns.Item("Delete").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always

    End Sub

    Private Sub ugMassResponder_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugMassResponder.InitializeRow
        On Error Resume Next
        ' The images are read from disk for each row as it is initialized. If a file is missing,
        ' On Error Resume Next leaves that button without an image instead of stopping the grid.
        e.Row.Cells("Edit").ButtonAppearance.Image = Image.FromFile(sAppPathImage & "\editblue.gif")
        e.Row.Cells("Delete").ButtonAppearance.Image = Image.FromFile(sAppPathImage & "\cancel1.gif")
    End Sub

    Private Sub ugMassResponder_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugMassResponder.ClickCellButton
        ' Edit fills frmAdd from the clicked row, including the hidden ResponseText, and the
        ' reload after the dialog picks up whatever the dialog saved.
        If e.Cell.Column.Key = "Edit" Then
            Dim oAddFrm As frmAdd
            Try
                oAddFrm = New frmAdd(CInt(e.Cell.Row.Cells("ID").Value))
                oAddFrm.uceActive.Checked = CBool(e.Cell.Row.Cells("Active").Value)
                oAddFrm.utxtName.Text = CStr(e.Cell.Row.Cells("Name").Value)
                oAddFrm.urtbMailText.Value = e.Cell.Row.Cells("ResponseText").Value

                oAddFrm.ShowDialog()
                oAddFrm.Dispose()
                Me.BindGrid()
            Catch ex As Exception
                hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
                hfLogger.Log("ugMassResponder_ClickCellButton", "Error occured when editing the grid. Error returned was" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, Helper.Functions._2005.Logging.Logger.DetailLevel.Default)
            Finally
                oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
            End Try


        ElseIf e.Cell.Column.Key = "Delete" Then
            ' Answering No leaves the whole handler, so the add-in's response types are not
            ' reloaded.
            If MessageBox.Show("Are you sure you wish to delete this response template?", "EvvaVio – Mass Auto Responder v2.01", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
            'We will delete the attachments hard link in the DB
            Try
                ' Attachment links are removed before the template row. For a template with ID 7,
                ' this removes the tblAttachments rows with MailId 7, then the tblMail row with ID
                ' 7, then the folder Attachments\7. Cells(0) is the ID because BindGrid selects ID
                ' first. A failure here is only reported, and the template delete still runs.
                Dim sDelAttach As String = ""
                oDataAccessObject.ConnectionString = CONNECTION_STRING
                ' CInt turns the cell value into an Integer before it is joined into the SQL text.
                sDelAttach = "DELETE FROM tblAttachments WHERE MailId=" & CInt(ugMassResponder.ActiveRow.Cells(0).Value)
                oDataAccessObject.runOLEDB(sDelAttach)

            Catch ex As System.Exception
                hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
                hfLogger.Log("ugMassResponder_ClickCellButton", "Error occured when deleting the data in backend. Error returned was " & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, Helper.Functions._2005.Logging.Logger.DetailLevel.Default)
            Finally
                oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
            End Try


            Try
                'Delete from database
                oDataAccessObject.ConnectionString = CONNECTION_STRING
                Dim sSQL As String = ""
                sSQL = "DELETE FROM tblMail WHERE ID=" & CInt(ugMassResponder.ActiveRow.Cells(0).Value)
                oDataAccessObject.runOLEDB(sSQL)

            Catch ex As System.Exception
                hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
                hfLogger.Log("ugMassResponder_ClickCellButton", "Error occured when deleting the data in backend. Error returned was " & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, Helper.Functions._2005.Logging.Logger.DetailLevel.Default)
                ' The template is still in the table, so its files and its row in the grid stay.
                Exit Sub
            Finally
                oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
            End Try

            'Delete from attachments folder

            Try

                ' The folder and everything in it is deleted recursively. If this fails, the error
                ' is shown and logged, yet the grid row is still removed below.
                Directory.Delete(sAppPath & "\Attachments\" & ugMassResponder.ActiveRow.Cells(0).Value, True)

            Catch ex As System.Exception
                hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
                hfLogger.Log("ugMassResponder_ClickCellButton", "Error occured when deleting  the grid data. Error returned was" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, Helper.Functions._2005.Logging.Logger.DetailLevel.Default)
            Finally
                oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
            End Try


            ' The row is dropped from the grid directly instead of by a rebind. BeforeRowsDeleted
            ' turns off the grid's own prompt, since the user has already confirmed above.
            e.Cell.Row.Delete()

        End If
        ' Runs after any cell button click, Edit or Delete (unless the delete failed), so the
        ' add-in's reply types match the table.
        Dim oMainOL As AddinModule = AddinExpress.MSO.ADXAddinModule.CurrentInstance

        oMainOL.LoadResponseTypes()

    End Sub

    Private Sub ugMassResponder_BeforeRowsDeleted(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) Handles ugMassResponder.BeforeRowsDeleted
        On Error Resume Next
        e.DisplayPromptMsg = False
    End Sub

    Private Sub ulblurl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ulblURL.LinkClicked
        On Error Resume Next
        Process.Start("http://www.evvavio.com")
    End Sub

    Sub BindGrid()
        Try
            Dim oDataSet As DataSet = New DataSet()
            oDataAccessObject.ConnectionString = CONNECTION_STRING
            ' The empty-string Edit and Delete columns give the grid cells to host buttons.
            ' MailText is renamed ResponseText to match the keys used by the layout and Edit
            ' handlers. Setting DataSource makes the grid run InitializeLayout and InitializeRow
            ' again.
            Dim sSQL As String = "" & "SELECT ID,Active,Name,MailText AS ResponseText,'' AS Edit,'' AS [Delete] " & "FROM tblMail"
            oDataSet = oDataAccessObject.runSQLACCESSDataSet(sSQL, Nothing)
            Me.ugMassResponder.DataSource = oDataSet

        Catch ex As System.Exception
            hfErrorDisplay.ErrorDisplay(ex, "EvvaVio – Mass Auto Responder v2.01")
            hfLogger.Log("BindGrid", "Error occured while bind grid. Error returned was" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, Helper.Functions._2005.Logging.Logger.DetailLevel.Default)
        Finally
            oDataAccessObject.ACCESSDataReaderConnectionClose(CONNECTION_STRING)
        End Try


    End Sub
End Class
