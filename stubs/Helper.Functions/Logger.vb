' Stand-in for the maker's unpublished helper library (Helper.Functions._2005): the file logger
' that both parts use, written from its callers.
Imports System.IO

Namespace Helper.Functions._2005.Logging

    Public Class Logger

        ''' <summary>
        ''' How much a message is worth logging: a message is written only when its level is at
        ''' or below the level the log was initialised with.
        ''' </summary>
        Public Enum DetailLevel
            Minimum = 1
            Errors = 2
            [Default] = 5
            Debug = 10
            Verbose = 20
        End Enum

        Private sLogPath As String
        Private nLevel As Integer
        Private nMaxSize As Long

        Public Sub InitializeLog(ByVal LogPath As String, ByVal Level As Integer, ByVal MaxSize As Long)
            sLogPath = LogPath
            nLevel = Level
            nMaxSize = MaxSize
        End Sub

        ''' <summary>
        ''' Appends one line with the time, the source and the message. When the file would grow
        ''' past the maximum size, its oldest lines are dropped first.
        ''' </summary>
        Public Sub Log(ByVal Source As String, ByVal Message As String, ByVal Level As DetailLevel)
            If sLogPath Is Nothing OrElse CInt(Level) > nLevel Then Exit Sub
            Dim sLine As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & Source & vbTab & Message.Replace(vbCrLf, " ").Replace(vbLf, " ") & Environment.NewLine
            SyncLock Me
                Dim sText As String = If(File.Exists(sLogPath), File.ReadAllText(sLogPath), "") & sLine
                While nMaxSize > 0 AndAlso sText.Length > nMaxSize AndAlso sText.IndexOf(vbLf) < sText.Length - 1
                    sText = sText.Substring(sText.IndexOf(vbLf) + 1)
                End While
                File.WriteAllText(sLogPath, sText)
            End SyncLock
        End Sub

    End Class

End Namespace
