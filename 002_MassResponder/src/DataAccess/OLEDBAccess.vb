Option Explicit On 

Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Imports System.Xml

Namespace DataAccess

''' <summary>
''' One instance serves both providers from a single connection string, so that string must suit
''' whichever family of methods is called: SQL Server syntax for the runSQL and runSP methods, OLE
''' DB syntax for the Access ones. Each call builds a fresh connection from the string and
''' overwrites the shared connection and command fields.
''' </summary>
Public NotInheritable Class OLEDBAccess
    Inherits System.ComponentModel.Component

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
#Region " Private variables and properties"

#Region " Variable Declarations"
    'Declare Variables
    Private privateConnection As SqlClient.SqlConnection
    Private privateCommand As SqlClient.SqlCommand
    Private privateDataReader As SqlClient.SqlDataReader
    Private privateXMLReader As XmlReader
    Private privateSQLDataAdapter As SqlClient.SqlDataAdapter
    Private privateDataSet As DataSet
    ''' <summary>
    ''' One list is shared by every stored procedure and OLE DB call on this instance. Entries stay
    ''' until ClearParameters or runSQLOledb, whether it succeeds or fails, removes them, so
    ''' parameters added for one stored procedure call are sent again with the next unless cleared.
    ''' </summary>
    Private privateParameterList As ArrayList = New ArrayList()
    Private privateConnectionString As String
    'These Paramters used for connectionstring if not specified (see SQLConnectionString)
    Private privateServer As String
    Private privateDatabase As String
    Private privateUserName As String
    Private privatePassword As String
    Private privateOLEDBDataReader As OleDbDataReader
    Private privateOLEDBDataAdapter As OleDbDataAdapter
    Private privateAccessConnection As OleDbConnection
    Private privateModuleName As String
    Private privateDisposedBoolean As Boolean = False
    ''' <summary>
    ''' Prefix for the exceptions this class throws itself, such as the SQL length check and the
    ''' ClearParameters failure.
    ''' </summary>
    Private Const privateExceptionMessage As String = "Data Application Error. Detail Error Information can be found in the " & "Application Log"

    'Declare parameters
    Public Enum SQLDataType
        ''' <summary>
        ''' AddParameter maps each member to one SqlDbType. A new member also needs a Case there;
        ''' otherwise the uninitialised SqlDbType stays 0, which is SqlDbType.BigInt.
        ''' </summary>
        SQLString
        SQLChar
        SQLInteger
        SQLBit
        SQLDateTime
        SQLDecimal
        SQLMoney
        SQLImage
    End Enum

    Public Enum OLEDBDataType
        ''' <summary>
        ''' AddOLEDBParameter maps each member to one OleDbType. An unmapped member leaves the value
        ''' at 0, which is OleDbType.Empty.
        ''' </summary>
        OLEDBString
        OLEDBChar
        OLEDBInteger
        OLEDBBoolean
        OLEDBDate
        OLEDBDecimal
        OLEDBCurrency
    End Enum

    ''' <summary>
    ''' Holds one queued parameter until a run method turns it into a provider parameter.
    ''' ParameterDataType carries the numeric value of a SqlDbType or an OleDbType, not a
    ''' SQLDataType member.
    ''' </summary>
    Public Class Parameter
        Public ParameterName As String
        Public ParameterValue As Object
        Public ParameterDataType As SQLDataType
        Public ParameterSize As Integer
        Public ParameterDirectionUsed As ParameterDirection

        Public Sub New(ByVal passedParameterName As String, Optional ByVal passedValue As Object = Nothing, Optional ByVal passedSQLType As SQLDataType = OLEDBAccess.SQLDataType.SQLString, Optional ByVal passedSize As Integer = 0, Optional ByVal passedDirection As ParameterDirection = ParameterDirection.Input)
            ParameterName = passedParameterName
            ParameterValue = passedValue
            ParameterDataType = passedSQLType
            ParameterSize = passedSize
            ParameterDirectionUsed = passedDirection
        End Sub
    End Class

    Public Class OLEDBParameters
        Public ParameterName As String
        Public ParameterValue As Object
        Public ParameterDataType As OLEDBDataType
        Public ParameterSize As Integer
        Public ParameterDirectionUsed As ParameterDirection

        Public Sub New(ByVal passedParameterName As String, Optional ByVal passedValue As Object = Nothing, Optional ByVal passedOLEDBType As OLEDBDataType = OLEDBAccess.OLEDBDataType.OLEDBString, Optional ByVal passedSize As Integer = 0, Optional ByVal passedDirection As ParameterDirection = ParameterDirection.Input)
            ParameterName = passedParameterName
            ParameterValue = passedValue
            ParameterDataType = passedOLEDBType
            ParameterSize = passedSize
            ParameterDirectionUsed = passedDirection
        End Sub
    End Class

#End Region

#Region " Constructors"

    ''' <summary>
    ''' The container owns this component, so disposing the container also disposes it.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Only this constructor calls InitializeComponent; the others leave components as Nothing,
    ''' which Dispose(Boolean) checks before using it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        privateModuleName = Me.GetType().ToString()
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        MyBase.New()
        privateConnectionString = ConnectionString
        privateModuleName = Me.GetType().ToString()
    End Sub

    Public Sub New(ByVal Server As String, ByVal Database As String, ByVal UserName As String, ByVal Password As String)
        MyBase.New()
        ' Produces, for example, "Server=S;Database=D;User ID=U;Password=P;". The values are
        ' inserted as given, without quoting.
        Me.privateConnectionString = "Server=" & Server & ";Database=" & Database & ";User ID=" & UserName & ";Password=" & Password & ";"
        privateModuleName = Me.GetType().ToString()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

#Region " Class Properties"

    ''' <summary>
    ''' Reads from the last SQL Server connection, not from the stored string the setter writes.
    ''' Before any SQL Server method has run, that connection is Nothing and the Catch returns an
    ''' empty string.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Try
                Return privateConnection.ConnectionString
            Catch
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            privateConnectionString = Value
        End Set
    End Property

    Public Property Server() As String
        Get
            Try
                Return privateServer
            Catch
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            privateServer = Value
        End Set
    End Property

    Public Property Database() As String
        Get
            Try
                Return privateDatabase
            Catch
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            privateDatabase = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Try
                Return privateUserName
            Catch
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            privateUserName = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Try
                Return privatePassword
            Catch
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            privatePassword = Value
        End Set
    End Property

    ''' <summary>
    ''' The string the SQL Server methods connect with: the one given, or else one built from
    ''' Server, Database, UserName and Password as the four-value constructor builds it.
    ''' </summary>
    Private ReadOnly Property SQLConnectionString() As String
        Get
            If privateConnectionString <> "" Then Return privateConnectionString
            Return "Server=" & privateServer & ";Database=" & privateDatabase & ";User ID=" & privateUserName & ";Password=" & privatePassword & ";"
        End Get
    End Property

#End Region

#End Region

#Region "Public Access Methods"

#Region "SQL Statements and SQL Stored Procedures"
    '*****************************************
    'All Sub SQL and SQL stored procedures
    '*****************************************

    ''' <summary>
    ''' Execute the SQL and return a dataset.
    ''' If a TableName is supplied then the resulting datatable is named accodingly
    ''' </summary>
    ''' <param name="SQL"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function runSQLDataSet(ByVal SQL As String, Optional ByVal TableName As String = Nothing) As DataSet
        ' Any database failure is swallowed by the Catch, so a Nothing result is the only sign
        ' that the call failed.
        Dim DS As DataSet
        DS = Nothing
        ' The length check runs outside the Try, so a short or Nothing statement reaches the
        ' caller as an exception even though database errors do not.
        ValidateSQLStatement(SQL)
        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it.")
            privateConnection = New SqlConnection(SQLConnectionString)
            privateCommand = New SqlCommand(SQL, privateConnection)
            privateDataSet = New DataSet
            privateSQLDataAdapter = New SqlDataAdapter(privateCommand)

            ' VB treats Nothing and "" as equal here, so an empty name also takes this branch and
            ' Fill names the table "Table".
            If TableName = Nothing Then
                ' Fill opens the closed connection itself and closes it again, so no explicit Open
                ' is needed.
                privateSQLDataAdapter.Fill(privateDataSet)
            Else
                privateSQLDataAdapter.Fill(privateDataSet, TableName)
            End If
            DS = privateDataSet

        Catch ex As Exception
        Finally
            privateConnection.Close()
        End Try

        Return DS

    End Function

    ''' <summary>
    ''' Execute the SQL and return a Readonly/forward Only Data Reader.
    ''' You must explicitly call the Close Method of the DataReader
    ''' </summary>
    ''' <param name="SQL"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function runSQLDataReader(ByVal SQL As String) As SqlDataReader

        ' Stays Nothing if anything in the Try fails.
        runSQLDataReader = Nothing

        ValidateSQLStatement(SQL)

        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it.")
            privateConnection = New SqlConnection(SQLConnectionString)
            privateCommand = New SqlCommand(SQL, privateConnection)
            ' ExecuteReader needs an open connection. On success the connection is left open
            ' because the reader streams rows through it, and closing the reader closes it; only
            ' the failure path closes it here.
            privateConnection.Open()
            privateDataReader = privateCommand.ExecuteReader(CommandBehavior.CloseConnection)
            runSQLDataReader = privateDataReader
        Catch ex As Exception
            privateConnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Execute the SQL statement.
    ''' </summary>
    ''' <param name="SQL"></param>
    ''' <remarks></remarks>
    Public Sub runSQLXML(ByVal SQL As String)

        ValidateSQLStatement(SQL)

        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it.")
            privateConnection = New SqlConnection(SQLConnectionString)
            privateCommand = New SqlCommand(SQL, privateConnection)
            privateConnection.Open()
            ' Runs the statement only for its side effects; no result is returned to the caller,
            ' and an error reaches the caller.
            privateCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        Finally
            If privateXMLReader IsNot Nothing Then privateXMLReader.Close()
            privateConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Execute a stored procedure and return a dataset.
    ''' If a TableName is supplied then the resulting datatable is named accodingly
    ''' </summary>
    ''' <param name="SPName"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function runSPDataSet(ByVal SPName As String, Optional ByVal TableName As String = Nothing) As DataSet

        runSPDataSet = Nothing

        ValidateSPStatement(SPName)

        Dim Para As Parameter = Nothing
        Dim SqlPara As SqlParameter

        ' Every queued parameter is sent with this call.
        Dim list As IEnumerator = privateParameterList.GetEnumerator()

        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it")
            privateConnection = New SqlConnection(SQLConnectionString)
            Dim DS As DataSet = New DataSet
            privateCommand = New SqlCommand(SPName, privateConnection)
            ' SPName must be the procedure name alone. Queued names must match the procedure's own
            ' parameter names, for example "@Id".
            privateCommand.CommandType = CommandType.StoredProcedure

            While (list.MoveNext())
                Para = Nothing
                Para = CType(list.Current, Parameter)
                SqlPara = ConvertParameters(Para)
                privateCommand.Parameters.Add(SqlPara)
            End While

            privateSQLDataAdapter = New SqlDataAdapter(privateCommand)

            If TableName = Nothing Then
                privateSQLDataAdapter.Fill(DS)
            Else
                privateSQLDataAdapter.Fill(DS, TableName)
            End If

            runSPDataSet = DS

        Catch ex As Exception
        Finally
            privateConnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Execute a stored procedure and return a Forward Only/Readonly Data Reader
    ''' You must explcitly call the Close method on the DataReader
    ''' </summary>
    ''' <param name="SPName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function runSPDataReader(ByVal SPName As String) As SqlDataReader

        runSPDataReader = Nothing

        ValidateSPStatement(SPName)

        Dim Para As Parameter = Nothing
        Dim SqlPara As SqlParameter

        Dim list As IEnumerator = privateParameterList.GetEnumerator()

        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it")
            privateConnection = New SqlConnection(SQLConnectionString)
            privateCommand = New SqlCommand(SPName, privateConnection)
            privateCommand.CommandType = CommandType.StoredProcedure

            While (list.MoveNext())
                Para = Nothing
                Para = CType(list.Current, Parameter)
                SqlPara = ConvertParameters(Para)
                privateCommand.Parameters.Add(SqlPara)
            End While

            privateConnection.Open()
            ' Closing the reader closes the connection too.
            privateDataReader = privateCommand.ExecuteReader(CommandBehavior.CloseConnection)
            runSPDataReader = privateDataReader

        Catch ex As Exception
            privateConnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Execute a Stored Procedure and retunr an XML document.
    ''' </summary>
    ''' <param name="SPName"></param>
    ''' <remarks></remarks>
    Public Function runSPXMLReader(ByVal SPName As String) As String

        ' A failure returns Nothing, while success with no XML returns an empty string.
        runSPXMLReader = Nothing

        ValidateSPStatement(SPName)

        Dim Para As Parameter = Nothing
        Dim SqlPara As SqlParameter

        Dim list As IEnumerator = privateParameterList.GetEnumerator()
        Dim strxmlout As String = ""

        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it")
            privateConnection = New SqlConnection(SQLConnectionString)
            privateCommand = New SqlCommand(SPName, privateConnection)
            privateCommand.CommandType = CommandType.StoredProcedure

            While (list.MoveNext())
                Para = Nothing
                Para = CType(list.Current, Parameter)
                SqlPara = ConvertParameters(Para)
                privateCommand.Parameters.Add(SqlPara)
            End While

            privateConnection.Open()
            ' ExecuteXmlReader expects the procedure to return XML, for example through FOR XML.
            privateXMLReader = privateCommand.ExecuteXmlReader
            ' ReadOuterXml moves on to the next fragment itself, so Read runs only once first.
            privateXMLReader.Read()
            While Not privateXMLReader.EOF
                ' Each fragment is followed by "<BR>", which lets the result be shown as HTML
                ' lines.
                strxmlout = strxmlout + privateXMLReader.ReadOuterXml() + "<BR>"
            End While
            runSPXMLReader = strxmlout

        Catch ex As Exception
        Finally
            If privateXMLReader IsNot Nothing Then privateXMLReader.Close()
            privateConnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Execute a stored proc and return any output parameters
    ''' You must place a AddParameter call before the SP call with a ParameterDirection.Output
    ''' </summary>
    ''' <param name="SPName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function runSPOutput(ByVal SPName As String) As ArrayList

        ValidateSPStatement(SPName)

        Dim Para As Parameter = Nothing
        Dim SqlPara As SqlParameter

        Dim list As IEnumerator = privateParameterList.GetEnumerator()

        runSPOutput = New ArrayList

        ' This method catches nothing, so the disposed check and any database error reach the
        ' caller; the connection is closed either way.
        If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it")
        privateConnection = New SqlConnection(SQLConnectionString)
        privateCommand = New SqlCommand(SPName, privateConnection)
        privateCommand.CommandType = CommandType.StoredProcedure

        While (list.MoveNext())
            Para = Nothing
            Para = CType(list.Current, Parameter)
            SqlPara = ConvertParameters(Para)
            privateCommand.Parameters.Add(SqlPara)
        End While

        Try
            privateConnection.Open()
            ' Output and return values are filled in only after the command has completed.
            privateCommand.ExecuteNonQuery()
        Finally
            privateConnection.Close()
        End Try

        For Each SQLPara In privateCommand.Parameters
            If (SqlPara.Direction = ParameterDirection.Output Or SqlPara.Direction = ParameterDirection.ReturnValue) Then
                runSPOutput.Add(SqlPara.Value)
            End If
        Next

    End Function

#End Region

#Region "ACCESS OLEDB Statements access mdb"
    '********************************************************
    'All Sub For access oledb safsb mbd specific functions
    '********************************************************
    ''' <summary>
    ''' Execute the SQL and return a dataset.
    ''' If a TableName is supplied then the resulting datatable is named accodingly
    ''' </summary>
    ''' <param name="SQL"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function runSQLACCESSDataSet(ByVal SQL As String, Optional ByVal TableName As String = Nothing) As DataSet
        Dim DS As DataSet
        DS = Nothing
        Dim myCommand As OleDbCommand
        Dim myConnection As OleDbConnection = Nothing
        Dim mydataadapter As OleDbDataAdapter

        ValidateSQLStatement(SQL)
        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it.")
            myConnection = New OleDbConnection(privateConnectionString)
            myCommand = New OleDbCommand(SQL, myConnection)
            privateDataSet = New DataSet
            mydataadapter = New OleDbDataAdapter(myCommand)

            ' VB treats Nothing and "" as equal here, so an empty name also yields the default
            ' table name "Table".
            If TableName = Nothing Then
                ' Fill opens and closes the OLE DB connection itself.
                mydataadapter.Fill(privateDataSet)
            Else
                mydataadapter.Fill(privateDataSet, TableName)
            End If
            DS = privateDataSet

        Catch ex As Exception
        Finally
            myConnection.Close()
        End Try

        Return DS

    End Function

    Public Sub ACCESSDataReaderConnectionClose(ByVal OLEDBConnectionString As String)
        'Check if Access connection is Open,if it is open the connection will close

        If privateAccessConnection IsNot Nothing AndAlso privateAccessConnection.State = ConnectionState.Open Then
            Debug.WriteLine("Entering  Public Sub ACCESSDataReaderConnectionClose for connection closed")
            privateAccessConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Execute the SQL and return a Readonly/forward Only Data Reader.
    ''' You must explicitly call the Close Method of the DataReader
    ''' </summary>
    ''' <param name="SQL"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function runSQLACCESSDataReader(ByVal SQL As String) As OleDbDataReader
        runSQLACCESSDataReader = Nothing

        ValidateSQLStatement(SQL)
        Dim privateDataReader As OleDbDataReader
        Dim myCommand As OleDbCommand
        Dim myConnection As OleDbConnection = Nothing
        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it.")
            myConnection = New OleDbConnection(privateConnectionString)
            ' Kept in the field too, so that ACCESSDataReaderConnectionClose can shut it.
            privateAccessConnection = myConnection
            myCommand = New OleDbCommand(SQL, myConnection)
            ' On success the connection stays open for the reader, and the caller must close the
            ' reader, which closes the connection. Only the failure path closes it here.
            myConnection.Open()
            privateDataReader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
            runSQLACCESSDataReader = privateDataReader
        Catch ex As Exception
            myConnection.Close()
        End Try

    End Function

    Public Sub runOLEDB(ByVal SQL As String)
        ValidateSQLStatement(SQL)
        Dim myCommand As OleDbCommand
        Dim myConnection As OleDbConnection = Nothing
        Try
            myConnection = New OleDbConnection(Me.privateConnectionString)
            myCommand = New OleDbCommand(SQL, myConnection)
            myConnection.Open()
            myCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        Finally
            myConnection.Close()
        End Try
    End Sub

    Public Function runOLEDBDataReader(ByVal SQL As String) As OleDbDataReader

        runOLEDBDataReader = Nothing

        ValidateSQLStatement(SQL)
        Dim myCommand As OleDbCommand
        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it.")
            ' Kept in a field rather than a local so that Close can shut this connection once the
            ' caller has finished with the reader.
            privateAccessConnection = New OleDbConnection(Me.privateConnectionString)

            myCommand = New OleDbCommand(SQL, privateAccessConnection)
            privateAccessConnection.Open()
            privateOLEDBDataReader = myCommand.ExecuteReader
            runOLEDBDataReader = privateOLEDBDataReader
        Catch ex As Exception
        End Try

    End Function

    Public Sub runSQLOledb(ByVal SQL As String)

        ValidateSQLStatement(SQL)
        Dim myCommand As OleDbCommand
        Dim OledbPara As OleDbParameter
        Dim Para As Parameter = Nothing

        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it.")
            privateAccessConnection = New OleDbConnection(privateConnectionString)
            myCommand = New OleDbCommand(SQL, privateAccessConnection)
            privateAccessConnection.Open()
            ' OleDbCommand with command text binds parameters by position, not by name. The order
            ' of the queued entries must therefore match the order of the ? placeholders in SQL.
            Dim list As IEnumerator = privateParameterList.GetEnumerator()
            While (list.MoveNext())
                Para = Nothing
                Para = CType(list.Current, Parameter)
                ' The entries are expected to have been added with AddOLEDBParameter so that their
                ' type numbers are OleDbType values.
                OledbPara = ConvertParameterOLEDB(Para)
                myCommand.Parameters.Add(OledbPara)
            End While

            myCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        Finally
            ' Runs after a failed execute too, so no parameter is sent again with the next call.
            privateParameterList.Clear()
            privateAccessConnection.Close()
        End Try
    End Sub

    Public Function runSQLOledbDataAdapter(ByVal SQL As String) As OleDbDataAdapter
        runSQLOledbDataAdapter = Nothing
        Dim myCommand As OleDbCommand

        ValidateSQLStatement(SQL)
        Try
            If privateDisposedBoolean Then Throw New ObjectDisposedException(privateModuleName, "This object has already been disposed. You cannot reuse it.")
            privateAccessConnection = New OleDbConnection(privateConnectionString)
            myCommand = New OleDbCommand(SQL, privateAccessConnection)
            privateDataSet = New DataSet
            privateOLEDBDataAdapter = New OleDbDataAdapter(myCommand)
            ' The adapter is returned with its connection closed. Fill and Update on the adapter
            ' open and close that connection as needed.
            runSQLOledbDataAdapter = privateOLEDBDataAdapter
        Catch ex As Exception
        Finally
            privateAccessConnection.Close()
        End Try

    End Function


#End Region

#Region "Add Parameters"
    '*****************************************
    'All Sub For Add Parameters
    '*****************************************

    ''' <summary>
    ''' Adds a paramter to the Arraylist for passing as a parameter to a  stored procedure
    ''' Takes a ParameterName returned as a string, the value as Ob'ect, the SQL datatype (we use the SQLClient datatypes)
    ''' the size of the string (if used) and the direction.
    ''' </summary>
    ''' <param name="ParameterName"></param>
    ''' <param name="Value"></param>
    ''' <param name="SQLType"></param>
    ''' <param name="Size"></param>
    ''' <param name="Direction"></param>
    ''' <remarks></remarks>
    Public Sub AddParameter(ByVal ParameterName As String, _
                            Optional ByVal Value As Object = Nothing, _
                            Optional ByVal SQLType As OLEDBAccess.SQLDataType = OLEDBAccess.SQLDataType.SQLString, _
                            Optional ByVal Size As Integer = 0, _
                            Optional ByVal Direction As ParameterDirection = ParameterDirection.Input)

        ' This holds a SqlDbType, but it is stored through the SQLDataType field of Parameter as a
        ' plain number, and ConvertParameters turns it back into a SqlDbType.
        Dim ConvertedDataType As SqlDbType

        Select Case SQLType
            Case OLEDBAccess.SQLDataType.SQLString
                ConvertedDataType = SqlDbType.VarChar
            Case OLEDBAccess.SQLDataType.SQLChar
                ConvertedDataType = SqlDbType.Char
            Case OLEDBAccess.SQLDataType.SQLInteger
                ConvertedDataType = SqlDbType.Int
            Case OLEDBAccess.SQLDataType.SQLBit
                ConvertedDataType = SqlDbType.Bit
            Case OLEDBAccess.SQLDataType.SQLDateTime
                ConvertedDataType = SqlDbType.DateTime
            Case OLEDBAccess.SQLDataType.SQLDecimal
                ConvertedDataType = SqlDbType.Decimal
            Case OLEDBAccess.SQLDataType.SQLMoney
                ConvertedDataType = SqlDbType.Money
            Case OLEDBAccess.SQLDataType.SQLImage
                ConvertedDataType = SqlDbType.Image
        End Select

        Dim Para As Parameter = Nothing

        ' The Parameter is built with the SqlDbType number already converted, so ConvertParameters
        ' must not map it a second time.
        Para = New Parameter(ParameterName, Value, ConvertedDataType, Size, Direction)

        privateParameterList.Add(Para)

    End Sub

    Public Sub AddOLEDBParameter(ByVal ParameterName As String, _
                                 Optional ByVal Value As Object = Nothing, _
                                 Optional ByVal OLEDBType As OLEDBAccess.OLEDBDataType = OLEDBAccess.OLEDBDataType.OLEDBString, _
                                 Optional ByVal Size As Integer = 0, _
                                 Optional ByVal Direction As ParameterDirection = ParameterDirection.Input)

        ' Holds an OleDbType that is carried through the SQLDataType field as its number and read
        ' back as an OleDbType in ConvertParameterOLEDB.
        Dim ConvertedDataType As OleDbType

        Select Case OLEDBType
            Case OLEDBAccess.OLEDBDataType.OLEDBString
                ConvertedDataType = System.Data.OleDb.OleDbType.VarChar
            Case OLEDBAccess.OLEDBDataType.OLEDBChar
                ConvertedDataType = System.Data.OleDb.OleDbType.Char
            Case OLEDBAccess.OLEDBDataType.OLEDBInteger
                ConvertedDataType = System.Data.OleDb.OleDbType.Integer
            Case OLEDBAccess.OLEDBDataType.OLEDBBoolean
                ConvertedDataType = System.Data.OleDb.OleDbType.Boolean
            Case OLEDBAccess.OLEDBDataType.OLEDBDate
                ConvertedDataType = System.Data.OleDb.OleDbType.Date
            Case OLEDBAccess.OLEDBDataType.OLEDBDecimal
                ConvertedDataType = System.Data.OleDb.OleDbType.Decimal
            Case OLEDBAccess.OLEDBDataType.OLEDBCurrency
                ConvertedDataType = System.Data.OleDb.OleDbType.Currency
        End Select

        Dim Para As Parameter = Nothing

        Para = New Parameter(ParameterName, Value, ConvertedDataType, Size, Direction)

        privateParameterList.Add(Para)

    End Sub

    Private Function ConvertParameters(ByVal passedParameter As Parameter) As SqlParameter

        Dim SqlPara As SqlParameter = New SqlParameter()

        SqlPara.ParameterName = passedParameter.ParameterName
        SqlPara.Value = passedParameter.ParameterValue
        ' Expects the SqlDbType number placed there by AddParameter.
        SqlPara.SqlDbType = passedParameter.ParameterDataType
        SqlPara.Size = passedParameter.ParameterSize
        SqlPara.Direction = passedParameter.ParameterDirectionUsed

        Return SqlPara

    End Function

    Public Function ConvertParameterOLEDB(ByVal passedParameter As Parameter) As OleDbParameter
        Dim OledbPara As OleDbParameter = New OleDbParameter()
        OledbPara.ParameterName = passedParameter.ParameterName
        OledbPara.Value = passedParameter.ParameterValue
        ' Reads the stored number as an OleDbType, so it is only correct for entries added through
        ' AddOLEDBParameter.
        OledbPara.OleDbType = passedParameter.ParameterDataType
        OledbPara.Size = passedParameter.ParameterSize
        OledbPara.Direction = passedParameter.ParameterDirectionUsed
        Return OledbPara

    End Function
    ''' <summary>
    ''' Clear out the Parameters from the ArrayList
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearParameters()

        Try
            privateParameterList.Clear()

        Catch ex As Exception
            ' A failure here is rethrown, unlike database errors elsewhere in the class.
            Throw New Exception(privateExceptionMessage & " Parameter List did not clear", ex)
        End Try
    End Sub

#End Region
#Region "Subs and functions that are protected"
    '*****************************************
    ' Protected SUb and Functions
    '*****************************************
    ''' <summary>
    ''' Log any Exceptions to the Event Log
    ''' </summary>
    ''' <param name="ExceptionObject"></param>
    ''' <remarks></remarks>
    Private Sub LogException(ByRef ExceptionObject As Exception)

        Try
            Const TheMessage As String = "An error occured in the following module: "

            Dim Query As String = TheMessage & privateModuleName _
            & " The Source was: " & ExceptionObject.Source _
            & vbNewLine & " With the Message: " & ExceptionObject.Message _
            & vbNewLine & " Stack Tace: " & ExceptionObject.StackTrace _
              & vbNewLine & " Target Site: " & ExceptionObject.TargetSite.ToString


            EventLog.WriteEntry(privateModuleName, Query, EventLogEntryType.Error, 55)
            'can change error number, to 3-digit number

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Checking that the SQL Statement is at least 10 characters
    ''' </summary>
    ''' <param name="SQLStatement"></param>
    ''' <remarks></remarks>
    Private Sub ValidateSQLStatement(ByRef SQLStatement As String)

        ' Len of Nothing is 0, so a missing statement is rejected too. For example, "SELECT 1" has
        ' 8 characters and is refused, while "SELECT 1 x" has 10 and passes.
        If Len(SQLStatement) < 10 Then
            Throw New Exception(privateExceptionMessage & " The SQL Statement must be provided and at least 10 characters long")
        End If

    End Sub

    Private Sub ValidateSPStatement(ByRef SQLStatement As String)

        If Len(SQLStatement) < 2 Then
        End If

    End Sub

#End Region


#Region " Protected  methods "

    Public Overloads Sub Dispose()
        ' The flag makes repeated calls do nothing after the first one.
        If Not privateDisposedBoolean Then
            Try
                ' privateConnection is Nothing if no SQL Server method has run; the empty Catch
                ' absorbs the resulting exception.
                privateConnection.Dispose()
            Catch
                'Do nothing
            Finally
                MyBase.Dispose()
                GC.SuppressFinalize(Me)
                ' Set in Finally so that the instance counts as disposed even if disposing the
                ' connection failed. Later calls to methods that check the flag then raise
                ' ObjectDisposedException.
                privateDisposedBoolean = True
            End Try
        End If
    End Sub

#End Region

    Public Sub Close()
        ' Precondition: an OLE DB method that sets privateAccessConnection must have run first.
        ' The State check sits outside the Try and reads that field directly.
        If privateAccessConnection.State = ConnectionState.Open Then


            Try
                Debug.WriteLine("Entering Public Sub Close() For Close the connection()  ")
                privateAccessConnection.Close()
            Catch
                'Do nothing
            Finally
            End Try
        End If
    End Sub

#End Region

End Class

End Namespace
