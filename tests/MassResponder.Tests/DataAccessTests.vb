''' <summary>The rules of OLEDBAccess's Access methods, on a template database the test makes.</summary>
Public Class DataAccessTests

    Private Shared Function NewDataAccess(ByVal AddinDir As String) As MassResponder.DataAccess.OLEDBAccess
        Return New MassResponder.DataAccess.OLEDBAccess("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AddinDir & "\MassResponder.mdb;user Id=admin;Password=;")
    End Function

    <Fact>
    Public Sub Statements_ShorterThanTenCharactersAreRefused()
        Dim oData = NewDataAccess(NewAddinDir())
        Assert.Equal(1, oData.runSQLACCESSDataSet("SELECT 1 x").Tables(0).Rows.Count)
        Assert.Contains("at least 10 characters", Assert.ThrowsAny(Of Exception)(Function() oData.runSQLACCESSDataSet("SELECT 1")).Message)
    End Sub

    <Fact>
    Public Sub Parameters_BindByPositionWhateverTheirNames()
        Dim sDir As String = NewAddinDir()
        Dim oData = NewDataAccess(sDir)
        oData.AddOLEDBParameter("@Active", True, MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBBoolean)
        oData.AddOLEDBParameter("@Name", "It's ?here", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        oData.AddOLEDBParameter("@MailText", "text", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        oData.runSQLOledb("INSERT INTO tblMail (Active, Name, MailText) VALUES (?, @Second, @Third)")
        Dim oRows As DataTable = oData.runSQLACCESSDataSet("SELECT Active, Name, MailText FROM tblMail WHERE Name='It''s ?here'").Tables(0)
        Assert.Equal(1, oRows.Rows.Count)
        Assert.Equal(True, oRows.Rows(0)("Active"))
        Assert.Equal("text", oRows.Rows(0)("MailText"))
    End Sub

    <Fact>
    Public Sub Parameters_StayQueuedAfterAFailedRun()
        Dim sDir As String = NewAddinDir()
        Dim oData = NewDataAccess(sDir)
        oData.AddOLEDBParameter("@Name", "lost", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        oData.runSQLOledb("INSERT INTO tblMissing (Name) VALUES (@Name)")
        ' The failed run left its parameter queued, so this statement gets two values for one place.
        oData.AddOLEDBParameter("@Name", "kept", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        oData.runSQLOledb("INSERT INTO tblMail (Name) VALUES (@Name)")
        Assert.Equal(0, Execute(sDir, "SELECT * FROM tblMail").Rows.Count)
        oData.ClearParameters()
        oData.AddOLEDBParameter("@Name", "kept", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        oData.runSQLOledb("INSERT INTO tblMail (Name) VALUES (@Name)")
        Assert.Equal("kept", Execute(sDir, "SELECT Name FROM tblMail").Rows(0)(0))
    End Sub

End Class
