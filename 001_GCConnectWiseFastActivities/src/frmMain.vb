Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error Resume Next

        ' The lists follow the config tables, so a Sync Companies shows here at once.
        Me.ucmbCompany.DisplayMember = "CompanyName"
        Me.ucmbCompany.ValueMember = "CompanyId"
        Me.ucmbCompany.DataSource = dsConfig.Tables("Company")

        Me.ucmbAssignTo.DisplayMember = "MemberName"
        Me.ucmbAssignTo.ValueMember = "MemberId"
        Me.ucmbAssignTo.DataSource = dsConfig.Tables("Member")
    End Sub

    Private Sub ubtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubtnAdd.Click
        Try
            Dim CWIntegration As New ConnectWiseWebServices.integration_io
            ' Assign url value
            CWIntegration.Url = dsConfig.Tables("Configuration").Rows(0).Item("Url")
            ' The login comes from config, as FindPartnerCompaniesAction takes it.
            Dim oAction As New ConnectWiseWebServices.AddActivityAction
            oAction.CompanyName = dsConfig.Tables("Configuration").Rows(0).Item("Database")
            oAction.IntegrationLoginId = dsConfig.Tables("Configuration").Rows(0).Item("UserName")
            oAction.IntegrationPassword = ConfigPassword()
            oAction.Subject = Me.utxtSubject.Text
            oAction.Notes = Me.rtxtNotes.Text
            oAction.DueDate = Me.udtDueDate.Value
            oAction.CompanyId = Me.ucmbCompany.SelectedValue
            oAction.MemberId = Me.ucmbAssignTo.SelectedValue
            Dim sActionXML As String = GetSerializedAction(oAction)
            ' Only the logged copy has the password masked; sActionXML, which is sent, keeps it.
            oAction.IntegrationPassword = "****"
            hfLogger.Log("AddActivity", "Request message: " & vbCrLf & GetSerializedAction(oAction), Helper.Functions._2005.Logging.Logger.DetailLevel.Verbose)

            Dim sResponseXML As String = CWIntegration.ProcessClientAction(sActionXML)
            hfLogger.Log("AddActivity", "Response message: " & vbCrLf & sResponseXML, Helper.Functions._2005.Logging.Logger.DetailLevel.Verbose)

            ' Stored the way ShowMainForm puts them back: the lists by their text, the date in a
            ' form that reads back in any culture.
            With dsConfig.Tables("Configuration").Rows(0)
                .Item("LastUsedCompany") = Me.ucmbCompany.Text
                .Item("LastUsedMember") = Me.ucmbAssignTo.Text
                .Item("LastUsedDate") = CDate(Me.udtDueDate.Value).ToString("yyyy-MM-dd")
                .Item("AutoHide") = Me.uChkAutoHide.Checked
            End With
            dsConfig.WriteXml(APP_PATH & "\config.xml")
            MessageBox.Show("Activity added successfully.", APP_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            ClearFields()
            If Me.uChkAutoHide.Checked Then Me.Visible = False
        Catch ex As Exception
            ' The fields keep what was typed, so the user can mend it and press Add again.
            hfLogger.Log("AddActivity", "Error while adding activity. Error returned was " & vbCrLf & _
                                  ex.Message & vbCrLf & _
                                  ex.StackTrace, Helper.Functions._2005.Logging.Logger.DetailLevel.Minimum)
            MessageBox.Show("The activity could not be added." & vbCrLf & ex.Message, APP_NAME, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

End Class
