''' <summary>
''' What the add-in's classes share: its folders and database, the data access object and the
''' helpers for logging and showing errors.
''' </summary>
Module modMain

    ''' <summary>How much the add-in writes to its log (a Logger.DetailLevel).</summary>
    Public LogLevel As Integer = Helper.Functions._2005.Logging.Logger.DetailLevel.Verbose

    ''' <summary>The add-in's folder: its database, Images and Attachments live beside its assembly.</summary>
    Public sAppPath As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
    Public sAppPathImage As String = sAppPath & "\Images"
    Public sDatabasePath As String = sAppPath & "\MassResponder.mdb"

    ''' <summary>Set by AddinModule when the database is present; empty otherwise.</summary>
    Public CONNECTION_STRING As String = ""

    Public oDataAccessObject As New DataAccess.OLEDBAccess
    Public hfLogger As New Helper.Functions._2005.Logging.Logger
    Public hfErrorDisplay As New Helper.Functions._2005.ErrorHandling.ErrorHandler

End Module
