' Downloads dispatch e-mails from a POP3 or IMAP mailbox with MailBee, turns each accepted message
' into an incident, and writes it to the MySQL Incidents table for the current customer. For each
' message that passes the sender and subject filters, GetMailButton_Click writes the plain-text
' body to a data file. ReadIncident loads that file line by line into RawIncidentListBox, and
' ParseFireIncident and/or ParseEMSIncident pull the incident number, dispatch date, address,
' description, unit times and full text from those lines. The parsers leave their results in the
' form's shared fields, which LookupZipCode, PopulateIncidentListBox and CheckIfIncidentExists
' then read in that order; CheckIfIncidentExists either updates the times on a matching row or
' inserts a new one. The parse button runs the same pipeline on the file already on disk without
' contacting the mail server.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports MailBee
Imports MailBee.Global
Imports MailBee.ImapMail
Imports MailBee.Pop3Mail
Imports MailBee.Mime


''' <summary>
''' Holds one parsed incident at a time in its fields. Each parser clears nearly all of them before
''' it starts, so only fields the parsers never reset, such as State, Apt and GlobalIncidentID, can
''' carry a value over from an earlier message.
''' </summary>
Public Class frmTompkins_Importer

    Friend ApplicationPath As String = Application.StartupPath
    ''' <summary>
    ''' These three values are copied from MainMenu by the field initializers when this form
    ''' instance is created, so later changes in MainMenu are not seen until a new instance is made.
    ''' </summary>
    Friend GlobalCustomerID As String = MainMenu.GlobalCustomerID
    Friend DepartmentFDID As String = MainMenu.DepartmentFDID
    Friend MysqlDatabaseConnectionString As String = MainMenu.MySqlDatabaseConnectionString
    ''' <summary>
    ''' A single scratch file shared by the mail loop and ReadIncident. Each accepted message
    ''' overwrites it, and the parse button reads whatever it last held.
    ''' </summary>
    Friend MessageFilePath As String = ApplicationPath & "\Data\Incident_Message.txt"
    ''' <summary>
    ''' Every attachment of every accepted message is saved to this one path with overwrite on, so
    ''' the file holds only the last attachment saved.
    ''' </summary>
    Friend AttachmentFilePath As String = ApplicationPath & "\Data\Incident_Attachment.txt"

    ''' <summary>
    ''' Set only by CheckIfIncidentExists from a matching row and read only by UpdateIncidentTimes,
    ''' which it calls straight after, so the value is never stale when it is used even though it is
    ''' not cleared.
    ''' </summary>
    Friend GlobalIncidentID As String = String.Empty
    ''' <summary>
    ''' Numeric key built from the year and sequence parts of the local number plus an offset, e.g.
    ''' 1800123 before the offset; it is stored as IncidentNFIRS and used to find an existing row.
    ''' </summary>
    Friend IncidentNumber As Integer = 0
    ''' <summary>
    ''' Text cut from the incident line starting at the Fire or EMS ID text, e.g. F18-00123; it is
    ''' shown, logged and inserted, but the existing-row lookup uses IncidentNumber instead.
    ''' </summary>
    Friend LocalIncidentNumber As String = String.Empty
    Friend DispatchDate As Date
    ''' <summary>
    ''' The four stage times hold text such as 10:22 cut around the first colon of a unit line. They
    ''' are compared as strings, which puts them in time order only when hours have two digits.
    ''' </summary>
    Friend DispatchTime As String = String.Empty
    Friend EnrouteDate As Date
    Friend EnrouteTime As String = String.Empty
    Friend OnsceneDate As Date
    Friend OnsceneTime As String = String.Empty
    Friend CloseDate As Date
    Friend CloseTime As String = String.Empty
    ''' <summary>
    ''' Taken from the text after the last ';' of the address and used as the City key for the zip
    ''' lookup. It starts as Nothing, so LookupZipCode relies on a parser having reset it to an
    ''' empty string first.
    ''' </summary>
    Friend Municipality As String
    ''' <summary>
    ''' Only LookupZipCode sets this and no parser resets it, so a message whose municipality finds
    ''' no row keeps the State of the previous message.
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
    ''' Whole message text, one trimmed line per row ending in CRLF, stored in the RipAndRun column
    ''' by both the insert and the update.
    ''' </summary>
    Friend Naritive As String = String.Empty
    ''' <summary>
    ''' Reset to "1" by both parsers and written unchanged by the insert.
    ''' </summary>
    Friend Direction As String = String.Empty
    Friend MaxIncidentNumber As Integer = 0
    Friend DispatchDateFilter As Date = Today
    Friend CloseDateFilter As Date = Today
    ''' <summary>
    ''' When True, UpdateDatabase logs and skips the insert; the update path through
    ''' UpdateIncidentTimes does not look at it.
    ''' </summary>
    Friend DuplicateIncident As Boolean = False


    ''' <summary>
    ''' Clears the three lists, loads the FireStation rows for the customer, picks which action
    ''' button is visible from the subject filter text, and finally probes the database. An error in
    ''' any step shows a message box and skips the steps after it, including the probe.
    ''' </summary>
    Private Sub frmTompkins_Importer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()

            'Activates MAILBEE object libraries
            MailBee.Global.LicenseKey = "YOUR-MAILBEE-LICENSE-KEY"
            ' Fills the bound FireStation table of the designer dataset, filtered by the customer
            ' ID copied from MainMenu.
            FireStationTableAdapter.Fill(DataDemonDataSet.FireStation, GlobalCustomerID)

            'Hide or show import/parse button based on subject of filter
            GetMailButton.Visible = True
            ' Subject filter text exactly equal to "Admin" switches the form to parse-only mode:
            ' the mail button is hidden and the parse button, which re-reads the saved message
            ' file, is shown.
            If SubjectFilterTextBox.Text = "Admin" Then
                GetMailButton.Visible = False
                ParseIncidentButton.Visible = True
            Else
                GetMailButton.Visible = True
                ParseIncidentButton.Visible = False
            End If


            TestDatabaseConnection()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Opens and closes a throwaway connection as a probe. The mail button is disabled first and
    ''' enabled again only after Open succeeds, so a failed probe leaves it disabled and shows the
    ''' driver's error text.
    ''' </summary>
    Private Sub TestDatabaseConnection()
        Try
            GetMailButton.Enabled = False
            Dim testconnection As New MySqlConnection(MysqlDatabaseConnectionString)
            testconnection.Open()
            testconnection.Close()
            testconnection.Dispose()
            LogListBox.Items.Add("Database Connection Successful")
            GetMailButton.Enabled = True
            Refresh()
        Catch ex As Exception
            LogListBox.Items.Add("Database Connection Failed")
            MessageBox.Show(ex.Message, "Database Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Runs one import pass over the mailbox. It connects, walks at most the first 25 messages by
    ''' number, and for each one either saves, parses and stores it or rejects it; both paths delete
    ''' the message, so a message whose parse fails is removed too. Any exception outside the inner
    ''' Try blocks ends the whole pass, logs ERROR and restores the cursor.
    ''' </summary>
    Private Sub GetMailButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetMailButton.Click
        Try
            'Check for network connection
            If My.Computer.Network.IsAvailable = False Then
                MessageBox.Show("Network Connection Failure", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            'Clear listboxes and textboxes
            Cursor = Cursors.WaitCursor
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()
            ' The Integer is converted to the text "0" by VB on assignment.
            NumberOfProcessedTextBox.Text = 0
            UnknowSenderCountTextBox.Text = 0

            LogListBox.Items.Add("Import Started")
            Refresh()

            'Start Import Code
            LogListBox.Items.Add("Connecting to mail server........")
            Refresh()
            ' Both clients are created up front, but only the one that matches ServerType
            ' connects; the other is left unused for this pass.
            Dim pop3 As Pop3 = New MailBee.Pop3Mail.Pop3
            Dim imap As Imap = New ImapMail.Imap
            Dim HostName As String = PopHostTextBox.Text
            Dim UserName As String = UserNameTextBox.Text
            Dim PassWord As String = PasswordTextBox.Text
            Dim AcceptFromEmail As String = AcceptEmailFromTextBox.Text
            Dim SubjectFilter As String = SubjectLineFilterTextBox.Text
            ' The port comes from the numeric box as a decimal and is converted to Int32 for the
            ' connect calls.
            Dim HostPort As Integer = Convert.ToInt32(popPortNumber.Value)
            Dim MessageFrom As String = String.Empty
            Dim MessageTo As String = String.Empty
            Dim MessageSubject As String = String.Empty
            Dim ProcessedCount As Integer = 0
            Dim UnknownSenderCount As Integer = 0
            Dim emailCount As Integer = 0
            ' Cap on messages handled per pass. It is lowered to the inbox count when fewer are
            ' waiting, so a mailbox with 40 messages needs two passes, 25 and then 15, and one
            ' with 7 processes all 7.
            Dim emailCountMax As Integer = 25
            ' POP and IMAP share this log file, and Log.Clear empties it at the start of each
            ' pass, so it only ever shows the latest session.
            Dim LogPath As String = ApplicationPath & "\Data\POP_log.txt"
            Dim ServerType As String = "POP"

            ' Any host name containing "imap" in any letter case selects IMAP; every other host
            ' name, including one that names neither protocol, is treated as POP.
            If HostName.ToUpper.Contains("IMAP") Then ServerType = "IMAP"

            'POP mailbox
            If ServerType = "POP" Then
                pop3.Log.Enabled = True
                pop3.Log.Filename = LogPath
                pop3.Log.DisableOnException = True
                pop3.Log.Clear()

                Cursor = Cursors.WaitCursor
                pop3.Connect(HostName, HostPort, False)
                pop3.Login(UserName, PassWord, AuthenticationMethods.Auto)
                ' The message count is read once. POP3 removes messages marked with DeleteMessage
                ' only when the session ends, so numbers 1 to N stay valid for the whole loop even
                ' as messages are marked.
                emailCount = pop3.InboxMessageCount
                InboxCountTextBox.Text = emailCount.ToString
                LogListBox.Items.Add("Connection Successful")
                LogListBox.Items.Add("")
                Refresh()

                If emailCount > 0 Then
                    ' Example: 12 waiting gives a loop of 1 to 12; 60 waiting keeps the cap, so
                    ' messages 26 to 60 wait for later passes.
                    If emailCount <= emailCountMax Then emailCountMax = emailCount
                    For jj As Integer = 1 To emailCountMax
                        ' Each of these three reads downloads the header of message jj again from
                        ' the server before taking one field.
                        MessageFrom = pop3.DownloadMessageHeader(jj).From.Email.Trim
                        MessageTo = pop3.DownloadMessageHeader(jj).To.AsString.Trim
                        MessageSubject = pop3.DownloadMessageHeader(jj).Subject.Trim
                        LogListBox.Items.Add("From: " & MessageFrom)
                        LogListBox.Items.Add("Subject: " & MessageSubject)
                        ' The sender must equal the accepted address exactly unless that box is
                        ' empty, while the subject only has to contain the filter text, and an
                        ' empty filter accepts every subject. For example, the filter Dispatch
                        ' accepts the subject CAD Dispatch 123.
                        If MessageFrom = AcceptFromEmail Or (AcceptFromEmail = "") Then
                            If MessageSubject.Contains(SubjectFilter) Or (SubjectFilter = "") Then
                                Dim ObjMessage = pop3.DownloadEntireMessage(jj)
                                ' Builds a plain-text body from the HTML part so HTML-only
                                ' messages still reach the parsers as text lines.
                                ObjMessage.MakePlainBodyFromHtmlBody()
                                Dim MessageBody As String = ObjMessage.bodyPlainText.ToString

                                Try
                                    ' File.Create returns an open stream, so it is disposed at
                                    ' once to release the file before FileOpen opens it.
                                    If Not File.Exists(MessageFilePath) Then
                                        File.Create(MessageFilePath).Dispose()
                                    End If
                                    ' Output mode truncates the file, so it holds only the current
                                    ' message. File number 3 is opened and closed within this
                                    ' block so the next message can reuse it.
                                    FileOpen(3, MessageFilePath, OpenMode.Output)
                                    PrintLine(3, MessageBody)
                                    FileClose(3)
                                Catch ex As Exception
                                    ' A save failure is only logged; ReadIncident still runs, so
                                    ' the parse may see an earlier message's text or an emptied
                                    ' file.
                                    LogListBox.Items.Add("FAILURE TO SAVE MSG BODY" & vbCr & ex.Message)
                                End Try


                                Try
                                    If Not File.Exists(AttachmentFilePath) Then
                                        File.Create(AttachmentFilePath).Dispose()
                                    End If

                                    ' Attachments play no part in the parse; a failure here is
                                    ' logged and the message is still parsed and deleted.
                                    If ObjMessage.HasAttachments Then
                                        For Each attach As MailBee.Mime.Attachment In ObjMessage.attachments
                                            'Save the attachment
                                            attach.Save(AttachmentFilePath, True)
                                        Next
                                    End If
                                Catch ex As Exception
                                    LogListBox.Items.Add("FAILURE TO DOWNLOAD ATTACHMENTS" & vbCr & ex.Message)
                                End Try

                                ' Parses the file just written and stores the incident before the
                                ' message is marked for deletion. A parse that finds no incident
                                ' or fails partway still returns here, and the message is deleted
                                ' anyway.
                                ReadIncident()

                                'Mark email as deleted
                                pop3.DeleteMessage(jj)
                                ' Update progress
                                ProcessedCount += 1
                                NumberOfProcessedTextBox.Text = ProcessedCount.ToString
                                Refresh()
                            Else
                                'This email did not contain a subject filter specified in the setup
                                pop3.DeleteMessage(jj)
                                ' Wrong-subject and unknown-sender messages share one counter and
                                ' one text box, and the parsers also add to that box when a
                                ' message is not an incident.
                                UnknownSenderCount += 1
                                LogListBox.Items.Add("Incorrect Subject..Email Deleted")
                                LogListBox.Items.Add("")
                                UnknowSenderCountTextBox.Text = UnknownSenderCount.ToString
                                Refresh()
                            End If
                        Else
                            'This email did not contain info in setup
                            pop3.DeleteMessage(jj)
                            UnknownSenderCount += 1
                            LogListBox.Items.Add("Unknown Sender..Email Deleted")
                            LogListBox.Items.Add("")
                            UnknowSenderCountTextBox.Text = UnknownSenderCount.ToString
                            Refresh()
                        End If
                        ' Remaining messages shown to the user, e.g. 30 waiting with 4 processed
                        ' and 2 rejected shows 24; this includes the messages past the 25 cap.
                        InboxCountTextBox.Text = (emailCount - UnknownSenderCount - ProcessedCount).ToString
                        ' Lets queued window messages run between downloads so the lists and
                        ' counters repaint during a long pass.
                        Application.DoEvents()
                    Next

                    Try
                        ' Disconnect ends the POP3 session, which is when the server removes the
                        ' marked messages; any error while closing is swallowed so the completion
                        ' message still appears.
                        pop3.Disconnect()
                    Catch
                    End Try
                    LogListBox.Items.Add("")
                    LogListBox.Items.Add("Import Complete")
                    Refresh()
                    Cursor = Cursors.Default
                    ' Shown even when every message was rejected; the counters on the form tell
                    ' the two outcomes apart.
                    MessageBox.Show("Incident import complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    'Mail box is empty
                    LogListBox.Items.Add("Mailbox is empty")
                    Refresh()
                    Cursor = Cursors.Default
                    ' An empty mailbox skips the connect-and-delete loop, and the POP session is
                    ' left without an explicit Disconnect.
                    MessageBox.Show("Mailbox is empty", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                'IMAP mailbox
                imap.Log.Enabled = True
                imap.Log.Filename = LogPath
                imap.Log.DisableOnException = True
                imap.Log.Clear()

                Cursor = Cursors.WaitCursor
                ' No SSL argument is given here, unlike the POP connect call, so the IMAP session
                ' uses the library's default for this overload.
                imap.Connect(HostName, HostPort)
                imap.Login(UserName, PassWord, AuthenticationMethods.Auto)
                ' Only the folder named Inbox is read; mail in any other folder is never fetched.
                imap.SelectFolder("Inbox")
                emailCount = imap.MessageCount
                InboxCountTextBox.Text = emailCount.ToString
                LogListBox.Items.Add("Connection Successful")
                LogListBox.Items.Add("")
                Refresh()

                If emailCount > 0 Then
                    If emailCount <= emailCountMax Then emailCountMax = emailCount
                    ' One call fetches the headers for sequence numbers 1 through the cap; a cap
                    ' of 25 gives the set "1:25". The collection is zero-based, so item jj - 1
                    ' belongs to message jj.
                    Dim MsgSet As MailMessageCollection = imap.DownloadMessageHeaders("1:" & emailCountMax.ToString, False)
                    For jj As Integer = 1 To emailCountMax
                        MessageFrom = MsgSet.Item(jj - 1).From.Email.Trim
                        MessageTo = MsgSet.Item(jj - 1).To.ToString.Trim
                        MessageSubject = MsgSet.Item(jj - 1).Subject.Trim
                        LogListBox.Items.Add("From: " & MessageFrom)
                        LogListBox.Items.Add("Subject: " & MessageSubject)
                        If MessageFrom = AcceptFromEmail Or (AcceptFromEmail = "") Then
                            If MessageSubject.Contains(SubjectFilter) Or (SubjectFilter = "") Then
                                ' False means jj is a sequence number rather than a UID, which
                                ' matches the "1:N" header set above.
                                Dim ObjMessage = imap.DownloadEntireMessage(jj, False)
                                ObjMessage.MakePlainBodyFromHtmlBody()
                                Dim MessageBody As String = ObjMessage.bodyPlainText.ToString

                                Try
                                    If Not File.Exists(MessageFilePath) Then
                                        File.Create(MessageFilePath).Dispose()
                                    End If
                                    FileOpen(3, MessageFilePath, OpenMode.Output)
                                    PrintLine(3, MessageBody)
                                    FileClose(3)
                                Catch ex As Exception
                                    LogListBox.Items.Add("FAILURE TO SAVE MSG BODY" & vbCr & ex.Message)
                                End Try


                                Try
                                    If Not File.Exists(AttachmentFilePath) Then
                                        File.Create(AttachmentFilePath).Dispose()
                                    End If

                                    If ObjMessage.HasAttachments Then
                                        For Each attach As MailBee.Mime.Attachment In ObjMessage.attachments
                                            'Save the attachment
                                            attach.Save(AttachmentFilePath, True)
                                        Next
                                    End If
                                Catch ex As Exception
                                    LogListBox.Items.Add("FAILURE TO DOWNLOAD ATTACHMENTS" & vbCr & ex.Message)
                                End Try
                                ' Same ordering as the POP branch: the incident is parsed and
                                ' stored before its message is flagged for deletion.
                                ReadIncident()

                                'Mark email as deleted
                                imap.DeleteMessages(CStr(jj), False)
                                'Update progress
                                ProcessedCount += 1
                                NumberOfProcessedTextBox.Text = ProcessedCount.ToString
                                Refresh()
                            Else
                                'This email did not contain a subject filter specified in the setup
                                imap.DeleteMessages(CStr(jj), False)
                                UnknownSenderCount += 1
                                LogListBox.Items.Add("Incorrect Subject..Email Deleted")
                                LogListBox.Items.Add("")
                                UnknowSenderCountTextBox.Text = UnknownSenderCount.ToString
                                Refresh()
                            End If
                        Else
                            'This email did not contain info in setup
                            imap.DeleteMessages(CStr(jj), False)
                            UnknownSenderCount += 1
                            LogListBox.Items.Add("Unknown Sender..Email Deleted")
                            LogListBox.Items.Add("")
                            UnknowSenderCountTextBox.Text = UnknownSenderCount.ToString
                            Refresh()
                        End If
                        ' Same remaining-count arithmetic as the POP branch, e.g. 10 waiting, 3
                        ' processed, 1 rejected shows 6.
                        InboxCountTextBox.Text = (emailCount - UnknownSenderCount - ProcessedCount).ToString
                        Application.DoEvents()
                    Next
                    Try
                        ' Closes the selected folder before disconnecting; errors from either call
                        ' are swallowed so the pass still reports completion.
                        imap.Close()
                        imap.Disconnect()
                    Catch
                    End Try
                    LogListBox.Items.Add("")
                    LogListBox.Items.Add("Import Complete")
                    Refresh()
                    Cursor = Cursors.Default
                    MessageBox.Show("Incident import complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else

                    'Mail box is empty
                    LogListBox.Items.Add("Mailbox is empty")
                    Refresh()
                    Cursor = Cursors.Default
                    ' As with POP, an empty Inbox skips the loop and leaves the session without an
                    ' explicit Close or Disconnect.
                    MessageBox.Show("Mailbox is empty", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' Reached for a failure anywhere outside the inner Try blocks, such as login, a header
            ' read or a delete. Messages after the failing one are left for the next pass.
            LogListBox.Items.Add("ERROR" & vbCr & ex.Message)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved body into RawIncidentListBox, one item per line and replacing the previous
    ''' message's lines, then runs each parser whose ID box holds text. With both IDs set, both
    ''' parsers run on the same lines; the second one resets the shared fields before it starts, and
    ''' each can store its own record.
    ''' </summary>
    Private Sub ReadIncident()
        Try
            RawIncidentListBox.Items.Clear()
            ' Throws if the file is missing or locked; the catch reports it in a message box and
            ' no parser runs for this message.
            Dim IncidentFile As New System.IO.StreamReader(MessageFilePath)
            Do While IncidentFile.EndOfStream = False
                RawIncidentListBox.Items.Add(IncidentFile.ReadLine)
            Loop
            IncidentFile.Close()
            IncidentFile.Dispose()

            'Scan for master call types
            If Trim(FireIDTextBox.Text.Length) >= 1 Then ParseFireIncident()
            If Trim(EmsIDTextBox.Text.Length) >= 1 Then ParseEMSIncident()

        Catch ex As Exception
            MessageBox.Show("ERROR READING INCIDENT" & vbCr & ex.Message)
            Cursor = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Extracts one incident from RawIncidentListBox into the shared fields and then stores it.
    ''' Each section scans the lines from the top for its own label and has its own Try, so sections
    ''' may appear in any order and a failure in one leaves the others running. It stops early,
    ''' storing nothing, when the incident check fails or when the incident line lacks the Fire ID
    ''' text.
    ''' </summary>
    Private Sub ParseFireIncident()
        'Variables
        Dim lineofdata As String = ""
        Dim starti As Integer = 0
        Dim endi As Integer = 0
        Dim strLength As Integer = 0
        Dim howmanylines As Integer = RawIncidentListBox.Items.Count
        Dim icount As Integer = 1
        ' Clears the incident fields so nothing from a previous message reaches this record;
        ' State, Apt and GlobalIncidentID are not reset here.
        IncidentNumber = 0
        LocalIncidentNumber = String.Empty
        Description = String.Empty
        LocationName = String.Empty
        StreetNumber = String.Empty
        StreetPrefix = String.Empty
        StreetName = String.Empty
        StreetSuffix = String.Empty
        StreetType = String.Empty
        Municipality = String.Empty
        ZipCode = String.Empty
        CrossStreet = String.Empty
        Direction = "1"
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


        'Check that the message is an incident
        Try
            ' The loop tests before each read and never reads the last line; with fewer than two
            ' lines it reads nothing at all, lineofdata stays empty, and the message is counted as
            ' not an incident.
            icount = 0
            lineofdata = ""
            Do Until (lineofdata.Contains("Incident #:")) Or (lineofdata.Contains("Incident:")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            ' Goes on only when the line found contains "Incident #:" and does not contain
            ' "Incident:"; any other line, including the fallback line when no label exists, ends
            ' the parse here.
            If (lineofdata.Contains("Incident #:") = False) Or (lineofdata.Contains("Incident:")) Then
                LogListBox.Items.Add("This email was not an incident")
                LogListBox.Items.Add("")
                ' The text box doubles as the counter: its text plus 1 is converted to a number
                ' and assigned back, so "2" becomes "3".
                UnknowSenderCountTextBox.Text = UnknowSenderCountTextBox.Text + 1
                Exit Sub
            End If
        Catch
        End Try
        'Get LOCAL Report number
        Try

            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            endi = 0
            lineofdata = RawIncidentListBox.Items(icount)

            ' Same search as above but without the colon, so a line reading "Incident #" alone
            ' also stops it.
            Do Until (lineofdata.Contains("Incident #")) Or (lineofdata.Contains("Incident:")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            ' Only incidents whose line contains the Fire ID text go on; otherwise the method
            ' exits without logging or storing, leaving the message to the EMS parser.
            If strLength > 5 And lineofdata.Contains(FireIDTextBox.Text) Then
                ' The first occurrence of the ID text anywhere on the line is used, so an ID that
                ' also appears earlier in the label text moves the cut. Example: in "Incident #:
                ' F18-00123, ..." with ID F, the nine characters taken from it are F18-00123.
                starti = lineofdata.IndexOf(FireIDTextBox.Text)
                lineofdata = Trim(Mid(lineofdata, starti + 1, 9)).Trim
                ' Each comma check cuts to a fixed shorter length, 8 down to 4, until no comma is
                ' left. Example: "F18-123, " is trimmed to "F18-123,", then cut to "F18-123".
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 8)).Trim
                End If
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 7)).Trim
                End If
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 6)).Trim
                End If
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 5)).Trim
                End If
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 4)).Trim
                End If
                ' The same cuts for a following word, e.g. "F18-123 F" becomes "F18-123" after one
                ' step; at least four characters always remain.
                If lineofdata.Contains(" ") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 8)).Trim
                End If
                If lineofdata.Contains(" ") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 7)).Trim
                End If
                If lineofdata.Contains(" ") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 6)).Trim
                End If
                If lineofdata.Contains(" ") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 5)).Trim
                End If
                If lineofdata.Contains(" ") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 4)).Trim
                End If
                LocalIncidentNumber = lineofdata
                ' Year is characters 2 to 3 and the sequence characters 5 to 9, which fits one ID
                ' character, a two-digit year and a separator, as in F18-00123 giving 18 and
                ' 00123.
                Dim incidentYear As String = Trim(Mid(LocalIncidentNumber, 2, 2)).Trim
                Dim incidentSequence As String = Trim(Mid(LocalIncidentNumber, 5, 5)).Trim
                If incidentSequence.Length = 5 Then incidentSequence = incidentSequence & ""
                ' Left-pads the sequence to five digits, so 123 becomes 00123 and the year stays
                ' in the high digits.
                If incidentSequence.Length = 4 Then incidentSequence = "0" & incidentSequence
                If incidentSequence.Length = 3 Then incidentSequence = "00" & incidentSequence
                If incidentSequence.Length = 2 Then incidentSequence = "000" & incidentSequence
                If incidentSequence.Length = 1 Then incidentSequence = "0000" & incidentSequence
                Dim FireIncidentNumber As String = incidentYear & incidentSequence
                ' CInt throws when the year or sequence holds non-digits, which is logged and ends
                ' the parse without storing. Example: 18 and 00123 give 1800123, and an offset of
                ' 100 makes it 1800223.
                IncidentNumber = CInt(FireIncidentNumber)
                IncidentNumber = Convert.ToInt32(IncidentNumber + FireOffset.Value)
            Else
                Exit Sub
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING LOCAL INCIDENT NUMBER" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Exit Sub
        End Try


        'Get Date/Time Received (Dispatched)
        Try

            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            lineofdata = RawIncidentListBox.Items(icount)

            ' As in every label search here, when no line has the label the loop ends on the
            ' second-to-last line, and that line is then parsed as if it carried the label.
            Do Until lineofdata.Contains("Date/Time:") Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            ' Takes the text after the first colon of the "Date/Time:" line, then ten characters
            ' starting three before the first slash, counting a space put in front so a value that
            ' starts with the date is read too. On any failure DispatchDate keeps its reset value,
            ' and the unit run-time lines can still set it later.
            If strLength > 10 Then
                starti = lineofdata.IndexOf(":")
                lineofdata = Trim(Mid(lineofdata, starti + 2, 20)).Trim
                starti = lineofdata.IndexOf("/")
                DispatchDate = Trim(Mid(" " & lineofdata, starti - 1, 10)).Trim
                ' Converting to short-date text and back to Date drops any time of day, leaving
                ' midnight on the dispatch date.
                DispatchDate = DispatchDate.ToShortDateString

            End If
        Catch
        End Try

        'Get Address
        Try

            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            lineofdata = RawIncidentListBox.Items(icount)

            ' Stops at the first line with either label. Lines with "Loc.:" are read from after
            ' that label, and lines with "Address:" from after the line's first colon, which can
            ' differ when other text comes first.
            Do Until (lineofdata.Contains("Address:")) Or (lineofdata.Contains("Loc.:")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            If strLength > 10 Then
                If lineofdata.Contains("Address:") Then
                    starti = lineofdata.IndexOf(":")
                    ' Keeps up to 125 characters after the colon and its following space, then
                    ' trims them.
                    lineofdata = Trim(Mid(lineofdata, starti + 2, 125)).Trim
                Else
                    starti = lineofdata.IndexOf("Loc.:")
                    lineofdata = Trim(Mid(lineofdata, starti + 6, 125)).Trim
                End If

                'Remove embedded link
                If lineofdata.Contains("<http") And lineofdata.Contains(">") Then
                    starti = lineofdata.IndexOf("<")
                    endi = lineofdata.IndexOf(">")
                    lineofdata = Trim(Mid(lineofdata, 1, starti)).Trim & Trim(Mid(lineofdata, endi + 2, 50)).Trim
                End If


                ' Drops an apartment-style part from "#" up to, but not including, the first ";",
                ' so the municipality marker survives. Example: "12 MAIN ST #4; TOWNVILLE" becomes
                ' "12 MAIN ST; TOWNVILLE".
                If lineofdata.Contains("#") And lineofdata.Contains(";") Then
                    starti = lineofdata.IndexOf("#") 'Locate number sign starting location
                    endi = lineofdata.IndexOf(";") 'Locate number sign ending location
                    lineofdata = Trim(Mid(lineofdata, 1, starti)).Trim & Trim(Mid(lineofdata, endi + 1, 50)).Trim
                End If

                ' A slash marks an intersection. The text before it, minus the character just
                ' before the slash, is the street, and the text from the character after it is the
                ' cross street, e.g. "MAIN ST / ELM ST" gives MAIN ST and ELM ST with no street
                ' number.
                If lineofdata.Contains("/") Then
                    starti = lineofdata.IndexOf("/") 'Locate location of CrossStreet
                    StreetName = Trim(Mid(lineofdata, 1, starti - 1)).Trim
                    CrossStreet = Trim(Mid(lineofdata, starti + 2, 25)).Trim
                    StreetNumber = ""
                Else
                    ' The text before the first space is kept as the number only when it is
                    ' numeric, e.g. 12A is dropped while the name still starts after it. Text with
                    ' no space at all makes Mid throw, which is logged as an address error.
                    starti = lineofdata.IndexOf(" ")
                    StreetNumber = Trim(Mid(lineofdata, 1, starti)).Trim
                    StreetName = Trim(Mid(lineofdata, starti + 1, 50)).Trim
                    CrossStreet = ""
                    If Not IsNumeric(StreetNumber) Then StreetNumber = ""
                End If

                'Get municipality and remove it from the street name
                If StreetName.Contains(";") Then
                    ' Municipality is the text after the last ";", and the street name is cut at
                    ' the first one. Example: "N MAIN ST; TOWNVILLE" gives TOWNVILLE and "N MAIN
                    ' ST".
                    starti = StreetName.LastIndexOf(";")
                    Municipality = Trim(Mid(StreetName, starti + 2, 20)).Trim
                    starti = StreetName.IndexOf(";")
                    StreetName = Trim(Mid(StreetName, 1, starti)).Trim
                End If

                'Get rid of N, S, E, W, - Street Name Prefix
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

                'Get and remove Street Type and Street Suffix
                strLength = StreetName.Length
                ' Names shorter than four characters skip suffix and type handling. Two-letter
                ' suffixes are checked on the last three characters, then one-letter ones on the
                ' last two, using the length taken before any suffix was removed. Example: "MAIN
                ' ST W" has " W" as its last two characters, giving suffix W and the name "MAIN
                ' ST".
                If strLength >= 4 Then
                    'Possible direction suffix in street name
                    If Mid(StreetName, strLength - 2, 3).Contains(" NE") Then
                        StreetSuffix = "NE"
                        StreetName = Mid(StreetName, 1, strLength - 3).Trim
                    End If
                    If Mid(StreetName, strLength - 2, 3).Contains(" NW") Then
                        StreetSuffix = "NW"
                        StreetName = Mid(StreetName, 1, strLength - 3).Trim
                    End If
                    If Mid(StreetName, strLength - 2, 3).Contains(" SE") Then
                        StreetSuffix = "SE"
                        StreetName = Mid(StreetName, 1, strLength - 3).Trim
                    End If
                    If Mid(StreetName, strLength - 2, 3).Contains(" SW") Then
                        StreetSuffix = "SW"
                        StreetName = Mid(StreetName, 1, strLength - 3).Trim
                    End If

                    If Mid(StreetName, strLength - 1, 2).Contains(" N") Then
                        StreetSuffix = "N"
                        StreetName = Mid(StreetName, 1, strLength - 2).Trim
                    End If
                    If Mid(StreetName, strLength - 1, 2).Contains(" S") Then
                        StreetSuffix = "S"
                        StreetName = Mid(StreetName, 1, strLength - 2).Trim
                    End If
                    If Mid(StreetName, strLength - 1, 2).Contains(" E") Then
                        StreetSuffix = "E"
                        StreetName = Mid(StreetName, 1, strLength - 2).Trim
                    End If
                    If Mid(StreetName, strLength - 1, 2).Contains(" W") Then
                        StreetSuffix = "W"
                        StreetName = Mid(StreetName, 1, strLength - 2).Trim
                    End If

                    strLength = StreetName.Length 'recalculate length since suffex may have been removed from street name
                    If strLength >= 4 Then
                        'Possible street type ending (St, Drive, Court etc...)
                        If Mid(StreetName, strLength - 2, 1).Contains(" ") Then

                            StreetType = Mid(StreetName, strLength - 1, 2).Trim
                            If Not IsNumeric(StreetType) Then StreetName = Mid(StreetName, 1, strLength - 3).Trim
                        ElseIf Mid(StreetName, strLength - 3, 1).Contains(" ") Then
                            'Possible street type ending with 3 digits (Way, Dri, Cir etc...)
                            StreetType = Mid(StreetName, strLength - 2, 3).Trim
                            ' This exact three-character ending is never taken as a street type
                            ' and stays in the name.
                            If Mid(StreetType, 1, 3).Trim = "31F" Then
                                StreetType = ""
                            ElseIf Not IsNumeric(StreetType) Then
                                StreetName = Mid(StreetName, 1, strLength - 4).Trim
                            End If

                        ElseIf Mid(StreetName, strLength - 4, 1).Contains(" ") Then
                            'Possible street type ending (Rout, Hwy, Road, Lane etc...)
                            StreetType = Mid(StreetName, strLength - 3, 4).Trim
                            If Not IsNumeric(StreetType) Then StreetName = Mid(StreetName, 1, strLength - 5).Trim
                        End If
                    End If
                End If
                ' Clears a numeric type such as the 13 in "ROUTE 13", which stays part of the
                ' street name.
                If IsNumeric(StreetType) Then StreetType = ""
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT ADDRESS" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        'Get incident Description 
        Try
            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            lineofdata = RawIncidentListBox.Items(icount)

            ' Takes up to 50 characters after the first colon of the labelled line; the line must
            ' be longer than ten characters, otherwise Description stays empty.
            Do Until (lineofdata.Contains("Nature Description:")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            If strLength > 10 Then
                starti = lineofdata.IndexOf(":")
                Description = Trim(Mid(lineofdata, starti + 2, 50)).Trim
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT DESCRIPTION" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try


        'Get Apparatus Info
        Try

            ' Unit names are split on commas with no trimming, so "E1,E2" works, but in "E1, E2"
            ' the second name is " E2" with a leading space. An empty entry, as from a trailing
            ' comma, matches every line that has the status word.
            Dim DeptVehicles() As String = Split(FireApparatusTextBox1.Text, ",")
            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0

            lineofdata = RawIncidentListBox.Items(icount)

            Do Until (lineofdata.Contains("Unit RunTimes")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            ' The run-time scan starts on the line after the header, because the search loop has
            ' already moved icount past it, and it goes to the last line.
            If lineofdata.Contains("Unit RunTimes") Then
                'Locate Fire Departent Vehicle Run Times
                Do Until icount >= howmanylines
                    lineofdata = RawIncidentListBox.Items(icount)
                    'DISPATCH TIME
                    Try
                        For Each vehicle As String In DeptVehicles
                            ' A line counts for a unit when it starts with the unit name and
                            ' contains the status word. The time is six characters from three
                            ' before the first colon, trimmed, so " 10:22" gives 10:22, and an
                            ' earlier time replaces a later one, e.g. 10:19 beats 10:22. The date
                            ' comes from each matching line in turn, so the last matching line
                            ' sets it.
                            If (Mid(lineofdata, 1, vehicle.Length) = vehicle) And (lineofdata.Contains("ASSGN")) Then
                                starti = lineofdata.IndexOf(":")
                                If DispatchTime > Trim(Mid(lineofdata, starti - 2, 6)).Trim Or DispatchTime = "" Then
                                    DispatchTime = Trim(Mid(lineofdata, starti - 2, 6)).Trim
                                End If

                                starti = lineofdata.IndexOf("/")
                                ' Ten characters from three before the first slash, trimmed; text
                                ' that does not convert to a Date throws, and the catch below
                                ' leaves the previous value.
                                DispatchDate = Trim(Mid(lineofdata, starti - 2, 10)).Trim
                                DispatchDate = DispatchDate.ToShortDateString
                            End If
                        Next
                        ' While a stage has no time yet, its date follows DispatchDate, so every
                        ' stage has at least the dispatch date after the scan.
                        If EnrouteTime = "" Then EnrouteDate = DispatchDate
                        If OnsceneTime = "" Then OnsceneDate = DispatchDate
                        If CloseTime = "" Then CloseDate = DispatchDate
                    Catch
                    End Try

                    'ENROUTE Date/Time
                    Try
                        For Each vehicle As String In DeptVehicles
                            ' Same earliest-time rule as dispatch, applied to ENRT lines.
                            If (Mid(lineofdata, 1, vehicle.Length) = vehicle) And (lineofdata.Contains("ENRT")) Then
                                starti = lineofdata.IndexOf(":")
                                If EnrouteTime > Trim(Mid(lineofdata, starti - 2, 6)).Trim Or EnrouteTime = "" Then
                                    EnrouteTime = Trim(Mid(lineofdata, starti - 2, 6)).Trim
                                End If
                                starti = lineofdata.IndexOf("/")
                                EnrouteDate = Trim(Mid(lineofdata, starti - 2, 10)).Trim
                                EnrouteDate = EnrouteDate.ToShortDateString
                            End If
                        Next
                    Catch
                        ' A failed date conversion for en route falls back to the dispatch date.
                        EnrouteDate = DispatchDate
                    End Try

                    'ONSCENE Date/Time
                    Try
                        For Each vehicle As String In DeptVehicles
                            If (Mid(lineofdata, 1, vehicle.Length) = vehicle) And (lineofdata.Contains("ARRVD")) Then
                                starti = lineofdata.IndexOf(":")
                                If OnsceneTime > Trim(Mid(lineofdata, starti - 2, 6)).Trim Or OnsceneTime = "" Then
                                    OnsceneTime = Trim(Mid(lineofdata, starti - 2, 6)).Trim
                                End If
                                starti = lineofdata.IndexOf("/")
                                OnsceneDate = Trim(Mid(lineofdata, starti - 2, 10)).Trim
                                OnsceneDate = OnsceneDate.ToShortDateString
                            End If
                        Next
                    Catch
                        ' A failed date conversion for on scene falls back to the en route date.
                        OnsceneDate = EnrouteDate
                    End Try

                    'CLOSE Date/Time
                    Try 'Handle Close Time
                        For Each vehicle As String In DeptVehicles
                            ' The empty-time test in the condition means only the first CMPLT line
                            ' of a listed unit sets the close time and date; later completions are
                            ' ignored.
                            If (Mid(lineofdata, 1, vehicle.Length) = vehicle) And lineofdata.Contains("CMPLT") And (CloseTime = "") Then
                                starti = lineofdata.IndexOf(":")
                                If CloseTime < Trim(Mid(lineofdata, starti - 2, 6)).Trim Or CloseTime = "" Then
                                    CloseTime = Trim(Mid(lineofdata, starti - 2, 6)).Trim
                                End If
                                starti = lineofdata.IndexOf("/")
                                CloseDate = Trim(Mid(lineofdata, starti - 2, 10)).Trim
                                CloseDate = CloseDate.ToShortDateString
                            End If
                        Next
                    Catch
                        ' A failed date conversion for close falls back to the on-scene date.
                        CloseDate = OnsceneDate
                    End Try
                    icount += 1
                Loop

            End If

        Catch ex As Exception
            ' Catches errors outside the per-status Try blocks, such as reading an item past the
            ' list; whatever times were already found are kept and still stored.
            LogListBox.Items.Add(Now & "  ERROR READING TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        'Get narrative information
        Try
            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            lineofdata = RawIncidentListBox.Items(icount)

            ' Copies every line except the last, each trimmed and followed by CRLF, into Naritive.
            Do Until (icount >= howmanylines - 1)
                lineofdata = RawIncidentListBox.Items(icount)
                Naritive = Naritive & Trim(lineofdata) & vbCrLf
                icount += 1
            Loop


        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT NOTES" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try


        ' Fills State and ZipCode from Municipality, shows the parsed fields, then inserts or
        ' updates the record.
        LookupZipCode()
        PopulateIncidentListBox()
        CheckIfIncidentExists()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' EMS counterpart of ParseFireIncident. It is keyed on the EMS letter and offset and uses the
    ''' EMS unit list.
    ''' </summary>
    Private Sub ParseEMSIncident()
        'Variables
        Dim lineofdata As String = ""
        Dim starti As Integer = 0
        Dim endi As Integer = 0
        Dim strLength As Integer = 0
        Dim howmanylines As Integer = RawIncidentListBox.Items.Count
        ' The EMS parser repeats the fire parser's resets and sections; the comments below note
        ' only where it differs.
        Dim icount As Integer = 1
        IncidentNumber = 0
        LocalIncidentNumber = String.Empty
        Description = String.Empty
        LocationName = String.Empty
        StreetNumber = String.Empty
        StreetPrefix = String.Empty
        StreetName = String.Empty
        StreetSuffix = String.Empty
        StreetType = String.Empty
        Municipality = String.Empty
        ZipCode = String.Empty
        CrossStreet = String.Empty
        Direction = "1"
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


        'Check that the message is an incident
        Try
            icount = 0
            lineofdata = ""
            Do Until (lineofdata.Contains("Incident #:")) Or (lineofdata.Contains("Incident:")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            If (lineofdata.Contains("Incident #:") = False) Or (lineofdata.Contains("Incident:")) Then
                LogListBox.Items.Add("This email was not an incident")
                LogListBox.Items.Add("")
                UnknowSenderCountTextBox.Text = UnknowSenderCountTextBox.Text + 1
                Exit Sub
            End If
        Catch
        End Try
        'Get LOCAL Report number
        Try

            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            lineofdata = RawIncidentListBox.Items(icount)

            Do Until (lineofdata.Contains("Incident #")) Or (lineofdata.Contains("Incident:")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            ' Keyed on the EMS ID text. Unlike the fire parser, only commas are cut from the end
            ' of the number; a following word after a space is not removed.
            If strLength > 5 And lineofdata.Contains(EmsIDTextBox.Text) Then
                starti = lineofdata.IndexOf(EmsIDTextBox.Text)
                lineofdata = Trim(Mid(lineofdata, starti + 1, 9)).Trim
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 8)).Trim
                End If
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 7)).Trim
                End If
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 6)).Trim
                End If
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 5)).Trim
                End If
                If lineofdata.Contains(",") Then
                    lineofdata = Trim(Mid(lineofdata, 1, 4)).Trim
                End If
                LocalIncidentNumber = lineofdata
                Dim incidentYear As String = Trim(Mid(LocalIncidentNumber, 2, 2)).Trim
                Dim incidentSequence As String = Trim(Mid(LocalIncidentNumber, 5, 5)).Trim
                If incidentSequence.Length = 5 Then incidentSequence = incidentSequence & ""
                If incidentSequence.Length = 4 Then incidentSequence = "0" & incidentSequence
                If incidentSequence.Length = 3 Then incidentSequence = "00" & incidentSequence
                If incidentSequence.Length = 2 Then incidentSequence = "000" & incidentSequence
                If incidentSequence.Length = 1 Then incidentSequence = "0000" & incidentSequence
                Dim EmsIncidentNumber As String = incidentYear & incidentSequence
                IncidentNumber = CInt(EmsIncidentNumber)
                ' EmsOffset.Text is a string that VB converts when adding, e.g. "500" added to
                ' 1800123 gives 1800623; a non-numeric value throws into the catch below and ends
                ' the parse.
                IncidentNumber = IncidentNumber + EmsOffset.Text
            Else
                Exit Sub
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING LOCAL INCIDENT NUMBER" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Exit Sub
        End Try


        'Get Date/Time Received (Dispatched)
        Try

            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            lineofdata = RawIncidentListBox.Items(icount)

            Do Until lineofdata.Contains("Date/Time:") Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            If strLength > 10 Then
                starti = lineofdata.IndexOf(":")
                lineofdata = Trim(Mid(lineofdata, starti + 2, 20)).Trim
                starti = lineofdata.IndexOf("/")
                DispatchDate = Trim(Mid(" " & lineofdata, starti - 1, 10)).Trim
                DispatchDate = DispatchDate.ToShortDateString

            End If
        Catch
        End Try

        'Get Address
        Try

            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            endi = 0
            lineofdata = RawIncidentListBox.Items(icount)

            ' Only "Address:" is searched here, not "Loc.:", and at most 50 characters after the
            ' colon are kept.
            Do Until (lineofdata.Contains("Address:")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            If strLength > 10 Then
                starti = lineofdata.IndexOf(":")
                lineofdata = Trim(Mid(lineofdata, starti + 2, 50)).Trim

                'Remove embedded link
                If lineofdata.Contains("<http") And lineofdata.Contains(">") Then
                    starti = lineofdata.IndexOf("<")
                    endi = lineofdata.IndexOf(">")
                    lineofdata = Trim(Mid(lineofdata, 1, starti)).Trim & Trim(Mid(lineofdata, endi + 2, 50)).Trim
                End If


                If lineofdata.Contains("#") And lineofdata.Contains(";") Then
                    starti = lineofdata.IndexOf("#") 'Locate number sign starting location
                    endi = lineofdata.IndexOf(";") 'Locate number sign ending location
                    lineofdata = Trim(Mid(lineofdata, 1, starti)).Trim & Trim(Mid(lineofdata, endi + 1, 50)).Trim
                End If

                If lineofdata.Contains("/") Then
                    starti = lineofdata.IndexOf("/") 'Locate location of CrossStreet
                    StreetName = Trim(Mid(lineofdata, 1, starti - 1)).Trim
                    CrossStreet = Trim(Mid(lineofdata, starti + 2, 25)).Trim
                    StreetNumber = ""
                Else
                    starti = lineofdata.IndexOf(" ")
                    StreetNumber = Trim(Mid(lineofdata, 1, starti)).Trim
                    StreetName = Trim(Mid(lineofdata, starti + 1, 50)).Trim
                    CrossStreet = ""
                    If Not IsNumeric(StreetNumber) Then StreetNumber = ""
                End If

                'Get municipality and remove it from the street name
                If StreetName.Contains(";") Then
                    starti = StreetName.LastIndexOf(";")
                    Municipality = Trim(Mid(StreetName, starti + 2, 20)).Trim
                    starti = StreetName.IndexOf(";")
                    StreetName = Trim(Mid(StreetName, 1, starti)).Trim
                End If

                'Get rid of N, S, E, W, - Street Name Prefix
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

                'Get and remove Street Type and Street Suffix
                strLength = StreetName.Length
                If strLength >= 4 Then
                    'Possible direction suffix in street name
                    If Mid(StreetName, strLength - 2, 3).Contains(" NE") Then
                        StreetSuffix = "NE"
                        StreetName = Mid(StreetName, 1, strLength - 3).Trim
                    End If
                    If Mid(StreetName, strLength - 2, 3).Contains(" NW") Then
                        StreetSuffix = "NW"
                        StreetName = Mid(StreetName, 1, strLength - 3).Trim
                    End If
                    If Mid(StreetName, strLength - 2, 3).Contains(" SE") Then
                        StreetSuffix = "SE"
                        StreetName = Mid(StreetName, 1, strLength - 3).Trim
                    End If
                    If Mid(StreetName, strLength - 2, 3).Contains(" SW") Then
                        StreetSuffix = "SW"
                        StreetName = Mid(StreetName, 1, strLength - 3).Trim
                    End If

                    If Mid(StreetName, strLength - 1, 2).Contains(" N") Then
                        StreetSuffix = "N"
                        StreetName = Mid(StreetName, 1, strLength - 2).Trim
                    End If
                    If Mid(StreetName, strLength - 1, 2).Contains(" S") Then
                        StreetSuffix = "S"
                        StreetName = Mid(StreetName, 1, strLength - 2).Trim
                    End If
                    If Mid(StreetName, strLength - 1, 2).Contains(" E") Then
                        StreetSuffix = "E"
                        StreetName = Mid(StreetName, 1, strLength - 2).Trim
                    End If
                    If Mid(StreetName, strLength - 1, 2).Contains(" W") Then
                        StreetSuffix = "W"
                        StreetName = Mid(StreetName, 1, strLength - 2).Trim
                    End If

                    strLength = StreetName.Length 'recalculate length since suffex may have been removed from street name
                    If strLength >= 4 Then
                        'Possible street type ending (St, Drive, Court etc...)
                        If Mid(StreetName, strLength - 2, 1).Contains(" ") Then

                            StreetType = Mid(StreetName, strLength - 1, 2).Trim
                            If Not IsNumeric(StreetType) Then StreetName = Mid(StreetName, 1, strLength - 3).Trim
                        ElseIf Mid(StreetName, strLength - 3, 1).Contains(" ") Then
                            'Possible street type ending with 3 digits (Way, Dri, Cir etc...)
                            StreetType = Mid(StreetName, strLength - 2, 3).Trim
                            If Mid(StreetType, 1, 3).Trim = "31F" Then
                                StreetType = ""
                            ElseIf Not IsNumeric(StreetType) Then
                                StreetName = Mid(StreetName, 1, strLength - 4).Trim
                            End If

                        ElseIf Mid(StreetName, strLength - 4, 1).Contains(" ") Then
                            'Possible street type ending (Rout, Hwy, Road, Lane etc...)
                            StreetType = Mid(StreetName, strLength - 3, 4).Trim
                            If Not IsNumeric(StreetType) Then StreetName = Mid(StreetName, 1, strLength - 5).Trim
                        End If
                    End If

                End If
                If IsNumeric(StreetType) Then StreetType = ""
            End If

        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT ADDRESS" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try

        'Get incident Description 
        Try
            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            lineofdata = RawIncidentListBox.Items(icount)

            Do Until (lineofdata.Contains("Nature Description:")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            If strLength > 10 Then
                starti = lineofdata.IndexOf(":")
                Description = Trim(Mid(lineofdata, starti + 2, 50)).Trim
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT DESCRIPTION" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try
        'Get Apparatus Info
        Try

            ' The unit list is read from the setup tab box, which is bound to the same
            ' EmsApparatus column as the import tab.
            Dim DeptVehicles() As String = Split(EmsApparatusTextBox1.Text, ",")
            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0

            lineofdata = RawIncidentListBox.Items(icount)

            ' Same unit-time rules as the fire parser, matched against the EMS unit list instead.
            Do Until (lineofdata.Contains("Unit RunTimes")) Or icount >= howmanylines - 1
                lineofdata = RawIncidentListBox.Items(icount)
                icount += 1
            Loop
            strLength = lineofdata.Length
            If lineofdata.Contains("Unit RunTimes") Then
                'Locate department vehicle run times
                Do Until icount >= howmanylines
                    lineofdata = RawIncidentListBox.Items(icount)
                    'DISPATCH TIME
                    Try
                        For Each vehicle As String In DeptVehicles
                            If (Mid(lineofdata, 1, vehicle.Length) = vehicle) And (lineofdata.Contains("ASSGN")) Then
                                starti = lineofdata.IndexOf(":")
                                If DispatchTime > Trim(Mid(lineofdata, starti - 2, 6)).Trim Or DispatchTime = "" Then
                                    DispatchTime = Trim(Mid(lineofdata, starti - 2, 6)).Trim
                                End If

                                starti = lineofdata.IndexOf("/")
                                DispatchDate = Trim(Mid(lineofdata, starti - 2, 10)).Trim
                                DispatchDate = DispatchDate.ToShortDateString
                            End If
                        Next
                        If EnrouteTime = "" Then EnrouteDate = DispatchDate
                        If OnsceneTime = "" Then OnsceneDate = DispatchDate
                        If CloseTime = "" Then CloseDate = DispatchDate
                    Catch
                    End Try

                    'ENROUTE Date/Time
                    Try
                        For Each vehicle As String In DeptVehicles

                            If (Mid(lineofdata, 1, vehicle.Length) = vehicle) And (lineofdata.Contains("ENRT")) Then
                                starti = lineofdata.IndexOf(":")
                                If EnrouteTime > Trim(Mid(lineofdata, starti - 2, 6)).Trim Or EnrouteTime = "" Then
                                    EnrouteTime = Trim(Mid(lineofdata, starti - 2, 6)).Trim
                                End If
                                starti = lineofdata.IndexOf("/")
                                EnrouteDate = Trim(Mid(lineofdata, starti - 2, 10)).Trim
                                EnrouteDate = EnrouteDate.ToShortDateString
                            End If
                        Next
                    Catch
                        EnrouteDate = DispatchDate
                    End Try

                    'ONSCENE Date/Time
                    Try
                        For Each vehicle As String In DeptVehicles

                            If (Mid(lineofdata, 1, vehicle.Length) = vehicle) And (lineofdata.Contains("ARRVD")) Then
                                starti = lineofdata.IndexOf(":")
                                If OnsceneTime > Trim(Mid(lineofdata, starti - 2, 6)).Trim Or OnsceneTime = "" Then
                                    OnsceneTime = Trim(Mid(lineofdata, starti - 2, 6)).Trim
                                End If
                                starti = lineofdata.IndexOf("/")
                                OnsceneDate = Trim(Mid(lineofdata, starti - 2, 10)).Trim
                                OnsceneDate = OnsceneDate.ToShortDateString
                            End If
                        Next
                    Catch
                        OnsceneDate = EnrouteDate
                    End Try

                    'CLOSE Date/Time
                    Try 'Handle Close Time
                        For Each vehicle As String In DeptVehicles
                            If (Mid(lineofdata, 1, vehicle.Length) = vehicle) And lineofdata.Contains("CMPLT") And (CloseTime = "") Then

                                starti = lineofdata.IndexOf(":")
                                If CloseTime < Trim(Mid(lineofdata, starti - 2, 6)).Trim Or CloseTime = "" Then
                                    CloseTime = Trim(Mid(lineofdata, starti - 2, 6)).Trim
                                End If
                                starti = lineofdata.IndexOf("/")
                                CloseDate = Trim(Mid(lineofdata, starti - 2, 10)).Trim
                                CloseDate = CloseDate.ToShortDateString
                            End If
                        Next
                    Catch
                        CloseDate = OnsceneDate
                    End Try
                    icount += 1
                Loop

            End If

        Catch ex As Exception
            LogListBox.Items.Add(Now & "  ERROR READING TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        'Get narrative information
        Try
            icount = 0
            lineofdata = ""
            strLength = 0
            starti = 0
            lineofdata = RawIncidentListBox.Items(icount)

            Do Until (icount >= howmanylines - 1)
                lineofdata = RawIncidentListBox.Items(icount)
                Naritive = Naritive & Trim(lineofdata) & vbCrLf
                icount += 1
            Loop


        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT NOTES" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        End Try
        LookupZipCode()
        PopulateIncidentListBox()
        CheckIfIncidentExists()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Looks up State and ZipCode for Municipality in the customer's City_ZipCodeList. With several
    ''' matching rows the last one read wins, and with none both fields keep their previous values.
    ''' Names shorter than two characters and any database error skip the lookup without a message.
    ''' </summary>
    Private Sub LookupZipCode()
        Try
            If Municipality.Length < 2 Then Exit Sub
            'Find Incident Location - City info
            Dim myconnection As New MySqlConnection(MysqlDatabaseConnectionString)
            myconnection.Open()
            Dim mytoolCmd As New MySqlCommand
            mytoolCmd.Connection = myconnection
            mytoolCmd.CommandText = "SELECT State, ZipCode FROM City_ZipCodeList WHERE Customers_CustomerID = @CustomerID AND City_ZipCodeList.City = @City"
            mytoolCmd.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            mytoolCmd.Parameters.AddWithValue("@City", Municipality)
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' the connection.
            Dim myreader As MySqlDataReader = mytoolCmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myreader.HasRows = True Then
                Do While myreader.Read
                    State = myreader("State").ToString
                    ZipCode = myreader("ZipCode").ToString
                Loop
            End If
            myreader.Close()
            myconnection.Close()
            mytoolCmd.Dispose()
            myconnection.Dispose()

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Chooses between update and insert by looking for a row with the same IncidentNFIRS text and
    ''' customer; 1800123 is sent as "1800123". Each branch closes and disposes the reader and
    ''' connection before calling the writer, which opens a connection of its own.
    ''' </summary>
    Private Sub CheckIfIncidentExists()
        Try
            Dim MycheckIncidentConnection As New MySqlConnection(MysqlDatabaseConnectionString)
            MycheckIncidentConnection.Open()
            Dim MycheckIncidentCmd As New MySqlCommand
            MycheckIncidentCmd.Connection = MycheckIncidentConnection
            MycheckIncidentCmd.CommandText = "SELECT IncidentID FROM Incidents WHERE IncidentNFIRS = @IncidentNFIRS AND Customers_CustomerID = @CustomerID"
            MycheckIncidentCmd.Parameters.AddWithValue("@IncidentNFIRS", CStr(IncidentNumber))
            MycheckIncidentCmd.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            Dim MycheckIncidentReader As MySqlDataReader = MycheckIncidentCmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MycheckIncidentReader.HasRows = True Then
                Do While MycheckIncidentReader.Read
                    ' With several matching rows, the last one read becomes the row that
                    ' UpdateIncidentTimes changes.
                    GlobalIncidentID = MycheckIncidentReader("IncidentID").ToString
                Loop
                MycheckIncidentReader.Close()
                MycheckIncidentConnection.Close()
                MycheckIncidentCmd.Dispose()
                MycheckIncidentConnection.Dispose()
                UpdateIncidentTimes()
            Else
                MycheckIncidentReader.Close()
                MycheckIncidentConnection.Close()
                MycheckIncidentCmd.Dispose()
                MycheckIncidentConnection.Dispose()
                UpdateDatabase()
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR Checking if incident exists" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Appends a block of labelled lines for the current incident to the on-screen list. It runs
    ''' before the database step, so the "Imported" log line appears even when the insert or update
    ''' later fails.
    ''' </summary>
    Private Sub PopulateIncidentListBox()
        Try
            'Finished with message add incident data to incident list box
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
            ' Dates are shown through VB's default Date-to-text conversion, so a stage never found
            ' shows the Date default value.
            IncidentListBox.Items.Add("Dispatch: " & DispatchDate & "  " & DispatchTime)
            IncidentListBox.Items.Add("Enroute: " & EnrouteDate & "  " & EnrouteTime)
            IncidentListBox.Items.Add("Onscene: " & OnsceneDate & "  " & OnsceneTime)
            IncidentListBox.Items.Add("Close: " & CloseDate & "  " & CloseTime)
            IncidentListBox.Items.Add("")
            LogListBox.Items.Add("Incident " & LocalIncidentNumber & " Imported")
            Refresh()
        Catch
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a new Incidents row from the shared fields. Caller name and phone are sent as empty
    ''' strings, and both state columns receive the literal "NY", so the CallerName, CallerPhone and
    ''' State fields do not reach this insert.
    ''' </summary>
    Private Sub UpdateDatabase()
        Try
            If DuplicateIncident = True Then
                LogListBox.Items.Add("Duplicate Incident NOT imported")
                LogListBox.Items.Add("")
                Exit Sub
            End If
            Dim MyNewIncidentConnection As New MySqlConnection(MysqlDatabaseConnectionString)
            Dim sql As String = "INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, " _
                       & "LocalIncidentNumber, DispatchDateNFIRS, DispatchTimeNFIRS, EnrouteDateNFIRS, " _
                       & "EnrouteTimeNFIRS, OnSceneDateNFIRS, OnsceneTimeNFIRS, CloseDateNFIRS, CloseTimeNFIRS, " _
                       & "LocNumberPost, LocPrefix, LocStreetName, LocSuffix, LocStreetType, LocCrossStreet, " _
                       & "IncidentDescription, Name, Phone, City, State, ZipCode, Appartment, RipAndRun, " _
                       & "Direction, MyFDIDNumber, MyState) " _
                       & "VALUES  (@Customers_CustomerID, @IncidentNFIRS, @LocalIncidentNumber, @DispatchDate, " _
                       & "@DispatchTime, @EnrouteDate, @EnrouteTime , @OnSceneDate, @OnsceneTime, @CloseDate, " _
                       & "@CloseTime, @StreetNumber, @StreetPrefix, @StreetName, @StreetSuffix, @StreetType, " _
                       & "@CrossStreet, @IncidentDescription, @CallerName, @CallerPhoneNumber, @City, @State, " _
                       & "@ZipCode, @Appartment, @RipAndRun, @Direction, @MyFDIDNumber, @MyState)"
            Dim MyNewIncidentCmd As New MySqlCommand(sql, MyNewIncidentConnection)
            MyNewIncidentCmd.Parameters.Add("@Customers_CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
            ' The number is sent as VarChar, matching the text comparison CheckIfIncidentExists
            ' uses to find the row later.
            MyNewIncidentCmd.Parameters.Add("@IncidentNFIRS", MySqlDbType.VarChar).Value = IncidentNumber
            MyNewIncidentCmd.Parameters.Add("@LocalIncidentNumber", MySqlDbType.VarChar).Value = LocalIncidentNumber
            ' A date the parsers left as Nothing is sent as the Date default value.
            MyNewIncidentCmd.Parameters.Add("@DispatchDate", MySqlDbType.Date).Value = DispatchDate
            MyNewIncidentCmd.Parameters.Add("@DispatchTime", MySqlDbType.VarChar).Value = DispatchTime
            MyNewIncidentCmd.Parameters.Add("@EnrouteDate", MySqlDbType.Date).Value = EnrouteDate
            MyNewIncidentCmd.Parameters.Add("@EnrouteTime", MySqlDbType.VarChar).Value = EnrouteTime
            MyNewIncidentCmd.Parameters.Add("@OnsceneDate", MySqlDbType.Date).Value = OnsceneDate
            MyNewIncidentCmd.Parameters.Add("@OnsceneTime", MySqlDbType.VarChar).Value = OnsceneTime
            MyNewIncidentCmd.Parameters.Add("@CloseDate", MySqlDbType.Date).Value = CloseDate
            MyNewIncidentCmd.Parameters.Add("@CloseTime", MySqlDbType.VarChar).Value = CloseTime
            MyNewIncidentCmd.Parameters.Add("@StreetNumber", MySqlDbType.VarChar).Value = StreetNumber
            MyNewIncidentCmd.Parameters.Add("@StreetPrefix", MySqlDbType.VarChar).Value = StreetPrefix
            MyNewIncidentCmd.Parameters.Add("@StreetName", MySqlDbType.VarChar).Value = StreetName
            MyNewIncidentCmd.Parameters.Add("@StreetSuffix", MySqlDbType.VarChar).Value = StreetSuffix
            MyNewIncidentCmd.Parameters.Add("@StreetType", MySqlDbType.VarChar).Value = StreetType
            MyNewIncidentCmd.Parameters.Add("@CrossStreet", MySqlDbType.VarChar).Value = CrossStreet
            MyNewIncidentCmd.Parameters.Add("@IncidentDescription", MySqlDbType.VarChar).Value = Description
            MyNewIncidentCmd.Parameters.Add("@CallerName", MySqlDbType.VarChar).Value = ""
            MyNewIncidentCmd.Parameters.Add("@CallerPhoneNumber", MySqlDbType.VarChar).Value = ""
            MyNewIncidentCmd.Parameters.Add("@City", MySqlDbType.VarChar).Value = Municipality
            MyNewIncidentCmd.Parameters.Add("@State", MySqlDbType.VarChar).Value = "NY"
            MyNewIncidentCmd.Parameters.Add("@ZipCode", MySqlDbType.VarChar).Value = ZipCode
            MyNewIncidentCmd.Parameters.Add("@Appartment", MySqlDbType.VarChar).Value = Apt
            MyNewIncidentCmd.Parameters.Add("@RipAndRun", MySqlDbType.LongText).Value = Naritive
            MyNewIncidentCmd.Parameters.Add("@Direction", MySqlDbType.VarChar).Value = Direction
            MyNewIncidentCmd.Parameters.Add("@MyFDIDNumber", MySqlDbType.VarChar).Value = DepartmentFDID
            MyNewIncidentCmd.Parameters.Add("@MyState", MySqlDbType.VarChar).Value = "NY"
            ' The connection is opened only after every parameter is set, and any failure is
            ' logged without retrying.
            MyNewIncidentConnection.Open()
            MyNewIncidentCmd.ExecuteNonQuery()
            MyNewIncidentConnection.Close()
            LogListBox.Items.Add("Database updated successfully")
            LogListBox.Items.Add("")
        Catch ex As Exception
            LogListBox.Items.Add("DATABASE WRITE ERROR " & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the four dates, four times and the full message text on the row found by
    ''' CheckIfIncidentExists; address, description and both incident numbers keep their first
    ''' inserted values.
    ''' </summary>
    Private Sub UpdateIncidentTimes()
        Try
            'Initialize my sql database connection information
            Dim myUpdateIncidentConnection As New MySqlConnection(MysqlDatabaseConnectionString)
            Dim sql As String = "UPDATE Incidents SET DispatchDateNFIRS=@DispatchDate, " _
                               & "DispatchTimeNFIRS=@DispatchTime, " _
                               & " EnrouteDateNFIRS=@EnrouteDate, " _
                               & "EnrouteTimeNFIRS=@EnrouteTime, " _
                               & "OnSceneDateNFIRS=@OnsceneDate, " _
                               & "OnsceneTimeNFIRS=@OnsceneTime, " _
                               & "CloseDateNFIRS=@CloseDate, " _
                               & "CloseTimeNFIRS=@CloseTime, " _
                               & "RipAndRun=@RipAndRun " _
                               & "WHERE IncidentID = @IncidentID " _
                               & "AND Customers_CustomerID = @CustomerID"
            Dim myUpdateIncidentCmd As New MySqlCommand(sql, myUpdateIncidentConnection)
            'Pass query string values
            myUpdateIncidentCmd.Parameters.Add("@DispatchDate", MySqlDbType.Date).Value = DispatchDate
            myUpdateIncidentCmd.Parameters.Add("@DispatchTime", MySqlDbType.VarChar).Value = DispatchTime
            myUpdateIncidentCmd.Parameters.Add("@EnrouteDate", MySqlDbType.Date).Value = EnrouteDate
            myUpdateIncidentCmd.Parameters.Add("@EnrouteTime", MySqlDbType.VarChar).Value = EnrouteTime
            myUpdateIncidentCmd.Parameters.Add("@OnsceneDate", MySqlDbType.Date).Value = OnsceneDate
            myUpdateIncidentCmd.Parameters.Add("@OnsceneTime", MySqlDbType.VarChar).Value = OnsceneTime
            myUpdateIncidentCmd.Parameters.Add("@CloseDate", MySqlDbType.Date).Value = CloseDate
            myUpdateIncidentCmd.Parameters.Add("@CloseTime", MySqlDbType.VarChar).Value = CloseTime
            myUpdateIncidentCmd.Parameters.Add("@RipAndRun", MySqlDbType.LongText).Value = Naritive
            ' GlobalIncidentID was set by the lookup just before this call, and the customer
            ' condition limits the update to that customer's row.
            myUpdateIncidentCmd.Parameters.AddWithValue("@IncidentID", GlobalIncidentID)
            myUpdateIncidentCmd.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            'Open database and execute update
            myUpdateIncidentConnection.Open()
            myUpdateIncidentCmd.ExecuteNonQuery()
            myUpdateIncidentConnection.Close()
            LogListBox.Items.Add("Times updated successfully")
            LogListBox.Items.Add("")
        Catch ex As Exception
            LogListBox.Items.Add("DATABASE WRITE ERROR TIMES" & vbCr & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same "Admin" rule as form load, but watches a different text box, so typing
    ''' there switches modes while the form is open.
    ''' </summary>
    Private Sub SubjectFilterTextBox2_TextChanged(sender As Object, e As EventArgs) Handles SubjectFilterTextBox2.TextChanged
        Try
            'Hide or show import/parse button based on subject of filter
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
    ''' Re-parses the message file saved by the last mail pass without contacting the mail server,
    ''' which lets a saved message be parsed and stored again. It then refreshes the attendance
    ''' form's incident list if that form has a window.
    ''' </summary>
    Private Sub ParseIncidentButton_Click(sender As Object, e As EventArgs) Handles ParseIncidentButton.Click
        Try
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()
            Refresh()
            ReadIncident()

            'Refresh Incident List on Add Incident Screen.
            If frmAddIncidentAttendanceProxReader.IsHandleCreated Then Call frmAddIncidentAttendanceProxReader.RefreshIncidentList()

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Re-enables and shows the attendance form and refreshes its list, only when that form already
    ''' has a window handle; any error is ignored so closing is never blocked.
    ''' </summary>
    Private Sub frmTompkins_Importer_Closing(sender As Object, e As EventArgs) Handles Me.Closing
        'Refresh Incident List on Add Incident Screen.
        Try
            If frmAddIncidentAttendanceProxReader.IsHandleCreated Then
                frmAddIncidentAttendanceProxReader.Enabled = True
                frmAddIncidentAttendanceProxReader.Show()
                Call frmAddIncidentAttendanceProxReader.RefreshIncidentList()
            End If

        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Disposing after close releases the form and its controls; any later use needs a new
    ''' instance, whose field initializers read MainMenu's values again.
    ''' </summary>
    Private Sub frm_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class
