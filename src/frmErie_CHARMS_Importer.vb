' Imports dispatch reports that arrive by email into the MySQL Incidents table for the current
' customer. GetMailButton_Click reads messages with MailBee over POP3 or IMAP and writes each
' accepted body to a text file. It then calls ReadIncident, which loads that file line by line
' into RawIncidentListBox and hands off to ParseIncident. ParseIncident fills the form-level
' incident fields by searching the list for labels, then runs GetMaxIncidentNumber, LookupZipCode,
' PopulateIncidentListBox, CheckForDuplicates and UpdateDatabase in that order, each reading
' fields set by the steps before. The ImportFailed flag is cleared before each ReadIncident call
' and set by read or insert failures; it decides whether the message is deleted from the server.
Imports MailBee
Imports MailBee.ImapMail
Imports MailBee.Pop3Mail
Imports MailBee.Mime
Imports MailBee.SmtpMail
Imports MailBee.AntispamEngine
Imports MailBee.Security

Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Public Class frmErie_CHARMS_Importer

    ''' <summary>
    ''' Instance field initializers run in declaration order when the form is constructed, so this
    ''' must stay above MessageFilePath and AttachmentFilePath, which are built from it.
    ''' </summary>
    Friend ApplicationPath As String = Application.StartupPath
    ''' <summary>
    ''' Read from MainMenu once, when this form instance is constructed; later changes on MainMenu
    ''' are not seen here. Every query and the insert are scoped by this customer id.
    ''' </summary>
    Friend GlobalCustomerID As String = My.Forms.MainMenu.GlobalCustomerID
    Friend DepartmentFDID As String = My.Forms.MainMenu.DepartmentFDID
    ''' <summary>
    ''' Captured at construction like the customer id; every database method opens its own
    ''' connection with this string.
    ''' </summary>
    Friend MysqlDatabaseConnectionString As String = My.Forms.MainMenu.MySqlDatabaseConnectionString
    ''' <summary>
    ''' One shared file, overwritten for each accepted message and read back by ReadIncident.
    ''' ParseIncidentButton reparses whatever the last run left in it.
    ''' </summary>
    Friend MessageFilePath As String = ApplicationPath & "\Data\Incident_Message.txt"
    ''' <summary>
    ''' Every attachment is saved to this same path with overwrite on, so only the last attachment
    ''' saved remains; nothing in this form reads the file.
    ''' </summary>
    Friend AttachmentFilePath As String = ApplicationPath & "\Data\Incident_Attachment.txt"

    'Fields for incident data
    Friend GlobalIncidentID As String = String.Empty
    ''' <summary>
    ''' Set by GetMaxIncidentNumber as the report year followed by a sequence, and stored in the
    ''' IncidentNFIRS column.
    ''' </summary>
    Friend IncidentNumber As String = String.Empty
    ''' <summary>
    ''' Taken from the "Complaint #" line; its first two characters become ReportYear.
    ''' </summary>
    Friend LocalIncidentNumber As String = String.Empty
    ''' <summary>
    ''' Two-character prefix used by GetMaxIncidentNumber to find the highest existing number for
    ''' the same year.
    ''' </summary>
    Friend ReportYear As String = String.Empty
    ''' <summary>
    ''' The dates are filled from text by implicit conversion and reset to Date.MinValue at the
    ''' start of each parse; the matching times stay as "HH:MM" text.
    ''' </summary>
    Friend DispatchDate As Date
    Friend DispatchTime As String = String.Empty
    Friend EnrouteDate As Date
    Friend EnrouteTime As String = String.Empty
    Friend OnsceneDate As Date
    Friend OnsceneTime As String = String.Empty
    Friend CloseDate As Date
    Friend CloseTime As String = String.Empty
    ''' <summary>
    ''' Has no initializer, so it is Nothing until ParseIncident first resets it to empty;
    ''' LookupZipCode reads its Length and relies on that reset having run.
    ''' </summary>
    Friend Municipality As String
    Friend State As String = String.Empty
    Friend ZipCode As String = String.Empty
    Friend LocationName As String = String.Empty
    Friend StreetPrefix As String = String.Empty
    Friend StreetNumber As String = String.Empty
    Friend StreetName As String = String.Empty
    Friend StreetSuffix As String = String.Empty
    Friend StreetType As String = String.Empty
    Friend Apt As String = String.Empty
    Friend Description As String = String.Empty
    Friend CrossStreet As String = String.Empty
    Friend CallerName As String = String.Empty
    Friend CallerPhone As String = String.Empty
    ''' <summary>
    ''' The whole raw message joined with CR LF, stored in the RipAndRun column.
    ''' </summary>
    Friend Naritive As String = String.Empty
    ''' <summary>
    ''' "1" for a numbered street address, "2" for an intersection written with "@".
    ''' </summary>
    Friend Direction As String = String.Empty

    Friend MaxIncidentNumber As Integer = 0

    Friend DispatchDateFilter As Date = Date.Today
    Friend CloseDateFilter As Date = Date.Today
    ''' <summary>
    ''' Written by CheckForDuplicates and read by UpdateDatabase; ParseIncident resets it to False
    ''' for each message.
    ''' </summary>
    Friend DuplicateIncident As Boolean = False
    ' Set when the incident could not be read back or stored; its message then stays on the server.
    Private ImportFailed As Boolean = False

    ''' <summary>
    ''' Clears the three lists, sets the mail license, loads the station table, picks which import
    ''' button is shown, and tests the database connection last.
    ''' </summary>
    Private Sub frmErie_CHARMS_Importer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()

            ' Set here, in Load, before the click handler creates any MailBee object.
            MailBee.Global.LicenseKey = "YOUR-MAILBEE-LICENSE-KEY"

            ' The customer id is passed to Fill, so the typed FireStation table holds only rows
            ' for this customer.
            Me.FireStationTableAdapter.Fill(Me.DataDemonDataSet.FireStation, GlobalCustomerID)

            GetMailButton.Visible = True

            ' The text "Admin" swaps Get Mail for Parse Incident, which reparses the stored
            ' message file without contacting the mail server. The TextChanged handler below
            ' applies the same rule, but it watches SubjectFilterTextBox2.
            If SubjectFilterTextBox.Text = "Admin" Then
                GetMailButton.Visible = False
                ParseIncidentButton.Visible = True
            Else
                GetMailButton.Visible = True
                ParseIncidentButton.Visible = False
            End If


            'Test MySql Database Connection
            TestDatabaseConnection()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Disables the mail button first and re-enables it only after Open succeeds, so a failed
    ''' connection leaves mail import unavailable while the form stays open. No query is run; the
    ''' connection is opened and released at once.
    ''' </summary>
    Private Sub TestDatabaseConnection()

        Try
            GetMailButton.Enabled = False

            Dim MysqlConn As MySqlConnection = New MySqlConnection(MysqlDatabaseConnectionString)
            MysqlConn.Open()
            MysqlConn.Close()
            MysqlConn.Dispose()
            LogListBox.Items.Add("Database Connection Successful")
            GetMailButton.Enabled = True
            Refresh()

        Catch ex As Exception
            ' Any exception from constructing or opening the connection lands here, including a
            ' malformed connection string.
            LogListBox.Items.Add("Database Connection Failed")
            MessageBox.Show(ex.Message, "Database Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Restores the cursor in case a caller set the wait cursor before the test.
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Reads up to 25 messages per click over POP3 or IMAP, with the same rules in both branches.
    ''' Every message read is deleted from the mailbox, whether processed, wrong subject or unknown
    ''' sender, so a rejected message is not seen by a later run. Only a report that could not be
    ''' read back or stored stays, for the next run.
    ''' </summary>
    Private Sub GetMailButton_Click(sender As Object, e As EventArgs) Handles GetMailButton.Click

        ' Runs the network check before any list is cleared, so the previous results stay on
        ' screen when there is no network.
        Try
            If My.Computer.Network.IsAvailable = False Then
                MessageBox.Show("Network Connection Failure", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()

            ' Integer 0 is assigned to Text by implicit conversion and shows as "0".
            NumberOfProcessedTextBox.Text = 0
            UnknowSenderCountTextBox.Text = 0

            LogListBox.Items.Add("Import Started")
            Refresh()
            LogListBox.Items.Add("Connecting to mail server........")
            Refresh()

            ' Both clients are created, but only the one matching the host name is used for this
            ' run.
            Dim MyMailBeePopObject As New MailBee.Pop3Mail.Pop3
            Dim MyMailBeeImapObject As New MailBee.ImapMail.Imap

            ' This starting value is replaced by the server's count right after login in either
            ' branch.
            Dim inboxMessageCount As Integer = 1
            Dim pophost As String = PopHostTextBox.Text
            Dim popusername As String = UserNameTextBox.Text
            Dim poppassword As String = PasswordTextBox.Text
            Dim msgAllow As String = AcceptEmailFromTextBox.Text
            Dim filterString As String = SubjectLineFilterTextBox.Text
            Dim portNumber As Integer = popPortNumber.Value
            Dim fromAddress As String = String.Empty
            Dim toAddress As String = String.Empty
            Dim subjectText As String = String.Empty
            Dim UnknownSenderCount As Integer = 0
            Dim SubjectCount As Integer = 0
            ' At most 25 messages per click; the cap drops to the inbox size when fewer are
            ' waiting. For example, 40 waiting gives 25 now and 15 on the next click, and 7
            ' waiting gives 7.
            Dim MessagesToRead As Integer = 25
            ' Both protocols log to this same file, and it is cleared at the start of each run, so
            ' it only holds the latest session.
            Dim LogFilePath As String = ApplicationPath & "\Data\POP_log.txt"

            Dim server_type As String = "POP"

            ' The protocol is chosen only from the host name: a host containing "imap" in any case
            ' uses IMAP, and anything else uses POP3. The same port box serves both.
            If pophost.ToUpper.Contains("IMAP") Then
                server_type = "IMAP"
            End If

            If server_type = "POP" Then

                'Enable logging
                MyMailBeePopObject.Log.Enabled = True
                MyMailBeePopObject.Log.Filename = LogFilePath
                ' The MailBee log switches itself off once an exception occurs during the session.
                MyMailBeePopObject.Log.DisableOnException = True
                MyMailBeePopObject.Log.Clear()

                Cursor = Cursors.WaitCursor

                'Connect to POP3 mail server
                MyMailBeePopObject.Connect(pophost, portNumber, False)
                ' A failed connect or login throws to the outer catch, which logs ERROR and resets
                ' the cursor without showing a message box.
                MyMailBeePopObject.Login(popusername, poppassword)

                ' Get the number of messages in the inbox
                inboxMessageCount = MyMailBeePopObject.InboxMessageCount
                InboxCountTextBox.Text = inboxMessageCount.ToString
                LogListBox.Items.Add("Connection Successful")
                LogListBox.Items.Add("")
                Refresh()

                If inboxMessageCount > 0 Then

                    ' Caps the loop so a message number past the end of the inbox is never
                    ' requested.
                    If inboxMessageCount <= MessagesToRead Then
                        MessagesToRead = inboxMessageCount
                    End If

                    ' POP3 message numbers start at 1. A deleted message is only marked until the
                    ' session ends, so numbers 1 to MessagesToRead keep pointing at the same
                    ' messages for the whole loop.
                    For MsgCount As Integer = 1 To MessagesToRead

                        ' The header is downloaded separately for each of these three reads.
                        ' From.Email is the bare address, which is compared below.
                        fromAddress = MyMailBeePopObject.DownloadMessageHeader(MsgCount).From.Email.Trim()
                        toAddress = MyMailBeePopObject.DownloadMessageHeader(MsgCount).To.AsString.Trim()
                        subjectText = MyMailBeePopObject.DownloadMessageHeader(MsgCount).Subject.Trim()

                        LogListBox.Items.Add("From: " & fromAddress)
                        LogListBox.Items.Add("Subject: " & subjectText)

                        ' Check if the email is from a known sender
                        If fromAddress = msgAllow Or msgAllow = "" Then

                            ' Contains is case-sensitive. An empty filter accepts every subject.
                            If subjectText.Contains(filterString) Or filterString = "" Then

                                ' Declared as Object, so the member calls below are late bound and
                                ' resolved at run time; a wrong member name only shows up as a
                                ' run-time error, caught by the outer handler.
                                Dim msg As Object = MyMailBeePopObject.DownloadEntireMessage(MsgCount)

                                ' Builds the plain-text body from the HTML part, so HTML-only
                                ' messages still give the parser plain lines.
                                msg.MakePlainBodyFromHtmlBody()
                                Dim MsgBodyText As String = msg.bodyPlainText.ToString

                                Try
                                    ' The handle from File.Create is released at once so FileOpen
                                    ' can open the file; Output mode truncates it in any case.
                                    If Not File.Exists(MessageFilePath) Then
                                        File.Create(MessageFilePath).Dispose()
                                    End If

                                    'open message text file 
                                    FileOpen(3, MessageFilePath, OpenMode.Output)

                                    'write message body to file
                                    PrintLine(3, MsgBodyText)

                                    'close file
                                    FileClose(3)

                                Catch ex As Exception
                                    ' Only logged. Processing goes on, and ReadIncident reads
                                    ' whatever the message file holds at that moment.
                                    LogListBox.Items.Add("FAILURE TO SAVE MSG BODY" & vbCr & ex.Message)
                                End Try

                                Try
                                    If Not File.Exists(AttachmentFilePath) Then
                                        File.Create(AttachmentFilePath).Dispose()
                                    End If

                                    ' Late-bound like the body; each attachment replaces the file
                                    ' written by the one before.
                                    If msg.HasAttachments Then
                                        For Each m As MailBee.Mime.Attachment In msg.attachments
                                            m.Save(AttachmentFilePath, True)
                                        Next
                                    End If


                                Catch ex As Exception
                                    LogListBox.Items.Add("FAILURE TO DOWNLOAD ATTACHMENTS" & vbCr & ex.Message)
                                End Try

                                ' Cleared just before the read, so only failures from this message
                                ' decide its deletion.
                                ImportFailed = False
                                ReadIncident()

                                'delete POP email here
                                If Not ImportFailed Then MyMailBeePopObject.DeleteMessage(MsgCount)
                                ' Counts every accepted message, stored or not.
                                SubjectCount += 1
                                NumberOfProcessedTextBox.Text = SubjectCount.ToString
                                Refresh()


                            Else
                                ' A wrong subject is deleted and counted together with unknown
                                ' senders in the same counter.
                                MyMailBeePopObject.DeleteMessage(MsgCount)
                                UnknownSenderCount += 1
                                LogListBox.Items.Add("Incorrect Subject..Email Deleted")
                                LogListBox.Items.Add("")
                                UnknowSenderCountTextBox.Text = UnknownSenderCount.ToString
                                Refresh()
                            End If
                        Else
                            MyMailBeePopObject.DeleteMessage(MsgCount)
                            UnknownSenderCount += 1
                            LogListBox.Items.Add("Unknown Sender..Email Deleted")
                            LogListBox.Items.Add("")
                            UnknowSenderCountTextBox.Text = UnknownSenderCount.ToString
                            Refresh()
                        End If
                        ' Remaining = inbox minus both counters. For example, 30 in the inbox with
                        ' 2 rejected and 3 processed shows 25; a message kept after a failure
                        ' still counts as processed here.
                        InboxCountTextBox.Text = (inboxMessageCount - UnknownSenderCount - SubjectCount).ToString
                        ' Lets the form repaint and handle input between messages while the loop
                        ' runs on the UI thread.
                        Application.DoEvents()

                    Next

                    Try
                        ' Ending the POP3 session is when the server removes the messages marked
                        ' for deletion. Any error from Disconnect is ignored.
                        MyMailBeePopObject.Disconnect()
                    Catch ex As Exception

                    End Try


                    LogListBox.Items.Add("")
                    LogListBox.Items.Add("Import Complete")
                    Refresh()

                    Cursor = Cursors.Default
                    ' Reached only when the inbox had at least one message; the empty case is
                    ' handled below.
                    MessageBox.Show("Incident import complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The POP3 session is left open on this path; only the message box follows.
                    LogListBox.Items.Add("Mailbox is empty")
                    Refresh()
                    Cursor = Cursors.Default
                    MessageBox.Show("Mailbox is empty", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                'Enable logging
                MyMailBeeImapObject.Log.Enabled = True
                MyMailBeeImapObject.Log.Filename = LogFilePath
                MyMailBeeImapObject.Log.DisableOnException = True
                MyMailBeeImapObject.Log.Clear()

                Cursor = Cursors.WaitCursor

                'Connect to imap mail server
                MyMailBeeImapObject.Connect(pophost, portNumber)
                MyMailBeeImapObject.Login(popusername, poppassword)
                ' A folder must be selected before MessageCount and message fetches work on it.
                MyMailBeeImapObject.SelectFolder("Inbox")

                ' The message count of the folder just selected.
                inboxMessageCount = MyMailBeeImapObject.MessageCount
                InboxCountTextBox.Text = inboxMessageCount.ToString
                LogListBox.Items.Add("Connection Successful")
                LogListBox.Items.Add("")
                Refresh()

                If inboxMessageCount > 0 Then

                    ' Same cap as the POP3 branch, so the header range below never goes past the
                    ' last message.
                    If inboxMessageCount <= MessagesToRead Then
                        MessagesToRead = inboxMessageCount
                    End If

                    ' One call fetches every header in the range, for example "1:25". False means
                    ' the range is made of sequence numbers, not UIDs.
                    Dim ImapHeaders As MailMessageCollection = MyMailBeeImapObject.DownloadMessageHeaders("1:" & MessagesToRead.ToString, False)

                    Dim msgCount As Integer

                    For msgCount = 1 To MessagesToRead

                        ' The collection is zero-based while msgCount starts at 1, hence the minus
                        ' one.
                        fromAddress = ImapHeaders.Item(msgCount - 1).From.Email.Trim()
                        toAddress = ImapHeaders.Item(msgCount - 1).To.ToString.Trim()
                        subjectText = ImapHeaders.Item(msgCount - 1).Subject.Trim()

                        LogListBox.Items.Add("From: " & fromAddress)
                        LogListBox.Items.Add("Subject: " & subjectText)

                        ' Check if the email is from a known sender
                        If fromAddress = msgAllow Or msgAllow = "" Then

                            If subjectText.Contains(filterString) Or filterString = "" Then

                                ' False again means msgCount is a sequence number, matching the
                                ' header fetch above.
                                Dim msg As Object = MyMailBeeImapObject.DownloadEntireMessage(msgCount, False)

                                msg.MakePlainBodyFromHtmlBody()
                                Dim MsgBodyText As String = msg.bodyPlainText.ToString

                                Try
                                    If Not File.Exists(MessageFilePath) Then
                                        File.Create(MessageFilePath).Dispose()
                                    End If

                                    'open message text file
                                    FileOpen(3, MessageFilePath, OpenMode.Output)

                                    'write message body to file
                                    PrintLine(3, MsgBodyText)

                                    'close file
                                    FileClose(3)

                                Catch ex As Exception
                                    LogListBox.Items.Add("FAILURE TO SAVE MSG BODY" & vbCr & ex.Message)
                                End Try

                                Try
                                    If Not File.Exists(AttachmentFilePath) Then
                                        File.Create(AttachmentFilePath).Dispose()
                                    End If

                                    If msg.HasAttachments Then
                                        For Each m As MailBee.Mime.Attachment In msg.attachments
                                            m.Save(AttachmentFilePath, True)
                                        Next
                                    End If

                                Catch ex As Exception
                                    LogListBox.Items.Add("FAILURE TO DOWNLOAD ATTACHMENTS" & vbCr & ex.Message)
                                End Try


                                ' Cleared before the read, as in the POP3 branch.
                                ImportFailed = False
                                ReadIncident()
                                'delete IMAP email here
                                If Not ImportFailed Then MyMailBeeImapObject.DeleteMessages(CStr(msgCount), False)

                                SubjectCount += 1
                                NumberOfProcessedTextBox.Text = SubjectCount.ToString
                                Refresh()

                            Else

                                ' Wrong-subject messages are flagged for deletion here and counted
                                ' with unknown senders.
                                MyMailBeeImapObject.DeleteMessages(CStr(msgCount), False)
                                UnknownSenderCount += 1
                                LogListBox.Items.Add("Incorrect Subject..Email Deleted")
                                LogListBox.Items.Add("")
                                UnknowSenderCountTextBox.Text = UnknownSenderCount.ToString
                                Refresh()
                            End If
                        Else
                            MyMailBeeImapObject.DeleteMessages(CStr(msgCount), False)
                            UnknownSenderCount += 1
                            LogListBox.Items.Add("Unknown Sender..Email Deleted")
                            LogListBox.Items.Add("")
                            UnknowSenderCountTextBox.Text = UnknownSenderCount.ToString
                            Refresh()
                        End If
                        ' The same remaining-count rule as the POP3 branch.
                        InboxCountTextBox.Text = (inboxMessageCount - UnknownSenderCount - SubjectCount).ToString
                        Application.DoEvents()

                    Next
                    Try
                        ' Close runs before Disconnect because closing the selected folder is when
                        ' an IMAP server removes flagged messages. Errors from either call are
                        ' ignored.
                        MyMailBeeImapObject.Close()
                        MyMailBeeImapObject.Disconnect()
                    Catch ex As Exception

                    End Try


                    LogListBox.Items.Add("")
                    LogListBox.Items.Add("Import Complete")
                    Refresh()

                    Cursor = Cursors.Default
                    MessageBox.Show("Incident import complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The IMAP session stays connected on this path; nothing closes it.
                    LogListBox.Items.Add("Mailbox is empty")
                    Refresh()
                    Cursor = Cursors.Default
                    MessageBox.Show("Mailbox is empty", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' Connection, login and download errors end the whole run here, so the rest of the
            ' batch waits for the next click.
            LogListBox.Items.Add("ERROR" & vbCr & ex.Message)
            Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Copies the saved message file into RawIncidentListBox, which then serves as the line store
    ''' that every ParseIncident search indexes. Any exception, including one escaping
    ''' ParseIncident, sets ImportFailed so the caller keeps the message.
    ''' </summary>
    Private Sub ReadIncident()

        Try
            RawIncidentListBox.Items.Clear()
            ' A label search reads back Items(ListBoxLine - 1). If a label sat at index 0, its
            ' loop would not run and index -1 would be read; this blank first entry makes that
            ' impossible.
            RawIncidentListBox.Items.Add("")

            'open message text file 
            Dim IncidentFileReader As New StreamReader(MessageFilePath)

            ' Reads to end of stream, so an empty file leaves only the blank entry in the list.
            While IncidentFileReader.EndOfStream = False
                ' read  each line of text file and place into listview
                RawIncidentListBox.Items.Add(IncidentFileReader.ReadLine())
            End While

            'close file
            IncidentFileReader.Close()
            ' The reader is released before parsing, so the file is no longer held open while the
            ' database steps run.
            IncidentFileReader.Dispose()
            ParseIncident()
        Catch ex As Exception
            ' A modal box, so the mail loop waits until it is dismissed.
            MessageBox.Show("ERROR READING INCIDENT" & vbCr & ex.Message)
            ImportFailed = True
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Resets every incident field so nothing carries over from the previous message. Each section
    ''' then searches the list from the top in its own Try, so a missing label leaves one field at
    ''' its reset value while the rest still parse. Only the Complaint check and the local number
    ''' section exit early, and that skips the lookups and the insert.
    ''' </summary>
    Private Sub ParseIncident()

        Dim LineRead As String = ""
        Dim StartChar As Integer = 0
        Dim EndChar As Integer = 0
        Dim LineCharCount As Integer = 0
        Dim ListBoxLine As Integer = 0
        ' Taken once and includes the blank first entry.
        Dim ListBoxCount As Integer = RawIncidentListBox.Items.Count
        ListBoxLine = 1

        IncidentNumber = String.Empty
        LocalIncidentNumber = String.Empty
        ReportYear = String.Empty
        Description = String.Empty
        LocationName = String.Empty
        StreetNumber = String.Empty
        StreetPrefix = String.Empty
        StreetName = String.Empty
        StreetSuffix = String.Empty
        StreetType = String.Empty
        Apt = String.Empty
        Municipality = String.Empty
        ZipCode = String.Empty
        State = String.Empty
        CrossStreet = String.Empty
        ' Defaults to a numbered address until the address section finds an "@".
        Direction = "1"
        ' MinValue marks a date that was never found; the insert stores whatever value remains.
        DispatchDate = Date.MinValue
        DispatchTime = String.Empty
        EnrouteDate = Date.MinValue
        EnrouteTime = String.Empty
        OnsceneDate = Date.MinValue
        OnsceneTime = String.Empty
        CloseDate = Date.MinValue
        CloseTime = String.Empty
        CallerName = String.Empty
        CallerPhone = String.Empty
        Naritive = String.Empty
        DuplicateIncident = False

        'Check for the right email.
        Try
            ' Every section repeats this search: the loop reads an entry and then steps forward,
            ' so the hit ends at ListBoxLine - 1. The loop stops once ListBoxLine reaches
            ' ListBoxCount - 1, so the last entry of the list is never examined.
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0

            LineRead = RawIncidentListBox.Items(ListBoxLine)

            Do Until LineRead.Contains("Complaint") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            ' When nothing matched, ListBoxLine - 1 is the second-last entry, and the Contains
            ' test below fails on it.
            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)

            ' A report with no "Complaint" line ends here with nothing stored. ImportFailed stays
            ' False, so the caller deletes the message.
            If LineRead.Contains("Complaint") = False Then
                LogListBox.Items.Add("This incident is not the close")
                LogListBox.Items.Add("")
                Cursor = Cursors.Default
                Exit Sub
            End If

        Catch ex As Exception
            ' If the list holds only the blank entry, the loop is skipped, index -1 is read, and
            ' this catch ends the parse with nothing stored.
            Cursor = Cursors.Default
            LogListBox.Items.Add("ERROR READING INCIDENT REPORT" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Exit Sub
        End Try


        ' Read report dispatch date
        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0

            LineRead = RawIncidentListBox.Items(ListBoxLine)

            Do Until LineRead.Contains("Date Reported:") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)

            If LineRead.Contains("Date Reported:") Then
                LineCharCount = LineRead.Length
                If LineCharCount > 10 Then
                    StartChar = LineRead.IndexOf("Date Reported:")
                    ' "Date Reported:" is 14 characters and IndexOf is zero-based, so the label
                    ' covers Mid positions StartChar+1 to StartChar+14. StartChar+16 skips one
                    ' character after the colon, and 12 characters are taken and trimmed. Text
                    ' that does not convert to a date throws to the catch.
                    DispatchDate = Trim(Mid(LineRead, StartChar + 16, 12)).Trim
                    ' Converting to short date text and back drops any time of day.
                    DispatchDate = DispatchDate.ToShortDateString
                End If
            End If
            ' The report date is a fallback for all four dates; the time sections below replace
            ' the ones they find.
            EnrouteDate = DispatchDate
            OnsceneDate = DispatchDate
            CloseDate = DispatchDate

        Catch ex As Exception
            ' Parsing continues and the dates stay at MinValue.
            LogListBox.Items.Add("ERROR READING REPORT DATE" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        'Read Local Incident Number

        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0

            LineRead = RawIncidentListBox.Items(ListBoxLine)

            Do Until LineRead.Contains("Complaint #") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)
            If LineRead.Contains("Complaint #") Then
                LineCharCount = LineRead.Length
                If LineCharCount > 10 Then
                    StartChar = LineRead.IndexOf("Complaint #")
                    ' "Complaint #" is 11 characters, so StartChar+12 is the first character after
                    ' "#". For example, text " 1900123" after the label trims to "1900123", and
                    ' ReportYear becomes "19".
                    LocalIncidentNumber = Trim(Mid(LineRead, StartChar + 12, 10)).Trim
                    ReportYear = Trim(Mid(LocalIncidentNumber, 1, 2)).Trim
                End If
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING LOCAL INCIDENT NUMBER" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            ' Unlike most sections, a failure here ends the parse before the database steps;
            ' ImportFailed stays False, so the message is deleted.
            Exit Sub
        End Try


        'Read the Incident Description

        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0


            LineRead = RawIncidentListBox.Items(ListBoxLine)

            ' The search matches "Description" even without a colon, but extraction below needs
            ' "Description:" and "Response Type:" on the same line; otherwise Description stays
            ' empty.
            Do Until LineRead.Contains("Description") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)
            LineCharCount = LineRead.Length
            If LineCharCount > 10 Then
                If LineRead.Contains("Description:") Then
                    StartChar = LineRead.IndexOf("Description:")
                    If LineRead.Contains("Response Type:") Then
                        EndChar = LineRead.IndexOf("Response Type:")
                        ' "Description:" is 12 characters; +14 skips it plus one more character,
                        ' and the length stops just before "Response Type:". For example, label at
                        ' 0 and "Response Type:" at 40 gives Mid(line, 14, 26), zero-based 13 to
                        ' 38. If "Response Type:" came first, the length would be negative and Mid
                        ' would throw to the catch.
                        Description = Trim(Mid(LineRead, StartChar + 14, EndChar - StartChar - 14)).Trim
                    End If
                End If
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT DESCRIPTION" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        'Read Apartment

        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0
            EndChar = 0


            LineRead = RawIncidentListBox.Items(ListBoxLine)

            Do Until LineRead.Contains("Apt:") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)
            If LineRead.Contains("Apt:") Then
                LineCharCount = LineRead.Length
                If LineCharCount > 5 Then
                    StartChar = LineRead.IndexOf("Apt")
                    If LineRead.Contains("Cross Street:") Then
                        If LineCharCount > 5 Then
                            EndChar = LineRead.IndexOf("Cross Street:")
                            ' "Apt:" is 4 characters, so StartChar+5 is the first character after
                            ' the colon, and the text runs up to "Cross Street:". For example,
                            ' "Apt:" at 50 and "Cross Street:" at 60 gives Mid(line, 55, 5),
                            ' zero-based 54 to 58.
                            Apt = Trim(Mid(LineRead, StartChar + 5, EndChar - StartChar - 5)).Trim
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING APARTMENT NUMBER" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        'Read Municipality Description
        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0
            EndChar = 0


            LineRead = RawIncidentListBox.Items(ListBoxLine)

            ' The municipality and the street both come from this one line; the address section
            ' below has no search of its own.
            Do Until LineRead.Contains("Address:") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)
            LineCharCount = LineRead.Length
            If LineCharCount > 10 Then
                If LineRead.Contains("Address:") Then

                    StartChar = LineRead.IndexOf("Address:")
                    If LineRead.Contains("Apt:") Then
                        EndChar = LineRead.IndexOf("Apt:")
                        ' "Address:" is 8 characters; +10 skips it and one following character,
                        ' and the text runs up to "Apt:". LineRead is overwritten with the address
                        ' text, which the address section reads next.
                        LineRead = Trim(Mid(LineRead, StartChar + 10, EndChar - StartChar - 10)).Trim

                        If LineRead.Contains(" ") Then
                            ' The last word is the municipality code and the rest is the street.
                            ' For example, "12 NAME ST AMH" has its last space at 10, so
                            ' Municipality is "AMH" and LineRead becomes "12 NAME ST".
                            StartChar = LineRead.LastIndexOf(" ")
                            Municipality = Trim(Mid(LineRead, StartChar + 1, 20)).Trim
                            LineRead = Trim(Mid(LineRead, 1, StartChar)).Trim
                        End If
                    End If


                    ' Each code is replaced as a substring, in the order written, so an expansion
                    ' is seen by every rule after it. Some codes share one name. An unknown code
                    ' passes through unchanged, and LookupZipCode then matches City against that
                    ' text.
                    Municipality = Municipality.Replace("AKR", "AKRON")
                    Municipality = Municipality.Replace("AMH", "AMHERST")
                    Municipality = Municipality.Replace("ANG", "ANGOLA")
                    Municipality = Municipality.Replace("TAL", "ALDEN")
                    Municipality = Municipality.Replace("VAL", "ALDEN")
                    Municipality = Municipality.Replace("TAU", "AURORA")
                    Municipality = Municipality.Replace("BLA", "BLASDELL")
                    Municipality = Municipality.Replace("BOS", "BOSTON")
                    Municipality = Municipality.Replace("BRT", "BRANT")
                    Municipality = Municipality.Replace("BUF", "BUFFALO")
                    Municipality = Municipality.Replace("CHE", "CHEEKTOWAGA")
                    Municipality = Municipality.Replace("CLA", "CLARENCE")
                    Municipality = Municipality.Replace("COL", "COLLINS")
                    Municipality = Municipality.Replace("CLD", "COLDEN")
                    Municipality = Municipality.Replace("CON", "CONCORD")
                    Municipality = Municipality.Replace("DEP", "DEPEW")
                    Municipality = Municipality.Replace("EDN", "EDEN")
                    Municipality = Municipality.Replace("VAU", "EAST AURORA")
                    Municipality = Municipality.Replace("ELM", "ELMA")
                    Municipality = Municipality.Replace("EVN", "EVANS")
                    Municipality = Municipality.Replace("FAR", "FARNHAM")
                    Municipality = Municipality.Replace("GIS", "GRAND ISLAND")
                    Municipality = Municipality.Replace("GOW", "GOWANDA")
                    Municipality = Municipality.Replace("VHM", "HAMBURG")
                    Municipality = Municipality.Replace("THM", "HAMBURG")
                    Municipality = Municipality.Replace("HOL", "HOLLAND")
                    Municipality = Municipality.Replace("KEN", "KENMORE")
                    Municipality = Municipality.Replace("LAK", "LACKAWANNA")
                    Municipality = Municipality.Replace("VLN", "LANCASTER")
                    Municipality = Municipality.Replace("TLN", "LANCASTER")
                    Municipality = Municipality.Replace("MAR", "MARILLA")
                    Municipality = Municipality.Replace("NEW", "NEWSTEAD")
                    Municipality = Municipality.Replace("TNC", "NORTH COLLINS")
                    Municipality = Municipality.Replace("VNC", "NORTH COLLINS")
                    Municipality = Municipality.Replace("TOP", "ORCHARD PARK")
                    Municipality = Municipality.Replace("VOP", "ORCHARD PARK")
                    Municipality = Municipality.Replace("TPB", "PERRYSBURG")
                    Municipality = Municipality.Replace("SAR", "SARDINIA")
                    Municipality = Municipality.Replace("SLO", "SLOAN")
                    Municipality = Municipality.Replace("SPR", "SPRINGVILLE")
                    Municipality = Municipality.Replace("CTO", "TONAWANDA")
                    Municipality = Municipality.Replace("TTO", "TONAWANDA")
                    Municipality = Municipality.Replace("WAL", "WALES")
                    Municipality = Municipality.Replace("WMV", "WILLIAMSVILLE")
                    Municipality = Municipality.Replace("WSE", "WEST SENECA")

                End If
            End If
        Catch ex As Exception
            ' Parsing continues; the address section still reads whatever LineRead holds.
            LogListBox.Items.Add("ERROR READING MANICIPALITY" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try


        'Read address
        Try
            ' Uses LineRead as the municipality section left it, so this section must stay right
            ' after that one. If no "Apt:" was found there, LineRead is still the whole searched
            ' line. An "@" marks an intersection.
            If LineRead.Contains("@") Then
                StartChar = LineRead.IndexOf("@")
                ' For "NAME ST @ OTHER RD", "@" is at 8. Mid(1, 7) gives "NAME ST", and Mid(10,
                ' 25) starts at the space after "@", trimming to "OTHER RD". The cross street is
                ' cut to 25 characters.
                StreetName = Trim(Mid(LineRead, 1, StartChar - 1)).Trim
                CrossStreet = Trim(Mid(LineRead, StartChar + 2, 25)).Trim
                StreetNumber = ""
                Direction = "2"
            Else
                Direction = "1"
                CrossStreet = ""
                ' For "12 NAME ST", the space is at 2, giving StreetNumber "12" and StreetName
                ' "NAME ST". Text with no space gives IndexOf -1 and a negative Mid length, which
                ' throws to the catch below.
                StartChar = LineRead.IndexOf(" ")
                StreetNumber = Trim(Mid(LineRead, 1, StartChar)).Trim
                StreetName = Trim(Mid(LineRead, StartChar + 1, 50)).Trim
                If Not IsNumeric(StreetNumber) Then
                    StreetNumber = ""
                End If
            End If


            ' The tests run in sequence on the shortened name, and the remaining name is cut to 20
            ' characters. "N NAME ST" gives prefix N and name "NAME ST". "NE NAME ST" passes the
            ' one-letter tests untouched because its first two characters are "NE", not "N ".
            If Mid(StreetName, 1, 2).Contains("N ") Then
                StreetPrefix = "N"
                StreetName = Mid(StreetName, 3, 20).Trim
            End If
            If Mid(StreetName, 1, 2).Contains("S ") Then
                StreetPrefix = "S"
                StreetName = Mid(StreetName, 3, 20).Trim
            End If
            If Mid(StreetName, 1, 2).Contains("E ") Then
                StreetPrefix = "E"
                StreetName = Mid(StreetName, 3, 20).Trim
            End If
            If Mid(StreetName, 1, 2).Contains("W ") Then
                StreetPrefix = "W"
                StreetName = Mid(StreetName, 3, 20).Trim
            End If
            If Mid(StreetName, 1, 3).Contains("NE ") Then
                StreetPrefix = "NE"
                StreetName = Mid(StreetName, 4, 20).Trim
            End If
            If Mid(StreetName, 1, 3).Contains("NW ") Then
                StreetPrefix = "NW"
                StreetName = Mid(StreetName, 4, 20).Trim
            End If
            If Mid(StreetName, 1, 3).Contains("SE ") Then
                StreetPrefix = "SE"
                StreetName = Mid(StreetName, 4, 20).Trim
            End If
            If Mid(StreetName, 1, 3).Contains("SW ") Then
                StreetPrefix = "SW"
                StreetName = Mid(StreetName, 4, 20).Trim
            End If

            LineCharCount = StreetName.Length

            ' The length is taken once before the suffix tests, and the last word decides the
            ' suffix. "MAIN ST NE" (10 characters) gives Mid(8, 3) = " NE", so the suffix is
            ' "NE" and the name "MAIN ST". "MAIN ST N" (9) gives " N", so the name is "MAIN ST".
            If LineCharCount >= 4 Then
                If Mid(StreetName, LineCharCount - 2, 3).Contains(" NE") Then
                    StreetSuffix = "NE"
                    StreetName = Mid(StreetName, 1, LineCharCount - 3).Trim
                End If

                If Mid(StreetName, LineCharCount - 2, 3).Contains(" NW") Then
                    StreetSuffix = "NW"
                    StreetName = Mid(StreetName, 1, LineCharCount - 3).Trim
                End If
                If Mid(StreetName, LineCharCount - 2, 3).Contains(" SE") Then
                    StreetSuffix = "SE"
                    StreetName = Mid(StreetName, 1, LineCharCount - 3).Trim
                End If
                If Mid(StreetName, LineCharCount - 2, 3).Contains(" SW") Then
                    StreetSuffix = "SW"
                    StreetName = Mid(StreetName, 1, LineCharCount - 3).Trim
                End If
                If Mid(StreetName, LineCharCount - 1, 2).Contains(" N") Then
                    StreetSuffix = "N"
                    StreetName = Mid(StreetName, 1, LineCharCount - 2).Trim
                End If
                If Mid(StreetName, LineCharCount - 1, 2).Contains(" S") Then
                    StreetSuffix = "S"
                    StreetName = Mid(StreetName, 1, LineCharCount - 2).Trim
                End If
                If Mid(StreetName, LineCharCount - 1, 2).Contains(" E") Then
                    StreetSuffix = "E"
                    StreetName = Mid(StreetName, 1, LineCharCount - 2).Trim
                End If
                If Mid(StreetName, LineCharCount - 1, 2).Contains(" W") Then
                    StreetSuffix = "W"
                    StreetName = Mid(StreetName, 1, LineCharCount - 2).Trim
                End If

                ' Measured again after any suffix was removed, so the street type tests see the
                ' final name.
                LineCharCount = StreetName.Length

                If LineCharCount >= 4 Then

                    ' Looks for a space 3, 4 or 5 characters from the end, giving a 2-, 3- or
                    ' 4-character type. "NAME ST" (7) has a space at 5, so the type is "ST" and
                    ' the name is "NAME". "NAME AVE" (8) fails the first test, finds the space at
                    ' 5, and gives "AVE" and "NAME".
                    If Mid(StreetName, LineCharCount - 2, 1).Contains(" ") Then
                        StreetType = Mid(StreetName, LineCharCount - 1, 2).Trim
                        ' A numeric last word, as in "ROUTE 20", is not a type: the name keeps it,
                        ' and the type is cleared below.
                        If Not IsNumeric(StreetType) Then
                            StreetName = Mid(StreetName, 1, LineCharCount - 3).Trim
                        End If
                    ElseIf Mid(StreetName, LineCharCount - 3, 1).Contains(" ") Then
                        StreetType = Mid(StreetName, LineCharCount - 2, 3).Trim
                        If Not IsNumeric(StreetType) Then
                            StreetName = Mid(StreetName, 1, LineCharCount - 4).Trim
                        End If
                    ElseIf Mid(StreetName, LineCharCount - 4, 1).Contains(" ") Then
                        StreetType = Mid(StreetName, LineCharCount - 3, 4).Trim
                        If Not IsNumeric(StreetType) Then
                            StreetName = Mid(StreetName, 1, LineCharCount - 5).Trim
                        End If
                    End If

                End If

                If IsNumeric(StreetType) Then StreetType = ""
            End If


        Catch ex As Exception

            Cursor = Cursors.Default
            LogListBox.Items.Add("ERROR READING INCIDENT ADDRESS" & vbCr & ex.Message)
            LogListBox.Items.Add("")

        End Try

        'Read dispatch time
        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0

            LineRead = RawIncidentListBox.Items(ListBoxLine)

            Do Until LineRead.Contains("Dispatched:") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)
            If LineRead.Contains("Dispatched:") Then
                LineCharCount = LineRead.Length
                If LineCharCount > 10 Then
                    StartChar = LineRead.IndexOf("Dispatched:")
                    ' "Dispatched:" is 11 characters, so StartChar+12 is the first character after
                    ' the colon; up to 28 characters hold the time and the date.
                    LineRead = Trim(Mid(LineRead, StartChar + 12, 28)).Trim
                    If LineRead.Contains(":") Then
                        StartChar = LineRead.IndexOf(":")
                        ' In "HH:MM MM/DD/YYYY", the colon is at 2, so Mid(1, 5) gives "HH:MM".
                        ' The slash is at 8, so Mid(7, 10) gives "MM/DD/YYYY". The order of time
                        ' and date does not matter, but the hour needs two digits; a colon at
                        ' index 1 gives a Mid start of 0, which throws.
                        DispatchTime = Trim(Mid(LineRead, StartChar - 1, 5)).Trim
                        StartChar = LineRead.IndexOf("/")
                        ' A missing "/" gives IndexOf -1 and a negative Mid start; that throws to
                        ' the catch after DispatchTime is already set.
                        DispatchDate = Trim(Mid(LineRead, StartChar - 1, 10)).Trim
                        DispatchDate = DispatchDate.ToShortDateString
                        ' All four dates follow the dispatch date found here, replacing the report
                        ' date set earlier, until a later line gives its own date.
                        EnrouteDate = DispatchDate
                        OnsceneDate = DispatchDate
                        CloseDate = DispatchDate
                    End If
                End If
            End If

        Catch ex As Exception

            Cursor = Cursors.Default
            LogListBox.Items.Add("ERROR READING DISPATCH TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")

        End Try


        ' Read Enroute Time

        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0

            LineRead = RawIncidentListBox.Items(ListBoxLine)

            Do Until LineRead.Contains("Enroute:") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)

            If LineRead.Contains("Enroute:") Then
                LineCharCount = LineRead.Length
                If LineCharCount > 10 Then
                    StartChar = LineRead.IndexOf("Enroute:")
                    ' "Enroute:" is 8 characters, so +10 skips one character past the colon. Trim
                    ' removes the usual space, and the time and date are cut as in the dispatch
                    ' section.
                    LineRead = Trim(Mid(LineRead, StartChar + 10, 28)).Trim
                    If LineRead.Contains(":") Then
                        StartChar = LineRead.IndexOf(":")
                        EnrouteTime = Trim(Mid(LineRead, StartChar - 1, 5)).Trim
                        StartChar = LineRead.IndexOf("/")
                        EnrouteDate = Trim(Mid(LineRead, StartChar - 1, 10)).Trim
                        EnrouteDate = EnrouteDate.ToShortDateString
                    End If
                End If
            End If

        Catch ex As Exception

            Cursor = Cursors.Default
            LogListBox.Items.Add("ERROR READING ENROUTE TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")

        End Try

        'Read onscene time

        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0

            LineRead = RawIncidentListBox.Items(ListBoxLine)

            Do Until LineRead.Contains("On Scene:") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)

            If LineRead.Contains("On Scene:") Then
                LineCharCount = LineRead.Length
                If LineCharCount > 10 Then
                    StartChar = LineRead.IndexOf("On Scene:")
                    ' "On Scene:" is 9 characters, so +10 is the first character after the colon.
                    ' The time and date follow the same two-digit-hour rule as dispatch.
                    LineRead = Trim(Mid(LineRead, StartChar + 10, 28)).Trim
                    If LineRead.Contains(":") Then
                        StartChar = LineRead.IndexOf(":")
                        OnsceneTime = Trim(Mid(LineRead, StartChar - 1, 5)).Trim
                        StartChar = LineRead.IndexOf("/")
                        OnsceneDate = Trim(Mid(LineRead, StartChar - 1, 10)).Trim
                        OnsceneDate = OnsceneDate.ToShortDateString
                    End If
                End If
            End If

        Catch ex As Exception

            Cursor = Cursors.Default
            LogListBox.Items.Add("ERROR READING ONSCENE TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")

        End Try

        'Read close time

        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0

            LineRead = RawIncidentListBox.Items(ListBoxLine)

            Do Until LineRead.Contains("Cleared:") Or ListBoxLine >= ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                ListBoxLine += 1
            Loop

            LineRead = RawIncidentListBox.Items(ListBoxLine - 1)

            If LineRead.Contains("Cleared:") Then
                LineCharCount = LineRead.Length
                If LineCharCount > 10 Then
                    StartChar = LineRead.IndexOf("Cleared:")
                    ' "Cleared:" is 8 characters, so +10 skips one character past the colon, as in
                    ' the enroute section.
                    LineRead = Trim(Mid(LineRead, StartChar + 10, 28)).Trim
                    If LineRead.Contains(":") Then
                        StartChar = LineRead.IndexOf(":")
                        CloseTime = Trim(Mid(LineRead, StartChar - 1, 5)).Trim
                        StartChar = LineRead.IndexOf("/")
                        CloseDate = Trim(Mid(LineRead, StartChar - 1, 10)).Trim
                        CloseDate = CloseDate.ToShortDateString
                    End If
                End If
            End If

        Catch ex As Exception

            Cursor = Cursors.Default
            LogListBox.Items.Add("ERROR READING CLOSE TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")

        End Try

        'Get narative text at the end of the raw message.

        Try
            ListBoxLine = 0
            LineRead = ""
            LineCharCount = 0
            StartChar = 0

            LineRead = RawIncidentListBox.Items(ListBoxLine)

            ' Joins every entry from index 0, the blank one, up to the second-last with CR LF. So
            ' the narrative holds the whole raw message except its last line.
            While ListBoxLine < ListBoxCount - 1
                LineRead = RawIncidentListBox.Items(ListBoxLine)
                Naritive = Naritive & Trim(LineRead) & vbCr & vbLf
                ListBoxLine += 1
            End While


        Catch ex As Exception

            LogListBox.Items.Add("ERROR READING INCIDENT NOTES" & vbCr & ex.Message)
            LogListBox.Items.Add("")

        End Try

        '*********************************
        'Incident parsing complete
        '*********************************

        GetMaxIncidentNumber()
        ' The order matters. CheckForDuplicates compares the IncidentNumber set just before, and
        ' the list is filled before the duplicate check, so "Imported" is logged even for a
        ' duplicate that is not stored.
        LookupZipCode()
        PopulateIncidentListBox()
        CheckForDuplicates()
        UpdateDatabase()

    End Sub

    ''' <summary>
    ''' Picks the next incident number for the report year: the highest stored number with the same
    ''' two-character prefix, plus one.
    ''' </summary>
    Private Sub GetMaxIncidentNumber()

        Try
            ' The default when no row matches. MAX then returns NULL, which is not numeric. For
            ' example, year "19" gives "1900001".
            IncidentNumber = ReportYear & "00001"

            Dim sqlConnection As New MySqlConnection(MysqlDatabaseConnectionString)
            sqlConnection.Open()
            Dim sqlCommand As String = "SELECT MAX(IncidentNFIRS) FROM Incidents WHERE Left(IncidentNFIRS,2) = @ReportYear AND Customers_CustomerID = @CustomerID"
            Dim myCommand As New MySqlCommand(sqlCommand, sqlConnection)
            myCommand.Parameters.Add("@ReportYear", MySqlDbType.VarChar).Value = ReportYear
            myCommand.Parameters.Add("@CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID

            ' The scalar query runs twice, once for the test and once for the value. A stored
            ' maximum of 1900041 gives 1900042.
            If IsNumeric(myCommand.ExecuteScalar()) Then
                Dim MaxIncident As Integer = myCommand.ExecuteScalar()
                MaxIncident += 1
                IncidentNumber = MaxIncident.ToString
            End If
            sqlConnection.Close()

        Catch ex As Exception
            ' On failure the year-based default set above stays as the incident number.
            LogListBox.Items.Add("ERROR READING MAX INCIDENT NUMBER" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try
    End Sub
    ''' <summary>
    ''' Fills State and ZipCode from the customer's city list by an exact City match on the expanded
    ''' municipality. When several rows match, the last one read wins. Errors are swallowed, and
    ''' both fields stay empty.
    ''' </summary>
    Private Sub LookupZipCode()

        Try
            If Municipality.Length >= 2 Then

                Dim connection As New MySqlConnection(MysqlDatabaseConnectionString)
                connection.Open()
                Dim SqlQuery As String = "SELECT State, ZipCode FROM City_ZipCodeList WHERE Customers_CustomerID = @CustomerID AND City_ZipCodeList.City = @City"
                Dim command As New MySqlCommand(SqlQuery, connection)
                command.Parameters.Add("@CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
                command.Parameters.Add("@City", MySqlDbType.VarChar).Value = Municipality
                Dim reader As MySqlDataReader
                ' CloseConnection makes closing the reader also close the connection.
                reader = command.ExecuteReader(CommandBehavior.CloseConnection)

                If reader.HasRows Then
                    While (reader.Read())
                        State = reader.Item("State").ToString
                        ZipCode = reader.Item("ZipCode").ToString
                    End While
                End If
                reader.Close()

                connection.Close()
                command.Dispose()
                connection.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Flags the report as a duplicate when this customer already has its local complaint number or
    ''' the computed incident number. A local number shorter than two characters skips the check and
    ''' leaves the flag False.
    ''' </summary>
    Private Sub CheckForDuplicates()

        Try
            If LocalIncidentNumber.Length >= 2 Then

                Dim connection As New MySqlConnection(MysqlDatabaseConnectionString)
                connection.Open()
                Dim SqlQuery As String = "SELECT LocalIncidentNumber, IncidentNFIRS  FROM Incidents WHERE (LocalIncidentNumber = @LocalIncidentNumber OR IncidentNFIRS = @IncidentNFIRS) AND Customers_CustomerID = @CustomerID"
                Dim command As New MySqlCommand(SqlQuery, connection)
                command.Parameters.Add("@LocalIncidentNumber", MySqlDbType.VarChar).Value = LocalIncidentNumber
                command.Parameters.Add("@IncidentNFIRS", MySqlDbType.VarChar).Value = IncidentNumber
                command.Parameters.Add("@CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
                Dim reader As MySqlDataReader
                ' Only the presence of rows matters; no column is read.
                reader = command.ExecuteReader(CommandBehavior.CloseConnection)

                If reader.HasRows Then
                    DuplicateIncident = True
                Else
                    DuplicateIncident = False
                End If

                connection.Close()
                command.Dispose()
                connection.Dispose()
            End If

        Catch ex As Exception
            ' A failed check leaves DuplicateIncident False, so UpdateDatabase still inserts.
            MessageBox.Show(ex.Message, "Error Checking for Duplicate Incidents", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' For display only: shows the parsed fields and logs the import. Any error is ignored.
    ''' </summary>
    Private Sub PopulateIncidentListBox()

        'Populate the Incident Listbox

        Try
            IncidentListBox.Items.Add("Incident Number: " & IncidentNumber)
            IncidentListBox.Items.Add("Local Incident Number: " & LocalIncidentNumber)
            IncidentListBox.Items.Add("Dispatch Description: " & Description)
            IncidentListBox.Items.Add("Street Number: " & StreetNumber)
            IncidentListBox.Items.Add("Street PreFix: " & StreetPrefix)
            IncidentListBox.Items.Add("Street Name: " & StreetName)
            IncidentListBox.Items.Add("Street Type: " & StreetType)
            IncidentListBox.Items.Add("Street Suffix: " & StreetSuffix)
            IncidentListBox.Items.Add("CrossStreet: " & CrossStreet)
            IncidentListBox.Items.Add("Municipality: " & Municipality)
            IncidentListBox.Items.Add("Zip Code: " & ZipCode)
            IncidentListBox.Items.Add("Caller Name: " & CallerName)
            IncidentListBox.Items.Add("Caller Phone Number: " & CallerPhone)
            IncidentListBox.Items.Add("Dispatch: " & DispatchDate & "  " & DispatchTime)
            IncidentListBox.Items.Add("Enroute: " & EnrouteDate & "  " & EnrouteTime)
            IncidentListBox.Items.Add("Onscene: " & OnsceneDate & "  " & OnsceneTime)
            IncidentListBox.Items.Add("Close: " & CloseDate & "  " & CloseTime)
            IncidentListBox.Items.Add("")

            LogListBox.Items.Add("Incident " & LocalIncidentNumber & " Imported")
            Refresh()

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' A duplicate returns with ImportFailed still False, so its message is deleted. An insert
    ''' error sets ImportFailed, and the message stays on the server for the next run.
    ''' </summary>
    Private Sub UpdateDatabase()

        Try
            If DuplicateIncident = True Then
                LogListBox.Items.Add("Duplicate Incident NOT imported")
                LogListBox.Items.Add("")
                Exit Sub
            End If

            Dim connection As New MySqlConnection(MysqlDatabaseConnectionString)

            ' The 28 columns pair with the VALUES list by position, and several names differ from
            ' their parameters: LocNumberPost takes @StreetNumber, Name and Phone take the caller
            ' fields, and RipAndRun takes the narrative.
            Dim SqlQuery As String = "INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, LocalIncidentNumber, DispatchDateNFIRS, DispatchTimeNFIRS, EnrouteDateNFIRS, EnrouteTimeNFIRS, OnSceneDateNFIRS, OnsceneTimeNFIRS, CloseDateNFIRS, CloseTimeNFIRS, LocNumberPost, LocPrefix, LocStreetName, LocSuffix, LocStreetType, LocCrossStreet, IncidentDescription, Name, Phone, City, State, ZipCode, Appartment, RipAndRun, Direction, MyFDIDNumber, MyState) "
            SqlQuery &= "VALUES  (@Customers_CustomerID, @IncidentNFIRS, @LocalIncidentNumber, @DispatchDate, @DispatchTime, @EnrouteDate, @EnrouteTime , @OnSceneDate, @OnsceneTime, @CloseDate, @CloseTime, @StreetNumber, @StreetPrefix, @StreetName, @StreetSuffix, @StreetType, @CrossStreet, @IncidentDescription, @CallerName, @CallerPhoneNumber, @City, @State, @ZipCode, @Appartment, @RipAndRun, @Direction, @MyFDIDNumber, @MyState)"

            Dim mysqlcommand As New MySqlCommand(SqlQuery, connection)
            mysqlcommand.Parameters.Add("@Customers_CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
            mysqlcommand.Parameters.Add("@IncidentNFIRS", MySqlDbType.VarChar).Value = IncidentNumber
            mysqlcommand.Parameters.Add("@LocalIncidentNumber", MySqlDbType.VarChar).Value = LocalIncidentNumber
            ' Dates never found in the report are sent as Date.MinValue.
            mysqlcommand.Parameters.Add("@DispatchDate", MySqlDbType.Date).Value = DispatchDate
            mysqlcommand.Parameters.Add("@DispatchTime", MySqlDbType.VarChar).Value = DispatchTime
            mysqlcommand.Parameters.Add("@EnrouteDate", MySqlDbType.Date).Value = EnrouteDate
            mysqlcommand.Parameters.Add("@EnrouteTime", MySqlDbType.VarChar).Value = EnrouteTime
            mysqlcommand.Parameters.Add("@OnsceneDate", MySqlDbType.Date).Value = OnsceneDate
            mysqlcommand.Parameters.Add("@OnsceneTime", MySqlDbType.VarChar).Value = OnsceneTime
            mysqlcommand.Parameters.Add("@CloseDate", MySqlDbType.Date).Value = CloseDate
            mysqlcommand.Parameters.Add("@CloseTime", MySqlDbType.VarChar).Value = CloseTime
            mysqlcommand.Parameters.Add("@StreetNumber", MySqlDbType.VarChar).Value = StreetNumber
            mysqlcommand.Parameters.Add("@StreetPrefix", MySqlDbType.VarChar).Value = StreetPrefix
            mysqlcommand.Parameters.Add("@StreetName", MySqlDbType.VarChar).Value = StreetName
            mysqlcommand.Parameters.Add("@StreetSuffix", MySqlDbType.VarChar).Value = StreetSuffix
            mysqlcommand.Parameters.Add("@StreetType", MySqlDbType.VarChar).Value = StreetType
            mysqlcommand.Parameters.Add("@CrossStreet", MySqlDbType.VarChar).Value = CrossStreet
            mysqlcommand.Parameters.Add("@IncidentDescription", MySqlDbType.VarChar).Value = Description
            mysqlcommand.Parameters.Add("@CallerName", MySqlDbType.VarChar).Value = CallerName
            mysqlcommand.Parameters.Add("@CallerPhoneNumber", MySqlDbType.VarChar).Value = CallerPhone
            mysqlcommand.Parameters.Add("@City", MySqlDbType.VarChar).Value = Municipality
            mysqlcommand.Parameters.Add("@State", MySqlDbType.VarChar).Value = State
            mysqlcommand.Parameters.Add("@ZipCode", MySqlDbType.VarChar).Value = ZipCode
            mysqlcommand.Parameters.Add("@Appartment", MySqlDbType.VarChar).Value = Apt
            ' LongText, since the narrative holds the whole message.
            mysqlcommand.Parameters.Add("@RipAndRun", MySqlDbType.LongText).Value = Naritive
            mysqlcommand.Parameters.Add("@Direction", MySqlDbType.VarChar).Value = Direction
            mysqlcommand.Parameters.Add("@MyFDIDNumber", MySqlDbType.VarChar).Value = DepartmentFDID
            ' A constant, not a value parsed from the report.
            mysqlcommand.Parameters.Add("@MyState", MySqlDbType.VarChar).Value = "NY"

            connection.Open()
            ' Inserts one row per call; duplicates were already filtered out above.
            mysqlcommand.ExecuteNonQuery()
            connection.Close()

            LogListBox.Items.Add("Database updated successfully")
            LogListBox.Items.Add("")

        Catch ex As Exception
            LogListBox.Items.Add("DATABASE WRITE ERROR " & vbCr & ex.Message)
            LogListBox.Items.Add("")
            ' Read by GetMailButton_Click after ReadIncident returns, to keep the message on the
            ' server.
            ImportFailed = True
            Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Typing "Admin" swaps the mail button for the parse button, the same rule Load applies to
    ''' SubjectFilterTextBox.
    ''' </summary>
    Private Sub SubjectFilterTextBox2_TextChanged(sender As Object, e As EventArgs) Handles SubjectFilterTextBox2.TextChanged
        Try
            If SubjectFilterTextBox2.Text = "Admin" Then
                GetMailButton.Visible = False
                ParseIncidentButton.Visible = True
            Else
                GetMailButton.Visible = True
                ParseIncidentButton.Visible = False
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Reparses the message file left by the last run, with no contact with the mail server, then
    ''' refreshes the attendance form's incident list. ImportFailed is not reset and not read here.
    ''' </summary>
    Private Sub ParseIncidentButton_Click(sender As Object, e As EventArgs) Handles ParseIncidentButton.Click
        Try
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()
            Refresh()

            ReadIncident()
            ' The form's handle only exists once it has been shown, so the refresh runs only on a
            ' form that has been displayed.
            If My.Forms.frmAddIncidentAttendanceProxReader.IsHandleCreated Then
                My.Forms.frmAddIncidentAttendanceProxReader.RefreshIncidentList()
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Re-enables, shows and refreshes the attendance form when it has a handle, so it lists any
    ''' incidents imported here.
    ''' </summary>
    Private Sub frmErie_CHARMS_Importer_Closing(sender As Object, e As EventArgs) Handles Me.Closing
        Try
            If My.Forms.frmAddIncidentAttendanceProxReader.IsHandleCreated Then
                My.Forms.frmAddIncidentAttendanceProxReader.Enabled = True
                My.Forms.frmAddIncidentAttendanceProxReader.Show()
                My.Forms.frmAddIncidentAttendanceProxReader.RefreshIncidentList()
            End If
        Catch

        End Try
    End Sub
    Private Sub frm_Close(sender As Object, e As EventArgs) Handles Me.FormClosed
        ' Disposes the form after it closes, so the next open creates a fresh instance and runs
        ' its field initializers again.
        Me.Dispose()
    End Sub
End Class
