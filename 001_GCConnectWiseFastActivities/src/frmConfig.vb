''' <summary>
''' Shows and edits the connection settings and member list held in the shared dsConfig dataset,
''' then writes them to config.xml. On load, the text boxes are filled from the first row of the
''' Configuration table, with the password read through ConfigPassword. The grid is bound directly
''' to the Member table, so grid edits change that table in place. The Save button and the menu
''' strip both call SaveSettings, which copies the boxes back into the same row and writes the whole
''' dataset.
''' </summary>
Public Class frmConfig

    Private Sub frmConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If a field is missing or holds a value that cannot be assigned, that box is left
        ' unchanged and the remaining fields still load.
        On Error Resume Next

        Me.utxtURL.Text = dsConfig.Tables("Configuration").Rows(0)("Url")
        Me.utxtUserName.Text = dsConfig.Tables("Configuration").Rows(0)("UserName")
        Me.utxtPassword.Text = ConfigPassword()
        Me.utxtDatabase.Text = dsConfig.Tables("Configuration").Rows(0)("Database")

        Me.uGridMembers.DataSource = dsConfig.Tables("Member")
    End Sub

    Private Sub uGridMembers_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles uGridMembers.InitializeLayout

        ' Puts the template row at the top of the grid so new members can be typed in.
        Me.uGridMembers.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.TemplateOnTop

        Me.uGridMembers.DisplayLayout.Bands(0).Columns("MemberId").Header.Caption = "Member ID"
        Me.uGridMembers.DisplayLayout.Bands(0).Columns("MemberName").Header.Caption = "Member Name"

    End Sub

    Private Sub uGridMembers_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles uGridMembers.InitializeRow
        On Error Resume Next

        ' The template add-row is skipped so it is not deleted before the user fills it in.
        If e.Row.IsAddRow Then Return

        If e.Row.Cells("MemberID").Value = "" Then
            ' Rows with an empty MemberID are removed without a confirmation prompt.
            e.Row.Delete(False)
            Return
        End If

    End Sub

    Private Sub ubtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubtnSave.Click

        SaveSettings()

    End Sub

    Public Sub SaveSettings()

        On Error Resume Next

        dsConfig.Tables("Configuration").Rows(0)("Url") = Me.utxtURL.Text
        dsConfig.Tables("Configuration").Rows(0)("UserName") = Me.utxtUserName.Text
        ' The password is stored through ProtectPassword, the counterpart of ConfigPassword used
        ' on load.
        dsConfig.Tables("Configuration").Rows(0)("Password") = ProtectPassword(Me.utxtPassword.Text)
        dsConfig.Tables("Configuration").Rows(0)("Database") = Me.utxtDatabase.Text
        ' Writes the entire dataset, so member edits made in the grid are saved along with these
        ' fields.
        dsConfig.WriteXml(APP_PATH & "\config.xml")
        ' On Error Resume Next carries on past a failed step, so Err tells whether all of them ran.
        If Err.Number <> 0 Then
            MessageBox.Show("The settings could not be saved." & vbCrLf & Err.Description, APP_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        MessageBox.Show("Settings saved successfully.", APP_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
    End Sub

    Private Sub menustripSave_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles menustripSave.ItemClicked

        SaveSettings()

    End Sub

    Private Sub ubtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ubtnClose.Click
        Me.Dispose()
    End Sub

    Private Sub ubtnDownLoadCompanies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubtnDownLoadCompanies.Click

        SyncCompanies()
    End Sub
End Class
