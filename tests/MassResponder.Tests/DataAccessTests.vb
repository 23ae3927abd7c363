''' <summary>The rules of OLEDBAccess's Access methods, on a template database the test makes.</summary>
Public Class DataAccessTests

    ''' <summary>
    ''' The path joins the folder and the file name with a backslash, as modMain.sDatabasePath does
    ''' in NewAddinDir.
    ''' </summary>
    Private Shared Function NewDataAccess(ByVal AddinDir As String) As MassResponder.DataAccess.OLEDBAccess
        Return New MassResponder.DataAccess.OLEDBAccess("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AddinDir & "\MassResponder.mdb;user Id=admin;Password=;")
    End Function

    <Fact>
    Public Sub Statements_ShorterThanTenCharactersAreRefused()
        Dim oData = NewDataAccess(NewAddinDir())
        ' "SELECT 1 x" is exactly ten characters and runs; "SELECT 1" has eight and is refused
        ' with a message naming the limit.
        Assert.Equal(1, oData.runSQLACCESSDataSet("SELECT 1 x").Tables(0).Rows.Count)
        Assert.Contains("at least 10 characters", Assert.ThrowsAny(Of Exception)(Function() oData.runSQLACCESSDataSet("SELECT 1")).Message)
    End Sub

    <Fact>
    Public Sub Parameters_BindByPositionWhateverTheirNames()
        Dim sDir As String = NewAddinDir()
        Dim oData = NewDataAccess(sDir)
        ' Three parameters are queued in order; their names match none of the placeholders ?,
        ' @Second and @Third, so only their position can bind them.
        oData.AddOLEDBParameter("@Active", True, MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBBoolean)
        ' The quote and question mark would break the statement if the value were pasted into the
        ' SQL text, so finding the row shows that it was bound.
        oData.AddOLEDBParameter("@Name", "It's ?here", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        oData.AddOLEDBParameter("@MailText", "text", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        oData.runSQLOledb("INSERT INTO tblMail (Active, Name, MailText) VALUES (?, @Second, @Third)")
        ' The literal doubles the quote to match the stored value It's ?here.
        Dim oRows As DataTable = oData.runSQLACCESSDataSet("SELECT Active, Name, MailText FROM tblMail WHERE Name='It''s ?here'").Tables(0)
        Assert.Equal(1, oRows.Rows.Count)
        Assert.Equal(True, oRows.Rows(0)("Active"))
        Assert.Equal("text", oRows.Rows(0)("MailText"))
    End Sub

    <Fact>
    Public Sub FailedStatements_RaiseTheirErrorAndLeaveNoParameterQueued()
        Dim sDir As String = NewAddinDir()
        Dim oData = NewDataAccess(sDir)
        Assert.ThrowsAny(Of Exception)(Sub() oData.runOLEDB("DELETE FROM tblMissing"))
        oData.AddOLEDBParameter("@Name", "lost", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        ' This run fails while "lost" is queued.
        Assert.ThrowsAny(Of Exception)(Sub() oData.runSQLOledb("INSERT INTO tblMissing (Name) VALUES (@Name)"))
        ' The failed run took its parameter with it, so this statement gets its own value alone.
        oData.AddOLEDBParameter("@Name", "kept", MassResponder.DataAccess.OLEDBAccess.OLEDBDataType.OLEDBString)
        oData.runSQLOledb("INSERT INTO tblMail (Name) VALUES (@Name)")
        Assert.Equal("kept", Execute(sDir, "SELECT Name FROM tblMail").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ReaderConnection_IsClosedByACCESSDataReaderConnectionClose()
        Dim sDir As String = NewAddinDir()
        Execute(sDir, "INSERT INTO tblMail (Active, Name) VALUES (1, 'a'), (1, 'b')")
        Dim oData = NewDataAccess(sDir)
        Dim oReader = oData.runSQLACCESSDataReader("SELECT Name FROM tblMail")
        Assert.True(oReader.Read())
        ' Closing the reader's connection, here with an empty argument, makes any further Read on
        ' the still-open reader fail.
        oData.ACCESSDataReaderConnectionClose("")
        Assert.ThrowsAny(Of Exception)(Function() oReader.Read())
    End Sub

    ''' <summary>The SQL Server methods, against a server that can't be reached from here.</summary>
    <Fact>
    Public Sub SqlServerMethods_ConnectWithTheLoginValuesAndReportFailures()
        ' With no connection string, Server, Database, UserName and Password make one.
        Dim oData As New MassResponder.DataAccess.OLEDBAccess() With {.Server = "np:dbserver", .Database = "Templates", .UserName = "u", .Password = "p"}
        ' A failed first call returns Nothing rather than failing while it cleans up.
        Assert.Null(oData.runSPXMLReader("GetTemplates"))
        ' After the call, ConnectionString holds the four values in the order Server, Database,
        ' User ID, Password.
        Assert.Equal("Server=np:dbserver;Database=Templates;User ID=u;Password=p;", oData.ConnectionString)
        ' Unlike runSPXMLReader, runSQLXML raises its failure.
        Assert.ThrowsAny(Of Exception)(Sub() oData.runSQLXML("UPDATE tblMail SET Name='x'"))
    End Sub

End Class
