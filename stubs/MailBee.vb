' A stand-in for the MailBee mail library (an outside library not served by NuGet), written from
' its callers in this project (the importer forms), handing on to MailKit for the real POP3 and
' IMAP work (plain text, no TLS). Only the members the forms call are declared.
Imports System.IO
Imports MailKit
Imports MailKit.Security
Imports MimeKit

Namespace Global.MailBee

    ' The forms set a placeholder key; it is the library's own and is not checked here.
    Public Class [Global]
        Public Shared WriteOnly Property LicenseKey As String
            Set(value As String)
            End Set
        End Property
    End Class

    Public Enum AuthenticationMethods
        Auto
    End Enum

    ' Plain text log of the session (MailKit's protocol log) into Filename while Enabled.
    Public Class Logger
        Public Property Enabled As Boolean
        Public Property Filename As String
        Public Property DisableOnException As Boolean

        Public Sub Clear()
            If Filename <> "" AndAlso File.Exists(Filename) Then File.WriteAllText(Filename, "")
        End Sub

        ' The file is shared for writing, so a log left open by an earlier failed run does not
        ' block the next run's Clear or log.
        Friend Function Open() As IProtocolLogger
            If Not Enabled OrElse Filename = "" Then Return New NullProtocolLogger()
            Try
                Dim fs As New FileStream(Filename, FileMode.Append, FileAccess.Write, FileShare.ReadWrite Or FileShare.Delete)
                Return New ProtocolLogger(fs, False)
            Catch When DisableOnException
                Enabled = False
                Return New NullProtocolLogger()
            End Try
        End Function
    End Class

End Namespace

Namespace Global.MailBee.Pop3Mail

    Public Class Pop3
        Public ReadOnly Property Log As New Logger
        Private client As MailKit.Net.Pop3.Pop3Client

        Public Sub Connect(serverName As String, port As Integer)
            client = New MailKit.Net.Pop3.Pop3Client(Log.Open())
            client.Connect(serverName, port, SecureSocketOptions.None)
        End Sub

        Public Sub Connect(serverName As String, port As Integer, synchronous As Boolean)
            Connect(serverName, port)
        End Sub

        Public Sub Login(accountName As String, password As String)
            client.Authenticate(accountName, password)
        End Sub

        Public Sub Login(accountName As String, password As String, authMethods As AuthenticationMethods)
            Login(accountName, password)
        End Sub

        Public ReadOnly Property InboxMessageCount As Integer
            Get
                Return client.Count
            End Get
        End Property

        ' Indexes are 1-based, as the forms loop from 1 to the count.
        Public Function DownloadMessageHeader(index As Integer) As MailBee.Mime.MailMessage
            Using s As Stream = client.GetStream(index - 1, True)
                Return New MailBee.Mime.MailMessage(MimeMessage.Load(s))
            End Using
        End Function

        Public Function DownloadEntireMessage(index As Integer) As MailBee.Mime.MailMessage
            Return New MailBee.Mime.MailMessage(client.GetMessage(index - 1))
        End Function

        ' Marks the message; the server removes it at Disconnect (QUIT).
        Public Sub DeleteMessage(index As Integer)
            client.DeleteMessage(index - 1)
        End Sub

        Public Sub Disconnect()
            If client Is Nothing Then Return
            If client.IsConnected Then client.Disconnect(True)
            client.Dispose()
            client = Nothing
        End Sub
    End Class

End Namespace

Namespace Global.MailBee.ImapMail

    Public Class Imap
        Public ReadOnly Property Log As New Logger
        Private client As MailKit.Net.Imap.ImapClient
        Private folder As IMailFolder

        Public Sub Connect(serverName As String, port As Integer)
            client = New MailKit.Net.Imap.ImapClient(Log.Open())
            client.Connect(serverName, port, SecureSocketOptions.None)
        End Sub

        Public Sub Login(accountName As String, password As String)
            client.Authenticate(accountName, password)
        End Sub

        Public Sub Login(accountName As String, password As String, authMethods As AuthenticationMethods)
            Login(accountName, password)
        End Sub

        Public Sub SelectFolder(folderName As String)
            If String.Equals(folderName, "Inbox", StringComparison.OrdinalIgnoreCase) Then
                folder = client.Inbox
            Else
                folder = client.GetFolder(folderName)
            End If
            folder.Open(FolderAccess.ReadWrite)
        End Sub

        Public ReadOnly Property MessageCount As Integer
            Get
                Return folder.Count
            End Get
        End Property

        ' messageIndexSet like "1:25"; indexIsUid False means sequence numbers (the only use).
        Public Function DownloadMessageHeaders(messageIndexSet As String, indexIsUid As Boolean) As MailBee.Mime.MailMessageCollection
            Dim result As New MailBee.Mime.MailMessageCollection
            For Each summary As IMessageSummary In folder.Fetch(ToIndexes(messageIndexSet), MessageSummaryItems.Headers).OrderBy(Function(x) x.Index)
                result.Add(New MailBee.Mime.MailMessage(New MimeMessage(summary.Headers)))
            Next
            Return result
        End Function

        ' index is a 1-based sequence number.
        Public Function DownloadEntireMessage(index As Integer, indexIsUid As Boolean) As MailBee.Mime.MailMessage
            ' indexIsUid is not read, so index is always taken as a 1-based sequence number; in
            ' MailBee a True flag makes it a UID.
            Return New MailBee.Mime.MailMessage(folder.GetMessage(index - 1))
        End Function

        ' Flags \Deleted only; Close removes the flagged messages.
        Public Sub DeleteMessages(messageIndexSet As String, indexIsUid As Boolean)
            ' Here too indexIsUid is ignored and the set is always read as sequence numbers,
            ' whereas MailBee reads it as UIDs when the flag is True.
            folder.AddFlags(ToIndexes(messageIndexSet), MessageFlags.Deleted, True)
        End Sub

        Public Sub DeleteMessages(index As Integer, indexIsUid As Boolean)
            DeleteMessages(CStr(index), indexIsUid)
        End Sub

        Public Sub Close()
            If folder IsNot Nothing AndAlso folder.IsOpen Then folder.Close(True)
        End Sub

        Public Sub Disconnect()
            If client Is Nothing Then Return
            If client.IsConnected Then client.Disconnect(True)
            client.Dispose()
            client = Nothing
        End Sub

        ' "1:5", "3", "1,4:6" (sequence numbers) to 0-based MailKit indexes.
        Private Shared Function ToIndexes(messageSet As String) As List(Of Integer)
            Dim list As New List(Of Integer)
            For Each part As String In messageSet.Split(","c)
                Dim ends() As String = part.Trim().Split(":"c)
                Dim first As Integer = CInt(ends(0)), last As Integer = CInt(ends(ends.Length - 1))
                For i As Integer = Math.Min(first, last) To Math.Max(first, last)
                    list.Add(i - 1)
                Next
            Next
            Return list
        End Function
    End Class

End Namespace

Namespace Global.MailBee.Mime

    Public Class MailMessage
        Private ReadOnly message As MimeMessage
        Private plainText As String

        Friend Sub New(message As MimeMessage)
            Me.message = message
            plainText = If(message.TextBody, "")
        End Sub

        Public ReadOnly Property From As EmailAddress
            Get
                Dim box As MailboxAddress = message.From.Mailboxes.FirstOrDefault()
                Return New EmailAddress(If(box Is Nothing, "", box.Address), If(box Is Nothing, "", box.ToString()))
            End Get
        End Property

        Public ReadOnly Property [To] As EmailAddressCollection
            Get
                Return New EmailAddressCollection(message.To.Mailboxes.Select(Function(m) m.Address))
            End Get
        End Property

        Public ReadOnly Property Subject As String
            Get
                Return If(message.Subject, "")
            End Get
        End Property

        ' The date of the newest Received header (the server's), else the Date header.
        Public ReadOnly Property DateReceived As Date
            Get
                Dim received As String = message.Headers(HeaderId.Received)
                Dim d As DateTimeOffset
                If received IsNot Nothing AndAlso received.Contains(";") AndAlso
                   MimeKit.Utils.DateUtils.TryParse(received.Substring(received.LastIndexOf(";"c) + 1), d) Then
                    Return d.LocalDateTime
                End If
                Return message.Date.LocalDateTime
            End Get
        End Property

        Public Sub MakePlainBodyFromHtmlBody()
            If plainText = "" AndAlso message.HtmlBody IsNot Nothing Then
                plainText = HtmlToPlain(message.HtmlBody)
            End If
        End Sub

        ' Text of the HTML, a line break at <br> and around block elements, no script or style.
        Private Shared Function HtmlToPlain(html As String) As String
            Dim sb As New System.Text.StringBuilder
            Dim tokenizer As New MimeKit.Text.HtmlTokenizer(New StringReader(html))
            Dim token As MimeKit.Text.HtmlToken = Nothing
            Dim skip As Boolean = False
            Dim blocks() As MimeKit.Text.HtmlTagId = {MimeKit.Text.HtmlTagId.P, MimeKit.Text.HtmlTagId.Div,
                MimeKit.Text.HtmlTagId.Tr, MimeKit.Text.HtmlTagId.Li, MimeKit.Text.HtmlTagId.Table,
                MimeKit.Text.HtmlTagId.H1, MimeKit.Text.HtmlTagId.H2, MimeKit.Text.HtmlTagId.H3}
            While tokenizer.ReadNextToken(token)
                If token.Kind = MimeKit.Text.HtmlTokenKind.Tag Then
                    Dim tag = DirectCast(token, MimeKit.Text.HtmlTagToken)
                    If tag.Id = MimeKit.Text.HtmlTagId.Script OrElse tag.Id = MimeKit.Text.HtmlTagId.Style Then skip = Not tag.IsEndTag
                    If tag.Id = MimeKit.Text.HtmlTagId.Br OrElse
                       (blocks.Contains(tag.Id) AndAlso sb.Length > 0 AndAlso sb(sb.Length - 1) <> vbLf) Then sb.Append(vbCrLf)
                ElseIf token.Kind = MimeKit.Text.HtmlTokenKind.Data AndAlso Not skip Then
                    sb.Append(DirectCast(token, MimeKit.Text.HtmlDataToken).Data)
                End If
            End While
            Return sb.ToString()
        End Function

        Public ReadOnly Property BodyPlainText As String
            Get
                Return plainText
            End Get
        End Property

        Public ReadOnly Property HasAttachments As Boolean
            Get
                Return message.Attachments.Any()
            End Get
        End Property

        Public ReadOnly Property Attachments As List(Of Attachment)
            Get
                Return message.Attachments.Select(Function(a) New Attachment(a)).ToList()
            End Get
        End Property
    End Class

    Public Class MailMessageCollection
        Private ReadOnly items As New List(Of MailMessage)

        Friend Sub Add(message As MailMessage)
            items.Add(message)
        End Sub

        ' 0-based.
        Default Public ReadOnly Property Item(index As Integer) As MailMessage
            Get
                Return items(index)
            End Get
        End Property
    End Class

    Public Class Attachment
        Private ReadOnly entity As MimeEntity

        Friend Sub New(entity As MimeEntity)
            Me.entity = entity
        End Sub

        ' Writes the decoded content to filename.
        Public Function Save(filename As String, overwrite As Boolean) As Boolean
            If Not overwrite AndAlso File.Exists(filename) Then Return False
            Using fs As FileStream = File.Create(filename)
                If TypeOf entity Is MimePart Then
                    DirectCast(entity, MimePart).Content.DecodeTo(fs)
                Else
                    DirectCast(entity, MessagePart).Message.WriteTo(fs)
                End If
            End Using
            Return True
        End Function
    End Class

    ' From: Email is the sender's bare address; ToString gives the sender as the header names it,
    ' with a display name where there is one ("County 911 <dispatch@county.example>").
    Public Class EmailAddress
        Public ReadOnly Property Email As String
        Private ReadOnly display As String

        Friend Sub New(email As String, display As String)
            Me.Email = email
            Me.display = display
        End Sub

        Public Overrides Function ToString() As String
            Return display
        End Function
    End Class

    ' To: the recipients' addresses joined by ", ".
    Public Class EmailAddressCollection
        Public ReadOnly Property AsString As String

        Friend Sub New(addresses As IEnumerable(Of String))
            AsString = String.Join(", ", addresses)
        End Sub

        Public Overrides Function ToString() As String
            Return AsString
        End Function
    End Class

End Namespace
