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

End Class
