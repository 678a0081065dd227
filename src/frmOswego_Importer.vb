Imports System.IO
Imports MySql.Data.MySqlClient
Imports MailBee
Imports MailBee.Pop3Mail
Imports MailBee.Mime
Imports MailBee.ImapMail
''' <summary>
''' Pulls up to 25 messages per click from a POP3 or IMAP mailbox and keeps those whose sender and
''' subject pass the filters. For each kept message it saves the body to a text file, splits that
''' file into lines in RawIncidentListBox, and parses the lines into the incident fields below. It
''' then inserts a new Incidents row or updates the times of an existing one. The parsed fields are
''' form-level state that ParseFireIncident clears and refills for each message, and ImportFailed
''' tells the mail loop whether to delete the message.
''' </summary>
Public Class frmOswego_Importer

    ''' <summary>
    ''' These values are copied from MainMenu when the form instance is constructed, so later
    ''' changes on MainMenu are not seen by an importer that is already open.
    ''' </summary>
    Friend ApplicationPath As String = Application.StartupPath
    Friend GlobalCustomerID As String = MainMenu.GlobalCustomerID
    Friend DepartmentFDID As String = MainMenu.DepartmentFDID
    Friend MysqlDatabaseConnectionString As String = MainMenu.MySqlDatabaseConnectionString
    ''' <summary>
    ''' Scratch file holding the plain-text body of the message being handled; each message
    ''' overwrites it, and ReadIncident reads it back line by line. ParseIncidentButton re-reads
    ''' whatever it last held.
    ''' </summary>
    Friend MessageFilePath As String = ApplicationPath & "\Data\Incident_Message.txt"
    ''' <summary>
    ''' Every attachment of a message is saved to this one path with overwrite on, so after a
    ''' message with several attachments it holds only the last one; nothing in this form reads it
    ''' back.
    ''' </summary>
    Friend AttachmentFilePath As String = ApplicationPath & "\Data\Incident_Attachment.txt"

    ''' <summary>
    ''' Filled by CheckIfIncidentExists from the matching Incidents row and used by
    ''' UpdateIncidentTimes to target that row.
    ''' </summary>
    Friend GlobalIncidentID As String = String.Empty
    ''' <summary>
    ''' NFIRS-style number built in ParseFireIncident: two year digits followed by a five-digit
    ''' sequence, plus the value of the offset control.
    ''' </summary>
    Friend IncidentNumber As Integer = 0
    Friend LocalIncidentNumber As String = String.Empty
    ''' <summary>
    ''' Dates keep Date's default value unless a parsed line supplies them. Times are kept as text
    ''' such as 09:53 and compared as strings, which orders them by time only while they share the
    ''' same zero-padded HH:MM layout.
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
    ''' Has no initializer, so it is Nothing until the first call to ParseFireIncident sets it to
    ''' String.Empty.
    ''' </summary>
    Friend Municipality As String
    ''' <summary>
    ''' Unlike the other address fields, State is not cleared at the start of ParseFireIncident and
    ''' is set only by LookupZipCode, so a message whose city finds no row keeps the previous
    ''' message's State.
    ''' </summary>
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
    ''' Whole message body, one trimmed line per CRLF-terminated line, stored in the RipAndRun
    ''' column.
    ''' </summary>
    Friend Naritive As String = String.Empty
    ''' <summary>
    ''' Text code written to the Direction column: 1 for a numbered street address, 2 when the
    ''' address is an intersection split on an ampersand.
    ''' </summary>
    Friend Direction As String = String.Empty
    Friend MaxIncidentNumber As Integer = 0

    Friend DispatchDateFilter As Date = Date.Today
    Friend CloseDateFilter As Date = Date.Today
    ''' <summary>
    ''' Checked only at the top of UpdateDatabase; when True the insert is skipped with a log line
    ''' and ImportFailed is left unchanged, so the message is still deleted.
    ''' </summary>
    Friend DuplicateIncident As Boolean = False
    Friend BusinessName As String = String.Empty
    ' Set when the incident could not be read back or stored; its message then stays on the server.
    Private ImportFailed As Boolean = False

    ''' <summary>
    ''' Clears the three list boxes, loads the customer's fire stations into the dataset, chooses
    ''' which button to show and then checks the database. Any exception before
    ''' TestDatabaseConnection, such as CInt failing on a non-numeric GlobalCustomerID, goes to the
    ''' catch and the connection test is skipped.
    ''' </summary>
    Private Sub frmOswego_Importer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'clear the messages
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()

            MailBee.Global.LicenseKey = "YOUR-MAILBEE-LICENSE-KEY"
            Me.FireStationTableAdapter.Fill(Me.DataDemonDataSet.FireStation, CInt(GlobalCustomerID))

            'hide the import button if we are in setup mode
            GetMailButton.Visible = True
            ' The word Admin in the subject filter box at load time switches the form to re-parse
            ' mode: the mail import button is hidden and ParseIncidentButton, which re-reads the
            ' saved message file, is shown instead.
            If SubjectLineFilterTextBox.Text = "Admin" Then
                GetMailButton.Visible = False
                ParseIncidentButton.Visible = True
            Else
                GetMailButton.Visible = True
                ParseIncidentButton.Visible = False
            End If
            ' Runs last, so a failed database check leaves GetMailButton disabled regardless of
            ' the visibility chosen above.
            TestDatabaseConnection()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens and immediately closes a connection as a reachability check. GetMailButton is disabled
    ''' before the attempt and re-enabled only after Open succeeds, so the mail import button stays
    ''' disabled while the database cannot be reached.
    ''' </summary>
    Private Sub TestDatabaseConnection()
        Try
            GetMailButton.Enabled = False
            Dim DbConnection As New MySqlConnection(MysqlDatabaseConnectionString)
            DbConnection.Open()
            DbConnection.Close()
            DbConnection.Dispose()
            LogListBox.Items.Add("Database Connection Successful")
            GetMailButton.Enabled = True
            Me.Refresh()
        Catch ex As Exception
            LogListBox.Items.Add("Database Connection Failed")
            MessageBox.Show(ex.Message, "Database Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Connects to the mailbox named on the form and reads at most 25 messages. Each one is either
    ''' deleted because the sender or subject filter fails, or has its body saved and passed to
    ''' ReadIncident, then deleted unless ImportFailed was set. The POP3 and IMAP branches follow
    ''' the same steps; only the client calls differ.
    ''' </summary>
    Private Sub GetMailButton_Click(sender As Object, e As EventArgs) Handles GetMailButton.Click
        Try
            ' Checks only that some network is up, not that the mail host can be reached;
            ' connection errors are handled by the outer catch.
            If My.Computer.Network.IsAvailable() = False Then
                MessageBox.Show("Network Connection Failure", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            'clear the messages
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()
            ' Assigning the integer 0 to Text relies on implicit conversion to the string 0;
            ' ParseFireIncident later adds 1 to the unknown-sender box's text numerically.
            NumberOfProcessedTextBox.Text = 0
            UnknowSenderCountTextBox.Text = 0

            LogListBox.Items.Add("Import Started")
            Me.Refresh()
            LogListBox.Items.Add("Connecting to mail server........")

            Me.Refresh()

            'Create a new pop3 object
            Dim pop As New Pop3()
            ' Both clients are created, but only the one matching ServerType below is connected
            ' and used.
            Dim imap As New Imap()

            'setup the variables
            Dim popServer As String = PopHostTextBox.Text
            Dim popuser As String = UserNameTextBox.Text
            Dim poppass As String = PasswordTextBox.Text
            Dim AcceptEmailFrom As String = AcceptEmailFromTextBox.Text
            Dim SubjectLineFilter As String = SubjectLineFilterTextBox.Text
            Dim popPort As Integer = popPortNumber.Value
            Dim sender_from As String = String.Empty
            Dim recipient_to As String = String.Empty
            Dim subject As String = String.Empty
            Dim NumberOfProcessed As Integer = 0
            Dim NumberOfDeleted As Integer = 0
            ' Overwritten by the server's message count before it is read.
            Dim InboxCount As Integer = 1

            Dim logFilePath As String = ApplicationPath & "\Data\POP_log.txt"
            Dim ServerType As String = "POP"
            ' The protocol is picked from the host name alone: any host name containing imap in
            ' any letter case selects IMAP, every other name selects POP3, and the same port value
            ' is passed to either client.
            If popServer.ToUpper.Contains("IMAP") Then
                ServerType = "IMAP"
            End If
            Select Case ServerType
                Case "POP"
                    'Logging provides a way to verify your configuration and diagnose problems
                    'Filename is the file to use to log all communication with the server
                    pop.Log.Enabled = True
                    ' Session traffic is logged to POP_log.txt in the Data folder; the IMAP branch
                    ' writes to the same file.
                    pop.Log.Filename = logFilePath
                    pop.Log.DisableOnException = True
                    pop.Log.Clear()
                    'connect to the server and login
                    Me.Cursor = Cursors.WaitCursor
                    pop.Connect(popServer, popPort, False)
                    pop.Login(popuser, poppass)
                    'check how many messages are in the INBOX
                    InboxCount = pop.InboxMessageCount
                    ' InboxCountTextBox is rewritten after each message to show how many of these
                    ' remain unhandled.
                    InboxCountTextBox.Text = InboxCount.ToString()
                    LogListBox.Items.Add("Connection Successful")
                    LogListBox.Items.Add("")
                    Me.Refresh()

                    If InboxCount > 0 Then
                        ' At most 25 messages are handled per click. With 40 in the inbox
                        ' LoopCount stays 25 and the other 15 wait for the next run; with 7 it
                        ' becomes 7.
                        Dim LoopCount As Integer = 25
                        If InboxCount <= LoopCount Then
                            LoopCount = InboxCount
                        End If
                        ' walk through the list of messages downloading only the header and displays the subject and from from field
                        For i As Integer = 1 To LoopCount
                            'get the email address that sent the email
                            sender_from = pop.DownloadMessageHeader(i).From.Email.Trim
                            'get the email address that an email was sent to
                            recipient_to = pop.DownloadMessageHeader(i).To.AsString.Trim
                            'get the subject
                            subject = pop.DownloadMessageHeader(i).Subject.Trim
                            ' The header is downloaded once per field read above, three times per
                            ' message. Message number i is 1-based and stays valid through the
                            ' loop because POP3 applies deletions only when the session ends.
                            LogListBox.Items.Add("From: " & sender_from)
                            LogListBox.Items.Add("Subject: " & subject)
                            ' An empty AcceptEmailFrom accepts every sender; otherwise the sender
                            ' address from the header must equal it exactly, including letter
                            ' case.
                            If sender_from = AcceptEmailFrom Or AcceptEmailFrom = "" Then
                                ' Contains is case-sensitive, so a filter of Incident does not
                                ' match INCIDENT; an empty filter accepts every subject.
                                If subject.Contains(SubjectLineFilter) Or SubjectLineFilter = "" Then

                                    'now get the body of the email and download any attachments

                                    'download the entier email message and walk through looking at the attachments
                                    Dim tmpMessage = pop.DownloadEntireMessage(i)
                                    'try to get plain text version of HTML body if plain text version doesn't exist
                                    tmpMessage.MakePlainBodyFromHtmlBody()
                                    'attempt to read message body as plain text
                                    Dim strMessageBodyText As String = tmpMessage.bodyPlainText.ToString()
                                    ' If this write fails, the file keeps its earlier content and
                                    ' ReadIncident below parses that content.
                                    Try
                                        'if MessageFilePath does not exist, create it
                                        If Not File.Exists(MessageFilePath) Then
                                            Dim outFile As Stream = File.Create(MessageFilePath)
                                            outFile.Dispose()
                                        End If
                                        ' save to MessageFilePath   
                                        FileOpen(3, MessageFilePath, OpenMode.Output)
                                        ' OpenMode.Output truncates the file, so it holds only
                                        ' this message's body; the fixed file number 3 is closed
                                        ' before ReadIncident opens the same path with a
                                        ' StreamReader.
                                        PrintLine(3, strMessageBodyText)
                                        FileClose(3)
                                    Catch ex As Exception
                                        LogListBox.Items.Add("FAILURE TO SAVE MSG BODY" & vbCr & ex.Message)
                                    End Try
                                    'next check for attachments
                                    Try
                                        'if AttachmentFilePath does not exist, create it
                                        If Not File.Exists(AttachmentFilePath) Then
                                            Dim outFile As Stream = File.Create(AttachmentFilePath)
                                            outFile.Dispose()
                                        End If

                                        ' Attachments are stored but not parsed; only the body
                                        ' file feeds ReadIncident.
                                        If tmpMessage.HasAttachments Then
                                            Dim obj As MailBee.Mime.Attachment

                                            For Each obj In tmpMessage.attachments
                                                obj.Save(AttachmentFilePath, True)
                                            Next
                                        End If

                                    Catch ex As Exception
                                        LogListBox.Items.Add("FAILURE TO DOWNLOAD ATTACHMENTS" & vbCr & ex.Message)
                                    End Try
                                    ' Reset before each ReadIncident so that a failure from an
                                    ' earlier message cannot keep this one on the server.
                                    ImportFailed = False
                                    ' ImportFailed is set when ReadIncident's catch runs or when
                                    ' the existing-row check, the insert or the update fails.
                                    ' Parse problems that end ParseFireIncident early, such as a
                                    ' missing agency code or a mail that is not an incident, leave
                                    ' it False, so the message is still deleted.
                                    ReadIncident()
                                    'all finished with the message delete it
                                    If Not ImportFailed Then pop.DeleteMessage(i)
                                    'increase the count for the number of message processed
                                    NumberOfProcessed = NumberOfProcessed + 1
                                    ' Counted as processed whether or not the import succeeded.
                                    NumberOfProcessedTextBox.Text = NumberOfProcessed.ToString
                                    Me.Refresh()
                                Else
                                    'increase the delete count 
                                    pop.DeleteMessage(i)
                                    ' Subject rejections are added to the same counter and text
                                    ' box as unknown senders.
                                    NumberOfDeleted = NumberOfDeleted + 1
                                    LogListBox.Items.Add("Incorrect Subject..Email Deleted")
                                    LogListBox.Items.Add("")
                                    UnknowSenderCountTextBox.Text = NumberOfDeleted.ToString
                                    Me.Refresh()
                                End If
                            Else
                                ' delete the Message from the server
                                pop.DeleteMessage(i)
                                NumberOfDeleted = NumberOfDeleted + 1
                                LogListBox.Items.Add("Unknown Sender..Email Deleted")
                                LogListBox.Items.Add("")
                                UnknowSenderCountTextBox.Text = NumberOfDeleted.ToString
                                Me.Refresh()
                            End If
                            ' Shows the messages not yet handled in this run. With InboxCount 10,
                            ' after 8 messages of which 3 were deleted and 5 processed, it shows
                            ' 2.
                            InboxCountTextBox.Text = (InboxCount - NumberOfDeleted - NumberOfProcessed).ToString
                            ' Lets the form repaint and respond between messages while this
                            ' handler keeps the UI thread busy.
                            Application.DoEvents()
                        Next

                        ' Now we close the connection
                        Try
                            ' Under POP3 the deletions marked above take effect when the session
                            ' is closed, so this call is what removes them from the server; errors
                            ' while closing are ignored.
                            pop.Disconnect()
                        Catch

                        End Try
                        LogListBox.Items.Add("")
                        LogListBox.Items.Add("Import Complete")
                        Me.Refresh()
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Incident import complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        LogListBox.Items.Add("Mailbox is empty")
                        Me.Refresh()
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Mailbox is empty", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                ' IMAP branch: mirrors the POP3 steps but selects the Inbox folder and fetches all
                ' the needed headers in one request.
                Case Else

                    imap.Log.Enabled = True
                    imap.Log.Filename = logFilePath
                    imap.Log.DisableOnException = True
                    imap.Log.Clear()
                    'connect to the server and login
                    Me.Cursor = Cursors.WaitCursor
                    imap.Connect(popServer, popPort)
                    imap.Login(popuser, poppass)
                    ' Messages are counted and numbered within the selected Inbox folder only.
                    imap.SelectFolder("Inbox")
                    'check how many messages are in the INBOX
                    InboxCount = imap.MessageCount
                    InboxCountTextBox.Text = InboxCount.ToString()
                    LogListBox.Items.Add("Connection Successful")
                    LogListBox.Items.Add("")
                    Me.Refresh()

                    If InboxCount > 0 Then
                        Dim LoopCount As Integer = 25
                        If InboxCount <= LoopCount Then
                            LoopCount = InboxCount
                        End If
                        ' The range is 1:LoopCount, for example 1:25. The False argument makes the
                        ' numbers sequence numbers rather than UIDs, matching the i used for
                        ' download and delete below.
                        Dim tmpHeaders As MailBee.Mime.MailMessageCollection = imap.DownloadMessageHeaders("1:" & LoopCount.ToString, False)
                        ' walk through the list of messages downloading only the headers and displaying the From and Subject fields
                        For i As Integer = 1 To LoopCount
                            ' The header collection is zero-based while message numbers are
                            ' 1-based, so message i is at index i - 1.
                            sender_from = tmpHeaders(i - 1).From.Email.Trim()
                            recipient_to = tmpHeaders(i - 1).To.ToString().Trim()
                            subject = tmpHeaders(i - 1).Subject.Trim()
                            LogListBox.Items.Add("From: " & sender_from)
                            LogListBox.Items.Add("Subject: " & subject)
                            If sender_from = AcceptEmailFrom Or AcceptEmailFrom = "" Then
                                If subject.Contains(SubjectLineFilter) Or SubjectLineFilter = "" Then

                                    'now get the body of the email and download any attachments

                                    'download the entier email message and walk through looking at the attachments
                                    Dim tmpMessage = imap.DownloadEntireMessage(i, False)
                                    'try to get plain text version of HTML body if plain text version doesn't exist
                                    tmpMessage.MakePlainBodyFromHtmlBody()
                                    'attempt to read message body as plain text
                                    Dim strMessageBodyText As String = tmpMessage.bodyPlainText.ToString()
                                    ' As in the POP3 branch, a failed write leaves the previous
                                    ' body in the file for ReadIncident.
                                    Try
                                        'if MessageFilePath does not exist, create it
                                        If Not File.Exists(MessageFilePath) Then
                                            Dim outFile As Stream = File.Create(MessageFilePath)
                                            outFile.Dispose()
                                        End If
                                        ' save to MessageFilePath   
                                        FileOpen(3, MessageFilePath, OpenMode.Output)
                                        PrintLine(3, strMessageBodyText)
                                        FileClose(3)
                                    Catch ex As Exception
                                        LogListBox.Items.Add("FAILURE TO SAVE MSG BODY" & vbCr & ex.Message)
                                    End Try
                                    'next check for attachments
                                    Try
                                        'if AttachmentFilePath does not exist, create it
                                        If Not File.Exists(AttachmentFilePath) Then
                                            Dim outFile As Stream = File.Create(AttachmentFilePath)
                                            outFile.Dispose()
                                        End If

                                        If tmpMessage.HasAttachments Then
                                            Dim obj As MailBee.Mime.Attachment

                                            For Each obj In tmpMessage.attachments
                                                obj.Save(AttachmentFilePath, True)
                                            Next
                                        End If

                                    Catch ex As Exception
                                        LogListBox.Items.Add("FAILURE TO DOWNLOAD ATTACHMENTS" & vbCr & ex.Message)
                                    End Try
                                    ' Reset per message as in the POP3 branch, so each delete
                                    ' decision reflects only this message.
                                    ImportFailed = False
                                    ReadIncident()
                                    'all finished with the message delete it
                                    If Not ImportFailed Then imap.DeleteMessages(i, False)
                                    'increase the count for the number of message processed
                                    NumberOfProcessed = NumberOfProcessed + 1
                                    NumberOfProcessedTextBox.Text = NumberOfProcessed.ToString
                                    Me.Refresh()
                                Else
                                    'increase the delete count 
                                    imap.DeleteMessages(i, False)
                                    NumberOfDeleted = NumberOfDeleted + 1
                                    LogListBox.Items.Add("Incorrect Subject..Email Deleted")
                                    LogListBox.Items.Add("")
                                    UnknowSenderCountTextBox.Text = NumberOfDeleted.ToString
                                    Me.Refresh()
                                End If
                            Else
                                ' delete the Message from the server
                                imap.DeleteMessages(i, False)
                                NumberOfDeleted = NumberOfDeleted + 1
                                LogListBox.Items.Add("Unknown Sender..Email Deleted")
                                LogListBox.Items.Add("")
                                UnknowSenderCountTextBox.Text = NumberOfDeleted.ToString
                                Me.Refresh()
                            End If
                            ' Same remaining-count arithmetic as the POP3 branch.
                            InboxCountTextBox.Text = (InboxCount - NumberOfDeleted - NumberOfProcessed).ToString
                            Application.DoEvents()
                        Next

                        ' Now we close the connection
                        Try
                            ' DeleteMessages only flags messages, so sequence numbers stay stable
                            ' through the loop; under IMAP, closing the selected folder removes
                            ' the flagged ones before the session is dropped. Errors while closing
                            ' are ignored.
                            imap.Close()
                            imap.Disconnect()
                        Catch

                        End Try
                        LogListBox.Items.Add("")
                        LogListBox.Items.Add("Import Complete")
                        Me.Refresh()
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Incident import complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        LogListBox.Items.Add("Mailbox is empty")
                        Me.Refresh()
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Mailbox is empty", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        Catch ex As Exception
            ' Any connection, login or download error ends the whole run here. Messages after the
            ' failing one are left for the next click, and the cursor is reset here because the
            ' normal completion path is skipped.
            LogListBox.Items.Add("ERROR" & vbCr & ex.Message)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies the saved message file into RawIncidentListBox, one item per line, and parses it only
    ''' when the agency code box has at least two characters. RawIncidentListBox is the line buffer
    ''' that ParseFireIncident searches, so it must be filled first. With a shorter code nothing is
    ''' parsed and ImportFailed stays False.
    ''' </summary>
    Private Sub ReadIncident()
        Try
            'clear the raw incident listbox
            RawIncidentListBox.Items.Clear()
            'Read each line and write it to rawincidentlistbox  
            Dim objreader As New StreamReader(MessageFilePath)
            ' An empty file leaves the list empty; ParseFireIncident then finds no incident marker
            ' and returns without storing anything.
            Do While objreader.EndOfStream = False
                RawIncidentListBox.Items.Add(objreader.ReadLine())
            Loop
            objreader.Close()
            objreader.Dispose()
            'validate that the 2 digit agency code is valid
            If AgencyCodeTextBox1.Text.Length >= 2 Then
                ' ParseFireIncident requires exactly two characters, so a longer code passes this
                ' check but is rejected there.
                ParseFireIncident()
            End If
        Catch ex As Exception
            ' Failing to read the file marks the import as failed, so the mail loop keeps the
            ' message on the server.
            MessageBox.Show("ERROR READING INCIDENT" & vbCr & ex.Message)
            ImportFailed = True
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Clears the incident fields, then runs a series of label searches over RawIncidentListBox,
    ''' each in its own Try so that one bad field does not stop the rest. The incident-marker,
    ''' dispatch-line and incident-number blocks are the exceptions: they return early. After
    ''' parsing it looks up the ZIP code, shows the result and stores it. Positions come from
    ''' zero-based IndexOf while Mid is 1-based, which is why the Mid offsets below look shifted by
    ''' one.
    ''' </summary>
    Private Sub ParseFireIncident()
        Dim TempString As String = ""
        Dim i As Integer = 0
        Dim j As Integer = 0
        ' Most search loops below stop once q reaches RawLineCount - 1, the caller searches stop
        ' at RawLineCount, and when no line carries the label TempString is left holding the last
        ' line read.
        Dim RawLineCount As Integer = RawIncidentListBox.Items.Count
        Dim q As Integer = 1
        ' Every field is cleared so that nothing from the previous message survives, except State,
        ' which is not reset here.
        IncidentNumber = 0
        LocalIncidentNumber = String.Empty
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
        CrossStreet = String.Empty
        ' The default is the street-address code; it becomes 2 only when an ampersand intersection
        ' is found.
        Direction = "1"
        ' Nothing gives a Date its default value, 1/1/0001, which stays in place if no date line
        ' is found.
        DispatchDate = Nothing
        DispatchTime = String.Empty
        EnrouteDate = Nothing
        EnrouteTime = String.Empty
        OnsceneDate = Nothing
        OnsceneTime = String.Empty
        CloseDate = Nothing
        CloseTime = String.Empty
        CallerName = String.Empty
        CallerPhone = String.Empty
        Naritive = String.Empty
        BusinessName = String.Empty

        Try
            ' validate that we are reading an incident
            q = 0
            TempString = ""
            While TempString.Contains("INCIDENT #") = False And TempString.Contains("Incident #") = False And q < RawLineCount - 1
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            j = TempString.Length()
            If TempString.Contains("INCIDENT #") = False And TempString.Contains("Incident #") = False Then
                LogListBox.Items.Add("This email was not an incident")
                LogListBox.Items.Add("")
                ' Text plus 1 uses implicit numeric conversion, so 0 becomes 1 rather than 01.
                ' Mails that are not incidents are counted with the unknown senders, and Exit Sub
                ' skips storing while leaving ImportFailed False.
                UnknowSenderCountTextBox.Text = UnknowSenderCountTextBox.Text + 1
                Exit Sub
            End If
        Catch

        End Try

        'get dispatch date and dispatch time
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0
            ' Reading item 0 before the loop throws on an empty list; the catch then logs the
            ' error and returns.
            TempString = RawIncidentListBox.Items.Item(q)

            ' example SUBJECT: INCIDENT #600048 - TRSPRT/ACCIDENT REPORTED: 0953 Fri 08/18/17
            While TempString.Contains("REPORTED:") = False And TempString.Contains("Date/Time:") = False And q < RawLineCount - 1
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            j = TempString.Length()
            If j > 10 Then
                ' The time is the five characters that end just before the last colon on the line:
                ' with that colon at zero-based i, Mid(s, i - 4, 5) covers zero-based i - 5
                ' through i - 1.
                i = TempString.LastIndexOf(":")
                DispatchTime = Trim(Mid(TempString, i - 4, 5)).Trim()
                i = TempString.LastIndexOf("/")
                ' The date is eight characters around the last slash. With that slash at
                ' zero-based 16 in text holding 08/18/17 at positions 11 to 18, Mid(s, 12, 8)
                ' returns 08/18/17, which the implicit conversion to Date parses with the current
                ' culture.
                DispatchDate = Trim(Mid(TempString, i - 4, 8)).Trim()
                ' Round-tripping through ToShortDateString leaves a date with no time-of-day part.
                DispatchDate = DispatchDate.ToShortDateString()
                ' The enroute, on-scene and close dates start equal to the dispatch date; the unit
                ' run-time section may replace them later.
                EnrouteDate = DispatchDate
                OnsceneDate = DispatchDate
                CloseDate = DispatchDate
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING DISPATCH DATE & TIME" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            ' Returning here skips every later block and the database write, but ImportFailed
            ' stays False, so the message is still deleted.
            Exit Sub
        End Try

        ' get local incident number
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0
            TempString = RawIncidentListBox.Items.Item(q)
            ' example SUBJECT: INCIDENT #600048 - TRSPRT/ACCIDENT 
            While TempString.Contains("INCIDENT #") = False And TempString.Contains("Incident #") = False And q < RawLineCount - 1
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            Dim AgencyCode As String = AgencyCodeTextBox1.Text.ToUpper()
            ' A code of any length other than two stops parsing with a message box; this is
            ' reached only when the code has two or more characters.
            If AgencyCode.Length <> 2 Then
                LogListBox.Items.Add("AGENCY CODE CAN NOT BE BLANK")
                LogListBox.Items.Add("")
                MessageBox.Show("Your 2 letter Agency Code can not be blank", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            j = TempString.Length()
            ' The first occurrence of the code on the incident line anchors the number, so the
            ' code must not appear earlier on that line, for example inside the marker text.
            If j >= 7 And TempString.Contains(AgencyCode) Then
                i = TempString.IndexOf(AgencyCode)
                ' Takes nine characters starting two before the code, so the two year digits in
                ' front of it are included. For the line INCIDENT #17XY01234 with code XY at
                ' zero-based 12, Mid(s, 11, 9) gives 17XY01234. If the code sits at index 0 or 1
                ' the start falls below 1, Mid throws, and the catch logs the error.
                LocalIncidentNumber = Trim(Mid(TempString, i - 1, 9)).Trim()
            Else
                LogListBox.Items.Add("INCIDENT DOES NOT CONTAIN AGENCY CODE")
                LogListBox.Items.Add("")
                Exit Sub
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING LOCAL INCIDENT NUMBER" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Exit Sub
        End Try

        'reformatint the incident number to comply with state NFIRS
        Try
            ' Characters 1-2 of the local number are the year and characters 5 onward, up to six,
            ' the sequence; characters 3-4 hold the agency code and are dropped.
            Dim IncidentYear As String = Trim(Mid(LocalIncidentNumber, 1, 2)).Trim
            Dim SequenceNumber As String = Trim(Mid(LocalIncidentNumber, 5, 6)).Trim
            ' Each check pads a short sequence to five digits with leading zeros. After one check
            ' matches the length is five, so the later checks do not fire; an empty sequence stays
            ' empty.
            If SequenceNumber.Length = 5 Then
                SequenceNumber = SequenceNumber
            End If
            If SequenceNumber.Length = 4 Then
                SequenceNumber = "0" & SequenceNumber
            End If
            If SequenceNumber.Length = 3 Then
                SequenceNumber = "00" & SequenceNumber
            End If
            If SequenceNumber.Length = 2 Then
                SequenceNumber = "000" & SequenceNumber
            End If
            If SequenceNumber.Length = 1 Then
                SequenceNumber = "0000" & SequenceNumber
            End If
            Dim FullNfirsNumber As String = IncidentYear & SequenceNumber
            ' Continuing the example, year 17 and sequence 01234 give 1701234, to which the value
            ' of the offset control is added. A sequence that is not all digits makes CInt throw,
            ' and parsing stops.
            Me.IncidentNumber = CInt(FullNfirsNumber)
            ' add incedent offset
            Me.IncidentNumber = Me.IncidentNumber + NfirsIncidentNumberOffset.Value
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING LOCAL INCIDENT NUMBER" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Exit Sub
        End Try

        'get the address
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0
            TempString = RawIncidentListBox.Items.Item(q)
            ' Only the first line containing Address: is used; the address text is everything
            ' after the label, up to 75 characters.
            While TempString.Contains("Address:") = False And q < RawLineCount - 1
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            j = TempString.Length()
            If j > 10 Then
                i = TempString.IndexOf("Address:")
                ' Address: is eight characters long, so a Mid start of i + 9 is the first
                ' character after the label (zero-based i + 8).
                TempString = Trim(Mid(TempString, i + 9, 75)).Trim()
                j = TempString.Length()
                'if there is an apartment get it and remove it
                If j > 4 Then
                    If TempString.Contains(" APT ") Then
                        ' Apartment text follows the last APT token. For 12 OAK ST APT 3B, i
                        ' becomes the 1-based position of the space before APT; Apt takes up to
                        ' eight characters after APT, here 3B, and the address keeps the text
                        ' before it, 12 OAK ST.
                        i = TempString.LastIndexOf(" APT ") + 1
                        Apt = Trim(Mid(TempString, i + 4, 8)).Trim()
                        TempString = Trim(Mid(TempString, 1, i)).Trim()
                    End If
                    If TempString.Contains(" RM ") Then
                        ' The same cut is made for an RM token; if both APT and RM appear, the RM
                        ' value replaces Apt.
                        i = TempString.LastIndexOf(" RM ") + 1
                        Apt = Trim(Mid(TempString, i + 3, 8)).Trim()
                        TempString = Trim(Mid(TempString, 1, i)).Trim()
                    End If
                End If

                'if there is a ; remove it and put the rest in the name field
                j = TempString.Length()
                ' Text after the first semicolon, up to 20 characters, becomes BusinessName and is
                ' removed from the address; this happens only for addresses longer than ten
                ' characters.
                If j > 4 And TempString.Contains(";") Then
                    If j > 10 Then
                        i = TempString.IndexOf(";")
                        BusinessName = Trim(Mid(TempString, i + 2, 20)).Trim()
                        TempString = Trim(Mid(TempString, 1, i)).Trim()
                    End If
                End If
                ' remove Zone from address
                j = TempString.Length()
                ' Everything from Zone: onward is dropped.
                If j > 10 And TempString.Contains("Zone:") Then
                    i = TempString.IndexOf("Zone:")
                    TempString = Trim(Mid(TempString, 1, i)).Trim()
                End If
                'remove the cross streets from the address
                If TempString.Contains("&") Then
                    i = TempString.IndexOf("&")
                    ' For an intersection such as MAIN ST & OAK AVE, the ampersand is at
                    ' zero-based 8. StreetName becomes the first seven characters, MAIN ST,
                    ' CrossStreet becomes up to 25 characters after the ampersand, OAK AVE, and
                    ' there is no house number.
                    StreetName = Trim(Mid(TempString, 1, i - 1)).Trim()
                    CrossStreet = Trim(Mid(TempString, i + 2, 25)).Trim()
                    StreetNumber = ""
                    Direction = "2"
                Else
                    i = TempString.IndexOf(" ")
                    ' The house number is the text before the first space: for 123 MAIN ST, i is
                    ' 3, StreetNumber is 123 and StreetName is MAIN ST. A non-numeric first word
                    ' is cleared from StreetNumber and not added back to StreetName. With no space
                    ' at all IndexOf returns -1, Mid throws, and the catch logs an address error.
                    StreetNumber = Trim(Mid(TempString, 1, i)).Trim
                    StreetName = Trim(Mid(TempString, i + 1, 50)).Trim
                    CrossStreet = ""
                    Direction = "1"
                    If IsNumeric(StreetNumber) = False Then
                        StreetNumber = ""
                    End If
                End If

                ' Both abbreviations are expanded in the street and in the cross street; Replace
                ' matches them anywhere in the text.
                StreetName = StreetName.Replace("STRT", "STATE ROUTE")
                CrossStreet = CrossStreet.Replace("STRT", "STATE ROUTE")
                StreetName = StreetName.Replace("CORT", "COUNTY ROUTE")
                CrossStreet = CrossStreet.Replace("CORT", "COUNTY ROUTE")
                'check for PreFix in street name field
                If Mid(StreetName, 1, 2).Contains("N ") Then
                    ' One-letter prefixes are tested on the first two characters, then two-letter
                    ' prefixes on the first three. NE MAIN fails the N test because its second
                    ' character is E and is caught by the NE test. After a match, at most 20
                    ' characters of the remaining name are kept.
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

                j = StreetName.Length
                'check for suffix in street name
                If j >= 4 Then
                    ' Suffixes are read from the last two characters of the name. For MAIN ST NE,
                    ' j is 10, the last two characters are NE, and Mid(s, 1, 7) leaves MAIN ST.
                    If Mid(StreetName, j - 1, 2).Contains("NE") Then
                        StreetSuffix = "NE"
                        StreetName = Mid(StreetName, 1, j - 3).Trim
                    End If
                    If Mid(StreetName, j - 1, 2).Contains("NW") Then
                        StreetSuffix = "NW"
                        StreetName = Mid(StreetName, 1, j - 3).Trim
                    End If
                    If Mid(StreetName, j - 1, 2).Contains("SE") Then
                        StreetSuffix = "SE"
                        StreetName = Mid(StreetName, 1, j - 3).Trim
                    End If
                    If Mid(StreetName, j - 1, 2).Contains("SW") Then
                        StreetSuffix = "SW"
                        StreetName = Mid(StreetName, 1, j - 3).Trim
                    End If
                    ' A one-letter suffix needs a space before it: for OAK ST N the last two
                    ' characters are a space and N, and the first j - 2 characters, OAK ST, are
                    ' kept.
                    If Mid(StreetName, j - 1, 2).Contains(" N") Then
                        StreetSuffix = "N"
                        StreetName = Mid(StreetName, 1, j - 2).Trim
                    End If
                    If Mid(StreetName, j - 1, 2).Contains(" S") Then
                        StreetSuffix = "S"
                        StreetName = Mid(StreetName, 1, j - 2).Trim
                    End If
                    If Mid(StreetName, j - 1, 2).Contains(" E") Then
                        StreetSuffix = "E"
                        StreetName = Mid(StreetName, 1, j - 2).Trim
                    End If
                    If Mid(StreetName, j - 1, 2).Contains(" W") Then
                        StreetSuffix = "W"
                        StreetName = Mid(StreetName, 1, j - 2).Trim
                    End If


                    j = StreetName.Length
                    'check for street type
                    If j >= 4 Then
                        ' The street type is the last word when it is two to four characters long,
                        ' found by looking for a space three, four or five characters from the
                        ' end. For MAIN ST, j is 7 and character 5 is a space, so StreetType
                        ' becomes ST and StreetName MAIN. For ELM AVE the space is at character 4,
                        ' giving AVE and ELM.
                        If Mid(StreetName, j - 2, 1).Contains(" ") Then
                            StreetType = Mid(StreetName, j - 1, 2).Trim
                            ' A numeric last word, as in a route number, stays in StreetName; the
                            ' numeric StreetType itself is cleared after this block.
                            If IsNumeric(StreetType) = False Then
                                StreetName = Mid(StreetName, 1, j - 3).Trim
                            End If
                        ElseIf Mid(StreetName, j - 3, 1).Contains(" ") Then
                            StreetType = Mid(StreetName, j - 2, 3).Trim
                            If IsNumeric(StreetType) = False Then
                                StreetName = Mid(StreetName, 1, j - 4).Trim
                            End If
                        ElseIf Mid(StreetName, j - 4, 1).Contains(" ") Then
                            StreetType = Mid(StreetName, j - 3, 4).Trim
                            If IsNumeric(StreetType) = False Then
                                StreetName = Mid(StreetName, 1, j - 5).Trim
                            End If
                        End If

                    End If
                End If

                'a numeric street type is not a street type
                If IsNumeric(StreetType) Then
                    StreetType = ""
                End If
            End If
        Catch ex As Exception
            ' Address errors are logged but parsing continues, so the address fields may be left
            ' partly filled.
            LogListBox.Items.Add("ERROR READING INCIDENT ADDRESS" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        'get the municipality
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0
            TempString = RawIncidentListBox.Items.Item(q)
            While TempString.Contains("City:") = False And q < RawLineCount - 1
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            j = TempString.Length()
            ' The city is everything after the first colon on the City: line, up to 20 characters,
            ' taken only when the line is longer than eight characters.
            If j > 8 Then
                i = TempString.IndexOf(":")
                Municipality = Trim(Mid(TempString, i + 2, 20)).Trim()
            End If
            ' One town name is rewritten to another before the ZIP lookup, so LookupZipCode
            ' searches with the rewritten name.
            Municipality = Municipality.Replace("SCRIBA", "OSWEGO")
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING MANICIPALITY" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Me.Cursor = Cursors.Default
        End Try

        'get the description
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0
            TempString = RawIncidentListBox.Items.Item(q)
            While TempString.Contains("Nature:") = False And q < RawLineCount - 1
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            j = TempString.Length()
            If j > 10 Then
                i = TempString.IndexOf(":")
                ' Nature: and the later Nature Description: are separate labels; here the text
                ' after the first colon, up to 50 characters, becomes Description.
                Description = Trim(Mid(TempString, i + 2, 50)).Trim()
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT DESCRIPTION" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try


        'get the description
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0
            TempString = RawIncidentListBox.Items.Item(q)
            While TempString.Contains("Nature Description:") = False And q < RawLineCount - 1
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            j = TempString.Length()
            If j > 10 Then
                i = TempString.IndexOf(":")
                ' This block runs after the Nature: block, so whenever the line found here is
                ' longer than ten characters its text replaces Description.
                Description = Trim(Mid(TempString, i + 2, 50)).Trim()
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT DESCRIPTION" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        ' A BusinessName containing this name replaces all parsed address fields with one fixed
        ' location. Any other business text is discarded, so BusinessName keeps a value only for
        ' that match.
        If BusinessName.Contains("NOVELIS") Then
            StreetNumber = "448"
            StreetName = "COUNTY ROUTE 1A"
            Municipality = "OSWEGO"
            State = "NY"
            ZipCode = "13126"
            StreetType = ""
            StreetPrefix = ""
            StreetSuffix = ""
            CrossStreet = ""
            Direction = "1"
        Else
            BusinessName = ""
        End If

        'get caller name
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0
            TempString = RawIncidentListBox.Items.Item(q)
            ' Unlike the searches above, this loop may read the last line too, because it runs
            ' while q is below RawLineCount.
            While TempString.Contains("Complainant Name:") = False And q < RawLineCount
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            j = TempString.Length()
            If j > 10 Then
                i = TempString.IndexOf(":")
                ' Up to 25 characters after the first colon. The caller fields are shown in
                ' IncidentListBox, while UpdateDatabase writes empty strings for them.
                CallerName = Trim(Mid(TempString, i + 2, 25)).Trim()
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING CALLER NAME" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        'gets the caller phone number
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0
            TempString = RawIncidentListBox.Items.Item(q)
            While TempString.Contains("Complainant Phone:") = False And q < RawLineCount
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            j = TempString.Length()
            If j > 10 Then
                i = TempString.IndexOf(":")
                ' Up to 14 characters after the first colon.
                CallerPhone = Trim(Mid(TempString, i + 2, 14)).Trim()
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING CALLER NUMBER" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        'get the incident times
        Try
            ' Apparatus names come from a comma-separated list. The entries are not trimmed, so a
            ' space after a comma becomes part of the name and must also appear at the start of
            ' the run-time line.
            Dim UnitList() As String = Split(ApparatusTextBox.Text, ",")
            q = 0
            TempString = ""
            j = 0
            i = 0
            TempString = RawIncidentListBox.Items.Item(q)
            'get to the time data
            While TempString.Contains("Unit RunTimes") = False And q < RawLineCount - 1
                ' When the header is reached inside this loop, q ends one past it, so the scan
                ' below starts on the following line; if the header is missing, only the last line
                ' is scanned.
                TempString = RawIncidentListBox.Items.Item(q)
                q = q + 1
            End While

            ' Each line is tested against every unit. A line counts only when it starts with a
            ' listed unit name and carries one of the status words DISP, RESP or ENRT, ARRVD, or
            ' CLEAR.
            While q < RawLineCount
                TempString = RawIncidentListBox.Items.Item(q)
                'Find dispatch time
                Try
                    For Each listitem As String In UnitList
                        If Mid(TempString, 1, listitem.Length) = listitem And TempString.Contains("DISP") Then
                            i = TempString.IndexOf(":")
                            ' The time is six characters starting three before the first colon,
                            ' and the date is nine characters starting three before the first
                            ' slash. For E1 DISP 08/18/17 09:53 these give 09:53 and 08/18/17 once
                            ' trimmed. A later DISP line for any listed unit replaces both values.
                            DispatchTime = Trim(Mid(TempString, i - 2, 6)).Trim()
                            i = TempString.IndexOf("/")
                            DispatchDate = Trim(Mid(TempString, i - 2, 9)).Trim()
                            DispatchDate = DispatchDate.ToShortDateString()
                        End If
                    Next
                    ' Until a later status supplies its own time, the other dates follow the
                    ' dispatch date; this is rechecked on every scanned line.
                    If EnrouteTime = "" Then EnrouteDate = DispatchDate
                    If OnsceneTime = "" Then OnsceneDate = DispatchDate
                    If CloseTime = "" Then CloseDate = DispatchDate
                Catch

                End Try

                Try
                    'Find Enroute date and time
                    For Each listitem As String In UnitList
                        If Mid(TempString, 1, listitem.Length) = listitem And (TempString.Contains("RESP") Or TempString.Contains("ENRT")) Then
                            i = TempString.IndexOf(":")
                            'get the first enroute time reported
                            If EnrouteTime > Trim(Mid(TempString, i - 2, 6)).Trim() Or EnrouteTime = "" Then
                                EnrouteTime = Trim(Mid(TempString, i - 2, 6)).Trim()
                            End If
                            i = TempString.IndexOf("/")
                            EnrouteDate = Trim(Mid(TempString, i - 2, 9)).Trim()
                            EnrouteDate = EnrouteDate.ToShortDateString()
                        End If
                    Next
                Catch
                    ' A parse failure falls back along a chain: enroute to the dispatch date,
                    ' on-scene to the enroute date, and close to the on-scene date.
                    EnrouteDate = DispatchDate
                End Try

                Try
                    'Find Onscene date and time
                    For Each listitem As String In UnitList
                        If Mid(TempString, 1, listitem.Length) = listitem And TempString.Contains("ARRVD") Then
                            i = TempString.IndexOf(":")
                            'get the first Onscene time reported
                            If OnsceneTime > Trim(Mid(TempString, i - 2, 6)).Trim() Or OnsceneTime = "" Then
                                OnsceneTime = Trim(Mid(TempString, i - 2, 6)).Trim()
                            End If
                            i = TempString.IndexOf("/")
                            OnsceneDate = Trim(Mid(TempString, i - 2, 9)).Trim()
                            OnsceneDate = OnsceneDate.ToShortDateString()
                        End If
                    Next
                Catch
                    OnsceneDate = EnrouteDate
                End Try

                Try
                    'Find close date and time
                    For Each listitem As String In UnitList
                        If Mid(TempString, 1, listitem.Length) = listitem And TempString.Contains("CLEAR") Then
                            i = TempString.IndexOf(":")
                            'get the last close time reported
                            If CloseTime < Trim(Mid(TempString, i - 2, 6)).Trim() Or CloseTime = "" Then
                                CloseTime = Trim(Mid(TempString, i - 2, 6)).Trim()
                            End If
                            i = TempString.IndexOf("/")
                            CloseDate = Trim(Mid(TempString, i - 2, 9)).Trim()
                            CloseDate = CloseDate.ToShortDateString()
                        End If
                    Next
                Catch
                    CloseDate = OnsceneDate
                End Try
                q = q + 1
            End While

        Catch ex As Exception
            LogListBox.Items.Add(Now() & " " & " ERROR READING TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        'read naritive
        Try
            q = 0
            TempString = ""
            j = 0
            i = 0

            TempString = RawIncidentListBox.Items.Item(q)
            'write each line to the naritive
            While q < RawLineCount
                TempString = RawIncidentListBox.Items.Item(q)
                ' Every raw line, including headers and the run-time table, is trimmed and
                ' appended with CRLF; Naritive was cleared at the start, so it holds only this
                ' message.
                Naritive = Naritive & Trim(TempString) & vbCrLf
                q = q + 1
            End While

        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT NOTES" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try
        ' The ZIP lookup runs before the display so that IncidentListBox shows the looked-up ZIP,
        ' and storing runs last so that it uses every parsed field.
        LookupZipCode()
        PopulateIncidentListBox()
        CheckIfIncidentExists()
    End Sub

    ''' <summary>
    ''' Looks up State and ZipCode for the parsed city among the current customer's City_ZipCodeList
    ''' rows. Cities shorter than two characters skip the query. Any error is swallowed and leaves
    ''' State and ZipCode as they were.
    ''' </summary>
    Private Sub LookupZipCode()
        Try
            If Municipality.Length >= 2 Then
                Dim DbConnection As New MySqlConnection(MysqlDatabaseConnectionString)
                Dim DbCommand As MySqlCommand
                Dim DbDataReader As MySqlDataReader
                DbConnection.Open()
                Dim Query As String
                ' Both values are passed as parameters, so the city text is never spliced into the
                ' SQL.
                Query = "SELECT State, ZipCode FROM City_ZipCodeList WHERE Customers_CustomerID = @CustomerID AND City_ZipCodeList.City = @City"
                DbCommand = New MySqlCommand(Query, DbConnection)
                DbCommand.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
                DbCommand.Parameters.AddWithValue("@City", Municipality)
                DbDataReader = DbCommand.ExecuteReader(CommandBehavior.CloseConnection)
                ' When several rows match, the loop leaves the last row's values in place.
                If DbDataReader.HasRows Then
                    While DbDataReader.Read
                        State = DbDataReader.Item("State").ToString
                        ZipCode = DbDataReader.Item("ZipCode").ToString
                    End While
                End If
                DbDataReader.Close()
                DbConnection.Close()
                DbCommand.Dispose()
                DbConnection.Dispose()
            End If
        Catch ex As Exception
            ' Municipality not found..do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Looks for an Incidents row with this NFIRS number for the customer. A match routes to
    ''' UpdateIncidentTimes; otherwise UpdateDatabase inserts a new row. The reader and connection
    ''' are closed first, so the called method opens its own connection. An error here marks the
    ''' import failed, which keeps the message.
    ''' </summary>
    Private Sub CheckIfIncidentExists()
        Try
            Dim DbConnection As New MySqlConnection(MysqlDatabaseConnectionString)
            Dim DbCommand As MySqlCommand
            Dim DbDataReader As MySqlDataReader
            DbConnection.Open()
            Dim Query As String
            Query = "SELECT IncidentID FROM Incidents WHERE IncidentNFIRS = @IncidentNFIRS AND Customers_CustomerID = @CustomerID"
            DbCommand = New MySqlCommand(Query, DbConnection)
            ' The number is sent as text; if several rows match, the last IncidentID read is kept.
            DbCommand.Parameters.AddWithValue("@IncidentNFIRS", CStr(IncidentNumber))
            DbCommand.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            DbDataReader = DbCommand.ExecuteReader(CommandBehavior.CloseConnection)
            If DbDataReader.HasRows Then
                While DbDataReader.Read
                    GlobalIncidentID = DbDataReader.Item("IncidentID").ToString
                End While
                DbDataReader.Close()
                DbConnection.Close()
                DbCommand.Dispose()
                DbConnection.Dispose()
                UpdateIncidentTimes()
            Else
                DbDataReader.Close()
                DbConnection.Close()
                DbCommand.Dispose()
                DbConnection.Dispose()
                UpdateDatabase()
            End If

        Catch ex As Exception
            LogListBox.Items.Add("ERROR Checking if incident exists" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            ImportFailed = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Appends one labelled line per parsed field to IncidentListBox, a block per message ended by
    ''' a blank line, and logs the local number as imported. This runs before the database write, so
    ''' the log says imported even if storing then fails.
    ''' </summary>
    Private Sub PopulateIncidentListBox()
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
            ' Concatenating a Date uses the current culture's format; a date that was never parsed
            ' shows as 1/1/0001 in that format.
            IncidentListBox.Items.Add("Dispatch: " & DispatchDate & "  " & DispatchTime)
            IncidentListBox.Items.Add("Enroute: " & EnrouteDate & "  " & EnrouteTime)
            IncidentListBox.Items.Add("Onscene: " & OnsceneDate & "  " & OnsceneTime)
            IncidentListBox.Items.Add("Close: " & CloseDate & "  " & CloseTime)

            IncidentListBox.Items.Add("")
            LogListBox.Items.Add("Incident " & LocalIncidentNumber & " Imported")
            Me.Refresh()
        Catch
            ' do nothing for now
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a complete Incidents row for a new incident. Dates go in as DATE parameters and
    ''' times as text, both state columns get a fixed value, and the caller columns get empty
    ''' strings. Any failure sets ImportFailed, so the mail loop leaves the message on the server.
    ''' </summary>
    Private Sub UpdateDatabase()
        Try
            If DuplicateIncident = True Then
                LogListBox.Items.Add("Duplicate Incident NOT imported")
                LogListBox.Items.Add("")
                Exit Sub
            End If
            Dim DbConnection As New MySqlConnection(MysqlDatabaseConnectionString)
            Dim Query As String
            Query = "INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, LocalIncidentNumber, DispatchDateNFIRS, DispatchTimeNFIRS, EnrouteDateNFIRS, EnrouteTimeNFIRS, OnSceneDateNFIRS, OnsceneTimeNFIRS, CloseDateNFIRS, CloseTimeNFIRS, LocNumberPost, LocPrefix, LocStreetName, LocSuffix, LocStreetType, LocCrossStreet, IncidentDescription, Name, Phone, City, State, ZipCode, Appartment, RipAndRun, Direction, MyFDIDNumber, MyState) VALUES " & _
                      " (@Customers_CustomerID, @IncidentNFIRS, @LocalIncidentNumber, @DispatchDate, @DispatchTime, @EnrouteDate, @EnrouteTime , @OnSceneDate, @OnsceneTime, @CloseDate, @CloseTime, @StreetNumber, @StreetPrefix, @StreetName, @StreetSuffix, @StreetType, @CrossStreet, @IncidentDescription, @CallerName, @CallerPhoneNumber, @City, @State, @ZipCode, @Appartment, @RipAndRun, @Direction, @MyFDIDNumber, @MyState)"
            Dim DbCommand As New MySqlCommand(Query, DbConnection)
            DbCommand.Parameters.Add("@Customers_CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
            ' IncidentNumber is an Integer bound to a VarChar parameter, matching the text value
            ' used by the lookup in CheckIfIncidentExists.
            DbCommand.Parameters.Add("@IncidentNFIRS", MySqlDbType.VarChar).Value = IncidentNumber
            DbCommand.Parameters.Add("@LocalIncidentNumber", MySqlDbType.VarChar).Value = LocalIncidentNumber
            DbCommand.Parameters.Add("@DispatchDate", MySqlDbType.Date).Value = DispatchDate
            DbCommand.Parameters.Add("@DispatchTime", MySqlDbType.VarChar).Value = DispatchTime
            DbCommand.Parameters.Add("@EnrouteDate", MySqlDbType.Date).Value = EnrouteDate
            DbCommand.Parameters.Add("@EnrouteTime", MySqlDbType.VarChar).Value = EnrouteTime
            DbCommand.Parameters.Add("@OnsceneDate", MySqlDbType.Date).Value = OnsceneDate
            DbCommand.Parameters.Add("@OnsceneTime", MySqlDbType.VarChar).Value = OnsceneTime
            DbCommand.Parameters.Add("@CloseDate", MySqlDbType.Date).Value = CloseDate
            DbCommand.Parameters.Add("@CloseTime", MySqlDbType.VarChar).Value = CloseTime
            DbCommand.Parameters.Add("@StreetNumber", MySqlDbType.VarChar).Value = StreetNumber
            DbCommand.Parameters.Add("@StreetPrefix", MySqlDbType.VarChar).Value = StreetPrefix
            DbCommand.Parameters.Add("@StreetName", MySqlDbType.VarChar).Value = StreetName
            DbCommand.Parameters.Add("@StreetSuffix", MySqlDbType.VarChar).Value = StreetSuffix
            DbCommand.Parameters.Add("@StreetType", MySqlDbType.VarChar).Value = StreetType
            DbCommand.Parameters.Add("@CrossStreet", MySqlDbType.VarChar).Value = CrossStreet
            DbCommand.Parameters.Add("@IncidentDescription", MySqlDbType.VarChar).Value = Description
            DbCommand.Parameters.Add("@CallerName", MySqlDbType.VarChar).Value = ""
            DbCommand.Parameters.Add("@CallerPhoneNumber", MySqlDbType.VarChar).Value = ""
            DbCommand.Parameters.Add("@City", MySqlDbType.VarChar).Value = Municipality
            DbCommand.Parameters.Add("@State", MySqlDbType.VarChar).Value = "NY"
            DbCommand.Parameters.Add("@ZipCode", MySqlDbType.VarChar).Value = ZipCode
            DbCommand.Parameters.Add("@Appartment", MySqlDbType.VarChar).Value = Apt
            ' Naritive can span many lines, hence the LongText type.
            DbCommand.Parameters.Add("@RipAndRun", MySqlDbType.LongText).Value = Naritive
            DbCommand.Parameters.Add("@Direction", MySqlDbType.VarChar).Value = Direction
            DbCommand.Parameters.Add("@MyFDIDNumber", MySqlDbType.VarChar).Value = DepartmentFDID
            DbCommand.Parameters.Add("@MyState", MySqlDbType.VarChar).Value = "NY"
            DbConnection.Open()
            ' The connection is opened only after every parameter is set and is closed right after
            ' the single statement.
            DbCommand.ExecuteNonQuery()
            DbConnection.Close()
            LogListBox.Items.Add("Database updated successfully")
            LogListBox.Items.Add("")
        Catch ex As Exception
            LogListBox.Items.Add("DATABASE WRITE ERROR " & vbCr & ex.Message)
            LogListBox.Items.Add("")
            ImportFailed = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' For an incident already stored, rewrites only the four date and time pairs, the description
    ''' and the message text, leaving the address and caller columns as first inserted. The WHERE
    ''' clause matches both IncidentID and customer, so an ID belonging to another customer updates
    ''' nothing.
    ''' </summary>
    Private Sub UpdateIncidentTimes()
        Try
            Dim DbConnection As New MySqlConnection(MysqlDatabaseConnectionString)
            Dim Query As String
            Query = "UPDATE Incidents SET DispatchDateNFIRS=@DispatchDate, DispatchTimeNFIRS=@DispatchTime,  EnrouteDateNFIRS=@EnrouteDate, EnrouteTimeNFIRS=@EnrouteTime, OnSceneDateNFIRS=@OnsceneDate, OnsceneTimeNFIRS=@OnsceneTime, CloseDateNFIRS=@CloseDate, CloseTimeNFIRS=@CloseTime, IncidentDescription=@IncidentDescription, RipAndRun=@RipAndRun WHERE IncidentID = @IncidentID AND Customers_CustomerID = @CustomerID"
            Dim DbCommand As New MySqlCommand(Query, DbConnection)
            DbCommand.Parameters.Add("@DispatchDate", MySqlDbType.Date).Value = DispatchDate
            DbCommand.Parameters.Add("@DispatchTime", MySqlDbType.VarChar).Value = DispatchTime
            DbCommand.Parameters.Add("@EnrouteDate", MySqlDbType.Date).Value = EnrouteDate
            DbCommand.Parameters.Add("@EnrouteTime", MySqlDbType.VarChar).Value = EnrouteTime
            DbCommand.Parameters.Add("@OnsceneDate", MySqlDbType.Date).Value = OnsceneDate
            DbCommand.Parameters.Add("@OnsceneTime", MySqlDbType.VarChar).Value = OnsceneTime
            DbCommand.Parameters.Add("@CloseDate", MySqlDbType.Date).Value = CloseDate
            DbCommand.Parameters.Add("@CloseTime", MySqlDbType.VarChar).Value = CloseTime
            DbCommand.Parameters.Add("@IncidentDescription", MySqlDbType.VarChar).Value = Description
            DbCommand.Parameters.Add("@RipAndRun", MySqlDbType.LongText).Value = Naritive
            DbCommand.Parameters.AddWithValue("@IncidentID", GlobalIncidentID)
            DbCommand.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            DbConnection.Open()
            DbCommand.ExecuteNonQuery()
            DbConnection.Close()
            LogListBox.Items.Add("Times updated successfully")
            LogListBox.Items.Add("")
        Catch ex As Exception
            LogListBox.Items.Add("DATABASE WRITE ERROR TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            ImportFailed = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' After load, typing Admin into this box swaps the buttons the same way the load handler does
    ''' for SubjectLineFilterTextBox; any other text restores mail import.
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
            ' do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Re-parses the last saved message file without contacting the mail server. No message is
    ''' deleted here, so ImportFailed has no effect on this path.
    ''' </summary>
    Private Sub ParseIncidentButton_Click(sender As Object, e As EventArgs) Handles ParseIncidentButton.Click
        Try
            'clear the messages
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()
            Refresh()

            ReadIncident()
            ' The handle check limits the refresh to an attendance form that has already been
            ' shown.
            If frmAddIncidentAttendanceProxReader.IsHandleCreated Then
                frmAddIncidentAttendanceProxReader.RefreshIncidentList()
            End If
        Catch
            ' do nothing
        End Try

    End Sub

    ''' <summary>
    ''' On closing, the attendance form is re-enabled, shown and refreshed so that it lists the
    ''' incidents imported here.
    ''' </summary>
    Private Sub frmOswego_Importer_Closing(sender As Object, e As EventArgs) Handles Me.Closing
        Try
            If frmAddIncidentAttendanceProxReader.IsHandleCreated Then
                frmAddIncidentAttendanceProxReader.Enabled = True
                frmAddIncidentAttendanceProxReader.Show()
                frmAddIncidentAttendanceProxReader.RefreshIncidentList()
            End If
        Catch
            ' do nothing'
        End Try
    End Sub
    ''' <summary>
    ''' Disposing on FormClosed releases the form and its controls.
    ''' </summary>
    Private Sub frm_Close(sender As Object, e As EventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class
