' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook), which only Outlook itself
' provides: the application, its explorer, folders, selection and mail items, doing the work the
' add-in asks of them. A reply is built from its mail; a sent mail is filed in Sent Items and
' written to the sent folder on disk.
Imports System.IO
Imports System.Text
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderCalendar = 9
    End Enum

    ''' <summary>The running Outlook, as the host hands it to an add-in.</summary>
    Public Class _Application
        Private ReadOnly oExplorer As Explorer
        Private ReadOnly oNamespace As [NameSpace]

        Friend Sub New(ByVal MailFolder As String, ByVal SentFolder As String)
            oNamespace = New [NameSpace](MailFolder, SentFolder)
            oExplorer = New Explorer(oNamespace.GetDefaultFolder(OlDefaultFolders.olFolderInbox))
        End Sub

        Public Function ActiveExplorer() As Explorer
            Return oExplorer
        End Function

        Public Function GetNamespace(ByVal Type As String) As [NameSpace]
            Return oNamespace
        End Function
    End Class

    ''' <summary>The MAPI store: Inbox (the sample mails), Sent Items and a calendar.</summary>
    Public Class [NameSpace]
        Private ReadOnly oFolders As New Dictionary(Of OlDefaultFolders, MAPIFolder)

        Friend Sub New(ByVal MailFolder As String, ByVal SentFolder As String)
            oFolders(OlDefaultFolders.olFolderInbox) = New MAPIFolder("Inbox", "IPM.Note")
            oFolders(OlDefaultFolders.olFolderSentMail) = New MAPIFolder("Sent Items", "IPM.Note")
            oFolders(OlDefaultFolders.olFolderCalendar) = New MAPIFolder("Calendar", "IPM.Appointment")
            Me.SentFolder = SentFolder
            For Each sFile As String In Directory.GetFiles(MailFolder, "*.txt").OrderBy(Function(f) f)
                Dim oMail As MailItem = MailItem.FromFile(sFile)
                oMail.Session = Me
                oFolders(OlDefaultFolders.olFolderInbox).Items.Add(oMail)
            Next
        End Sub

        Public Function GetDefaultFolder(ByVal FolderType As OlDefaultFolders) As MAPIFolder
            Return oFolders(FolderType)
        End Function

        Friend ReadOnly Property Folders As IEnumerable(Of MAPIFolder)
            Get
                Return oFolders.Values
            End Get
        End Property

        Friend ReadOnly Property SentFolder As String
    End Class

    Public Class MAPIFolder
        Private ReadOnly sName As String
        Private ReadOnly sDefaultMessageClass As String

        Friend Sub New(ByVal Name As String, ByVal DefaultMessageClass As String)
            sName = Name
            sDefaultMessageClass = DefaultMessageClass
        End Sub

        Friend ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

        Public ReadOnly Property DefaultMessageClass As String
            Get
                Return sDefaultMessageClass
            End Get
        End Property

        Friend ReadOnly Property Items As New List(Of MailItem)
    End Class

    ''' <summary>The window that shows a folder; setting CurrentFolder switches to it.</summary>
    Public Class Explorer
        Private oCurrentFolder As MAPIFolder
        Private oSelection As New Selection(New List(Of MailItem))
        Private ReadOnly oCommandBars As New CommandBars

        Public Event FolderSwitch()

        Friend Sub New(ByVal Folder As MAPIFolder)
            oCurrentFolder = Folder
            ' The context menu's own item: Delete takes the selected mails out of the folder.
            Dim oDelete As CommandBarButton = CType(oCommandBars.Add("Context Menu", MsoBarPosition.msoBarPopup).Controls.Add(MsoControlType.msoControlButton), CommandBarButton)
            oDelete.Caption = "Delete"
            AddHandler oDelete.Click, Sub(Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)
                                          For i As Integer = 1 To oSelection.Count
                                              oCurrentFolder.Items.Remove(CType(oSelection.Item(i), MailItem))
                                          Next
                                          oSelection = New Selection(New List(Of MailItem))
                                      End Sub
        End Sub

        Public Property CurrentFolder As MAPIFolder
            Get
                Return oCurrentFolder
            End Get
            Set(ByVal value As MAPIFolder)
                oCurrentFolder = value
                oSelection = New Selection(New List(Of MailItem))
                RaiseEvent FolderSwitch()
            End Set
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return oSelection
            End Get
        End Property

        Public ReadOnly Property CommandBars As CommandBars
            Get
                Return oCommandBars
            End Get
        End Property

        Friend Sub SelectItems(ByVal Items As IEnumerable(Of MailItem))
            oSelection = New Selection(Items.ToList())
        End Sub
    End Class

    ''' <summary>The selected items, 1-based as Outlook's are.</summary>
    Public Class Selection
        Private ReadOnly oItems As List(Of MailItem)

        Friend Sub New(ByVal Items As List(Of MailItem))
            oItems = Items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return oItems.Count
            End Get
        End Property

        Public Function Item(ByVal Index As Object) As Object
            Return oItems(CInt(Index) - 1)
        End Function
    End Class

    Public Class _MailItem
        Private ReadOnly oAttachments As New Attachments

        Public Property HTMLBody As String = ""
        Friend Property SenderEmailAddress As String = ""
        Friend Property [To] As String = ""
        Friend Property Subject As String = ""
        Friend Property Session As [NameSpace]

        Public ReadOnly Property Attachments As Attachments
            Get
                Return oAttachments
            End Get
        End Property

        ''' <summary>
        ''' A new mail to the sender with "RE: " and the subject: the mail's own HTML with a quote
        ''' header at the start of its body, or, for a body without a head, the body under a new head.
        ''' </summary>
        Public Function Reply() As MailItem
            Dim sBody As String = Me.HTMLBody
            Dim sQuote As String = "<P>&nbsp;</P><HR><B>From:</B> " & Me.SenderEmailAddress & "<BR><B>Subject:</B> " & Me.Subject & "<BR><BR>"
            Dim nBodyStart As Integer = sBody.IndexOf("<body", StringComparison.OrdinalIgnoreCase)
            If nBodyStart >= 0 AndAlso sBody.IndexOf("</head>", StringComparison.OrdinalIgnoreCase) >= 0 Then
                sBody = sBody.Insert(sBody.IndexOf(">"c, nBodyStart) + 1, sQuote)
            Else
                sBody = "<HTML><HEAD><META content=""text/html; charset=utf-8""></HEAD><BODY>" & sQuote & sBody & "</BODY></HTML>"
            End If
            Return New MailItem With {.Session = Me.Session, .To = Me.SenderEmailAddress, .Subject = "RE: " & Me.Subject, .HTMLBody = sBody}
        End Function

        ''' <summary>Keeps the mail as it is; there are no drafts here to file it in.</summary>
        Public Sub Save()
        End Sub

        ''' <summary>Files the mail in Sent Items and writes it to the sent folder.</summary>
        Public Sub Send()
            Dim oSent As MAPIFolder = Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail)
            oSent.Items.Add(CType(Me, MailItem))
            Directory.CreateDirectory(Session.SentFolder)
            Dim oText As New StringBuilder
            oText.AppendLine("To: " & Me.To)
            oText.AppendLine("Subject: " & Me.Subject)
            For i As Integer = 1 To oAttachments.Count
                oText.AppendLine("Attachment: " & oAttachments.Item(i).FileName)
            Next
            oText.AppendLine()
            oText.Append(Me.HTMLBody)
            ' Numbered after the files already in the sent folder, so an earlier run's mails stay.
            Dim iNumber As Integer = Directory.GetFiles(Session.SentFolder, "*.txt").Length + 1
            While File.Exists(Path.Combine(Session.SentFolder, iNumber.ToString("000") & ".txt"))
                iNumber += 1
            End While
            File.WriteAllText(Path.Combine(Session.SentFolder, iNumber.ToString("000") & ".txt"), oText.ToString())
        End Sub
    End Class

    Public Class MailItem
        Inherits _MailItem

        ''' <summary>Reads a sample mail: "From:" and "Subject:" lines, an empty line, then the HTML body.</summary>
        Friend Shared Function FromFile(ByVal FileName As String) As MailItem
            Dim oMail As New MailItem
            Dim sLines As String() = File.ReadAllLines(FileName)
            Dim i As Integer = 0
            While i < sLines.Length AndAlso sLines(i) <> ""
                If sLines(i).StartsWith("From:") Then oMail.SenderEmailAddress = sLines(i).Substring(5).Trim()
                If sLines(i).StartsWith("Subject:") Then oMail.Subject = sLines(i).Substring(8).Trim()
                i += 1
            End While
            oMail.HTMLBody = String.Join(vbLf, sLines.Skip(i + 1))
            Return oMail
        End Function
    End Class

    Public Class Attachments
        Private ReadOnly oItems As New List(Of Attachment)

        Friend ReadOnly Property Count As Integer
            Get
                Return oItems.Count
            End Get
        End Property

        Friend Function Item(ByVal Index As Object) As Attachment
            Return oItems(CInt(Index) - 1)
        End Function

        ''' <summary>Attaches a copy of the file; a file that isn't there is refused, as Outlook does.</summary>
        Public Function Add(ByVal Source As Object, Optional ByVal Type As Object = Nothing, Optional ByVal Position As Object = Nothing, Optional ByVal DisplayName As Object = Nothing) As Attachment
            Dim sSource As String = CStr(Source)
            If Not File.Exists(sSource) Then Throw New FileNotFoundException("Cannot find this file. Verify the path and file name are correct.", sSource)
            Dim oAttachment As New Attachment With {
                .FileName = sSource.Substring(Math.Max(sSource.LastIndexOf("/"c), sSource.LastIndexOf("\"c)) + 1)}
            oItems.Add(oAttachment)
            Return oAttachment
        End Function
    End Class

    Public Class Attachment
        Friend Property FileName As String
    End Class

End Namespace
