' Stand-in for System.Data.OleDb with Jet's provider, which Mono does not implement ("OleDb is not
' implemented"): classes of the same full names, holding the members the add-in calls, that hand
' the work to SQLite through Mono.Data.Sqlite. They are compiled into the add-in's own assembly,
' where they win over the framework's types of the same names.
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        Currency = 6
        [Date] = 7
        [Boolean] = 11
        [Decimal] = 14
        [Char] = 129
        VarChar = 200
    End Enum

    ''' <summary>A connection to the database file that the Jet connection string's Data Source names.</summary>
    Public NotInheritable Class OleDbConnection
        Implements IDisposable

        Private sConnectionString As String = ""
        Private oSqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Public Property ConnectionString As String
            Get
                Return sConnectionString
            End Get
            Set(ByVal value As String)
                ' Here a new string is taken even while the connection is open, and State then
                ' reads Closed until Open is called again. OleDbConnection instead refuses the
                ' change with InvalidOperationException for as long as the connection is open.
                sConnectionString = If(value, "")
                oSqlite = Nothing
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(oSqlite Is Nothing, ConnectionState.Closed, oSqlite.State)
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If oSqlite IsNot Nothing Then oSqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>The SQLite connection over the file named by Data Source (a native path, so "/").</summary>
        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                If oSqlite Is Nothing Then
                    Dim oBuilder As New DbConnectionStringBuilder With {.ConnectionString = sConnectionString}
                    If Not oBuilder.ContainsKey("Data Source") Then Throw New InvalidOperationException("The connection string names no Data Source.")
                    Dim sFile As String = CStr(oBuilder("Data Source")).Replace("\"c, "/"c)
                    If Not IO.File.Exists(sFile) Then Throw New InvalidOperationException("Could not find file '" & sFile & "'.")
                    oSqlite = New SqliteConnection("Data Source=" & sFile & ";Version=3")
                End If
                Return oSqlite
            End Get
        End Property
    End Class

    Public NotInheritable Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
        Public Property OleDbType As OleDbType
        Public Property Size As Integer
        Public Property Direction As ParameterDirection = ParameterDirection.Input
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Overloads Function Add(ByVal Parameter As OleDbParameter) As OleDbParameter
            MyBase.Add(Parameter)
            Return Parameter
        End Function
    End Class

    ''' <summary>A statement in Jet's words; its parameters bind by position, whatever their names.</summary>
    Public NotInheritable Class OleDbCommand
        Private ReadOnly sCommandText As String
        Private ReadOnly oConnection As OleDbConnection
        Private ReadOnly oParameters As New OleDbParameterCollection

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            sCommandText = CommandText
            oConnection = Connection
        End Sub

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return oParameters
            End Get
        End Property

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Function ExecuteReader(ByVal Behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader(Behavior))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        Friend ReadOnly Property Connection As OleDbConnection
            Get
                Return oConnection
            End Get
        End Property

        ''' <summary>
        ''' The same statement for SQLite: each placeholder outside quotes and brackets (@Name or ?)
        ''' becomes ?, and the parameters bind to them in the order they were added.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim oText As New StringBuilder
            Dim nPlaceholders As Integer = 0
            Dim cQuote As Char = Nothing
            Dim i As Integer = 0
            While i < sCommandText.Length
                Dim c As Char = sCommandText(i)
                If cQuote <> Nothing Then
                    If c = cQuote Then cQuote = Nothing
                    oText.Append(c)
                ElseIf c = "'"c OrElse c = """"c Then
                    cQuote = c
                    oText.Append(c)
                ElseIf c = "["c Then
                    cQuote = "]"c
                    oText.Append(c)
                ElseIf c = "?"c OrElse (c = "@"c AndAlso i + 1 < sCommandText.Length AndAlso (Char.IsLetterOrDigit(sCommandText(i + 1)) OrElse sCommandText(i + 1) = "_"c)) Then
                    If c = "@"c Then
                        i += 1
                        While i + 1 < sCommandText.Length AndAlso (Char.IsLetterOrDigit(sCommandText(i + 1)) OrElse sCommandText(i + 1) = "_"c)
                            i += 1
                        End While
                    End If
                    nPlaceholders += 1
                    oText.Append("?"c)
                Else
                    oText.Append(c)
                End If
                i += 1
            End While
            ' A statement given fewer values than placeholders fails here with
            ' InvalidOperationException before anything reaches the database. Jet reports the same
            ' case as an OleDbException when the statement runs.
            If nPlaceholders <> oParameters.Count Then Throw New InvalidOperationException("The statement has " & nPlaceholders & " parameters but " & oParameters.Count & " values were given.")
            Dim oCommand As New SqliteCommand(oText.ToString(), oConnection.Sqlite)
            For Each oParameter As OleDbParameter In oParameters
                ' Only the value reaches SQLite: OleDbType, Size and Direction are ignored, and a
                ' Nothing value is bound as DBNull. OleDb converts each value to its OleDbType and
                ' refuses a parameter left with no value.
                oCommand.Parameters.Add(New SqliteParameter With {.Value = If(oParameter.Value, DBNull.Value)})
            Next
            Return oCommand
        End Function
    End Class

    ''' <summary>Reads the rows of a statement forward; Yes/No columns come back as Boolean.</summary>
    Public NotInheritable Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly oReader As SqliteDataReader

        Friend Sub New(ByVal Reader As SqliteDataReader)
            oReader = Reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return oReader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return oReader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal Name As String) As Object
            Get
                Return oReader(Name)
            End Get
        End Property

        Public Sub Close()
            oReader.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Private ReadOnly oCommand As OleDbCommand

        Public Sub New(ByVal SelectCommand As OleDbCommand)
            oCommand = SelectCommand
        End Sub

        Public Sub New(ByVal SelectCommandText As String, ByVal Connection As OleDbConnection)
            oCommand = New OleDbCommand(SelectCommandText, Connection)
        End Sub

        ''' <summary>Fills a table named "Table", opening and closing the connection as Jet's adapter does.</summary>
        Public Function Fill(ByVal DataSet As DataSet) As Integer
            Return Fill(DataSet, "Table")
        End Function

        Public Function Fill(ByVal DataSet As DataSet, ByVal SourceTable As String) As Integer
            Dim bOpened As Boolean = oCommand.Connection.State <> ConnectionState.Open
            If bOpened Then oCommand.Connection.Open()
            Try
                Return New SqliteDataAdapter(oCommand.ToSqlite()).Fill(DataSet, SourceTable)
            Finally
                If bOpened Then oCommand.Connection.Close()
            End Try
        End Function
    End Class

End Namespace
