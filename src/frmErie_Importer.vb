' Pulls incident e-mails from a POP3 mailbox, turns each accepted message body into one incident
' record and inserts that record into the MySQL Incidents table for the current customer.
' GetMailButton_Click downloads each message and writes its plain-text body to MessageFilePath;
' ReadIncident loads that file line by line into RawIncidentListBox; ParseIncident scans those
' lines into the form-level fields and then calls GetMaxIncidentNumber, LookupZipCode,
' PopulateIncidentListBox, CheckForDuplicates and UpdateDatabase in that order. The Friend fields
' hold exactly one incident at a time, so ParseIncident clears them before each message.
' LoadStation must run before any import, because it fills the station values that the insert
' writes. ImportFailed is cleared before each parse and read afterwards to decide whether the
' message is deleted from the server.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports MailBee
Imports MailBee.Mime

''' <summary>
''' The form is both the import screen and the holder of the record being built: every parse step
''' writes the shared fields below rather than passing values along.
''' </summary>
Public Class frmErie_Importer

   Friend ApplicationPath As String = System.Windows.Forms.Application.StartupPath
   Friend MySqlDatabaseConnectionString As String = MainMenu.MySqlDatabaseConnectionString
   Friend GlobalCustomerID As String = MainMenu.GlobalCustomerID
   ''' <summary>
   ''' FileOpen in Output mode truncates this file on every accepted message, so it only ever holds
   ''' the body of the latest one; ParseIncidentButton_Click re-reads it later.
   ''' </summary>
   Friend MessageFilePath As String = ApplicationPath & "\Data\Incident_Message.txt"
   Friend AttachmentFilePath As String = ApplicationPath & "\Data\Incident_Attachment.txt"
   ''' <summary>
   ''' Set by GetMaxIncidentNumber: the highest stored IncidentNFIRS plus one, or the two-digit year
   ''' followed by "00001" when the customer has none yet.
   ''' </summary>
   Friend IncidentNumber As String = String.Empty
   ''' <summary>
   ''' ParseIncident only clears this, and CheckForDuplicates queries only when it has at least two
   ''' characters; otherwise DuplicateIncident keeps whatever value it last held.
   ''' </summary>
   Friend LocalIncidentNumber As String = String.Empty
   ''' <summary>
   ''' Dispatch defaults to today in ParseIncident and is replaced by the mail's received date when
   ''' that date is after 1/1/2010; the other three dates are then copied from it.
   ''' </summary>
   Friend DispatchDate As Date
   ''' <summary>
   ''' Times are kept as "HH:mm" text, not as part of the Date fields, and only the dispatch time is
   ''' ever filled.
   ''' </summary>
   Friend DispatchTime As String = String.Empty
   Friend EnrouteDate As Date
   Friend EnrouteTime As String = String.Empty
   Friend OnsceneDate As Date
   Friend OnsceneTime As String = String.Empty
   Friend CloseDate As Date
   Friend CloseTime As String = String.Empty
   ''' <summary>
   ''' Taken from the last space-separated word of the location text; it feeds both the zip lookup
   ''' and the City column.
   ''' </summary>
   Friend Municipality As String
   Friend ZipCode As String = String.Empty
   Friend LocationName As String = String.Empty
   Friend StreetPrefix As String = String.Empty
   Friend StreetNumber As String = String.Empty
   Friend StreetName As String = String.Empty
   Friend StreetSuffix As String = String.Empty
   Friend StreetType As String = String.Empty
   Friend State As String = String.Empty
   Friend Apt As String = String.Empty
   Friend Description As String = String.Empty
   Friend CrossStreet As String = String.Empty
   Friend CallerName As String = String.Empty
   Friend CallerPhone As String = String.Empty
   ''' <summary>
   ''' Every trimmed body line joined with CRLF; it is stored whole in the RipAndRun column.
   ''' </summary>
   Friend Naritive As String = String.Empty
   ''' <summary>
   ''' "1" marks an address with a house number, "2" an intersection written with "&amp;".
   ''' </summary>
   Friend Direction As String = String.Empty
   Friend MaxIncidentNumber As Integer = 0
   Friend DispatchDateFilter As Date = Date.Today
   Friend CloseDateFilter As Date = Date.Today
   ''' <summary>
   ''' Received date from the current message's header, set in the download loop before ReadIncident
   ''' runs.
   ''' </summary>
   Friend MailReceivedDate As Date
   ''' <summary>
   ''' MyFDIDNumber and MyState come from the FireStation rows read in LoadStation; with several
   ''' rows the last one read wins.
   ''' </summary>
   Friend MyFDIDNumber As String = String.Empty
   Friend MyState As String = String.Empty
   ''' <summary>
   ''' Set by CheckForDuplicates; when True, UpdateDatabase skips the insert.
   ''' </summary>
   Friend DuplicateIncident As Boolean = False
   ' Set when the incident could not be read back or stored; its message then stays on the server.
   Private ImportFailed As Boolean = False

   ''' <summary>
   ''' Startup order matters: TestDatabaseConnection leaves GetMailButton disabled unless the
   ''' database opens, and LoadStation must have filled the station fields before any import is run.
   ''' </summary>
   Private Sub frmErie_Importer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Try
         LogListBox.Items.Clear()
         IncidentListBox.Items.Clear()
         RawIncidentListBox.Items.Clear()
         MailBee.Global.LicenseKey = "YOUR-MAILBEE-LICENSE-KEY"
         FireStationTableAdapter.Fill(DataDemonDataSet.FireStation, CInt(GlobalCustomerID))
         ' The text "Admin" swaps the mail button for the button that only re-parses the saved
         ' message file.
         If SubjectFilterTextBox.Text = "Admin" Then
            GetMailButton.Visible = False
            ParseIncidentButton.Visible = True
         Else
            GetMailButton.Visible = True
            ParseIncidentButton.Visible = False
         End If
         TestDatabaseConnection()
         GetMaxIncidentNumber()
         LoadStation()
      Catch ex As Exception
         MessageBox.Show(ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
   End Sub

   ''' <summary>
   ''' Opens and closes one connection as a probe; the mail button is enabled only after Open
   ''' succeeds, so a failed probe leaves imports unavailable until the form is reloaded.
   ''' </summary>
   Private Sub TestDatabaseConnection()
      Try
         GetMailButton.Enabled = False
         Dim myMySqlConnection As New MySqlConnection(MySqlDatabaseConnectionString)
         myMySqlConnection.Open()
         myMySqlConnection.Close()
         myMySqlConnection.Dispose()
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
   ''' Reads every FireStation row for the customer and overwrites the two fields on each row; no
   ''' rows leaves them at their earlier values, empty at first.
   ''' </summary>
   Public Sub LoadStation()
      Try
         Dim myMySqlConnection As New MySqlConnection(MySqlDatabaseConnectionString)
         myMySqlConnection.Open()
         Dim mySqlQuery As String = "SELECT FDID, State FROM FireStation WHERE Customers_CustomerID = @CustomerID"
         Dim myMySqlCommand As New MySqlCommand(mySqlQuery, myMySqlConnection)
         myMySqlCommand.Parameters.Add("@CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
         ' CloseConnection makes closing the reader also close the connection.
         Dim myMySqlDataReader As MySqlDataReader = myMySqlCommand.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
         If myMySqlDataReader.HasRows Then
            Do While myMySqlDataReader.Read()
               MyFDIDNumber = myMySqlDataReader("FDID").ToString
               MyState = myMySqlDataReader("State").ToString
            Loop
         End If
         myMySqlDataReader.Close()
         myMySqlConnection.Close()
         myMySqlCommand.Dispose()
         myMySqlConnection.Dispose()
      Catch ex As Exception
         MessageBox.Show(ex.Message, "Error Loading Station", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
   End Sub

   ''' <summary>
   ''' Handles at most 25 messages per click, numbered from 1 as POP3 does; with 40 in the inbox,
   ''' messages 1 to 25 are handled and the other 15 wait for the next click.
   ''' </summary>
   Private Sub GetMailButton_Click(sender As Object, e As EventArgs) Handles GetMailButton.Click
      Try
         ' Stops before touching the mailbox when no network is available.
         If My.Computer.Network.IsAvailable = False Then
            MessageBox.Show("Network Connection Failure", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
         End If
         Cursor = Cursors.WaitCursor
         LogListBox.Items.Clear()
         IncidentListBox.Items.Clear()
         RawIncidentListBox.Items.Clear()
         NumberOfProcessedTextBox.Text = 0
         UnknowSenderCountTextBox.Text = 0
         LogListBox.Items.Add("Import Started")
         Refresh()
         LogListBox.Items.Add("Connecting to mail server........")
         Refresh()
         Dim pop3 As New MailBee.Pop3Mail.Pop3
         Dim PopServerName As String = PopHostTextBox.Text
         Dim PopAccountName As String = UserNameTextBox.Text
         Dim PopAccountPassword As String = PasswordTextBox.Text
         Dim MailFrom As String = AcceptEmailFromTextBox.Text
         Dim SubjectFilter As String = SubjectFilterTextBox.Text
         Dim popPort As Integer = popPortNumber.Value
         Dim PopMailFrom As String = String.Empty
         Dim PopMailTo As String = String.Empty
         Dim PopMailSubject As String = String.Empty
         Dim MessageCounter As Integer = 0
         Dim InvalidMailCounter As Integer = 0
         Dim MaxMessageProccess As Integer = 25
         Dim PopLogPath As String = ApplicationPath & "\Data\POP_log.txt"
         ' The session is logged to POP_log.txt and the log is cleared at the start of each run,
         ' so it only holds the latest session.
         pop3.Log.Enabled = True
         pop3.Log.Filename = PopLogPath
         pop3.Log.DisableOnException = True
         pop3.Log.Clear()
         Cursor = Cursors.WaitCursor
         pop3.Connect(PopServerName, popPort)
         pop3.Login(PopAccountName, PopAccountPassword)
         Dim InboxCount As Integer = pop3.InboxMessageCount
         InboxCountTextBox.Text = InboxCount.ToString
         LogListBox.Items.Add("Connection Successful")
         LogListBox.Items.Add("")
         Refresh()
         If InboxCount > 0 Then
            ' Caps the loop at the inbox size: with 10 messages MaxMessageProccess becomes 10 and
            ' the loop runs 1 to 10.
            If InboxCount <= MaxMessageProccess Then
               MaxMessageProccess = InboxCount
            End If
            For I As Integer = 1 To MaxMessageProccess
               PopMailFrom = pop3.DownloadMessageHeader(I).From.Email.Trim
               PopMailTo = pop3.DownloadMessageHeader(I).To.AsString.Trim
               PopMailSubject = pop3.DownloadMessageHeader(I).Subject.Trim
               MailReceivedDate = pop3.DownloadMessageHeader(I).DateReceived
               LogListBox.Items.Add("From: " & PopMailFrom)
               LogListBox.Items.Add("Subject: " & PopMailSubject)
               ' An empty accepted-sender box lets every sender through; otherwise the sender
               ' address must equal the box text.
               If PopMailFrom = MailFrom Or MailFrom = "" Then
                  ' The subject test is a case-sensitive substring match, and an empty filter
                  ' accepts any subject.
                  If PopMailSubject.Contains(SubjectFilter) Or SubjectFilter = "" Then
                     ' email is typed Object, so MakePlainBodyFromHtmlBody, bodyPlainText and
                     ' attachments are bound at run time; a plain-text body is built from the HTML
                     ' one so the parser always gets text lines.
                     Dim email As Object = pop3.DownloadEntireMessage(I)
                     email.MakePlainBodyFromHtmlBody()
                     Dim msgBody As String = email.bodyPlainText.ToString()
                     Try
                        If File.Exists(MessageFilePath) = False Then
                           File.Create(MessageFilePath).Dispose()
                        End If
                        ' File number 3 is opened, written and closed within this block, and
                        ' Output mode replaces the previous message's body.
                        FileOpen(3, MessageFilePath, OpenMode.Output)
                        PrintLine(3, msgBody)
                        FileClose(3)
                     Catch ex As Exception
                        LogListBox.Items.Add("FAILURE TO SAVE MSG BODY" & Chr(13) & ex.Message)
                     End Try
                     Try
                        If File.Exists(AttachmentFilePath) = False Then
                           File.Create(AttachmentFilePath).Dispose()
                        End If
                        If email.HasAttachments Then
                           ' Every attachment is saved to the same AttachmentFilePath.
                           For Each attachment As MailBee.Mime.Attachment In email.attachments
                              attachment.Save(AttachmentFilePath, True)
                           Next
                        End If
                     Catch ex As Exception
                        LogListBox.Items.Add("FAILURE TO DOWNLOAD ATTACHMENTS" & Chr(13) & ex.Message)
                     End Try
                     ' ReadIncident catches its own errors. If reading the saved body or the
                     ' database insert failed, the message stays on the server for the next run.
                     ImportFailed = False
                     ReadIncident()
                     ' POP3 only marks a message for deletion; the server removes marked messages
                     ' when the session ends with Disconnect, which is also why the numbers of
                     ' later messages stay valid inside this loop. Early exits inside
                     ' ParseIncident (not an incident, 2ND ALERT, a read error in one of its
                     ' blocks) leave ImportFailed False, so those messages are deleted too.
                     If Not ImportFailed Then pop3.DeleteMessage(I)
                     MessageCounter += 1
                     NumberOfProcessedTextBox.Text = MessageCounter.ToString
                     Refresh()
                  Else
                     ' A message from an accepted sender but with the wrong subject is deleted
                     ' without being read.
                     pop3.DeleteMessage(I)
                     InvalidMailCounter += 1
                     LogListBox.Items.Add("Incorrect Subject..Email Deleted")
                     LogListBox.Items.Add("")
                     UnknowSenderCountTextBox.Text = InvalidMailCounter.ToString
                     Refresh()
                  End If
               Else
                  ' A message from any other sender is deleted unread.
                  pop3.DeleteMessage(I)
                  InvalidMailCounter += 1
                  LogListBox.Items.Add("Unknown Sender..Email Deleted")
                  LogListBox.Items.Add("")
                  UnknowSenderCountTextBox.Text = InvalidMailCounter.ToString
                  Refresh()
               End If
               ' Shows how many messages remain; with 30 in the inbox, 3 rejected and 5 processed,
               ' it shows 22.
               InboxCountTextBox.Text = (InboxCount - InvalidMailCounter - MessageCounter).ToString
               ' Lets the form repaint and respond between messages, since the whole loop runs on
               ' the UI thread.
               Application.DoEvents()
            Next
            Try
               ' Disconnect ends the session, which is when the marked deletions take effect; any
               ' error here is ignored so the completion message still appears.
               pop3.Disconnect()
            Catch
            End Try
            LogListBox.Items.Add("")
            LogListBox.Items.Add("Import Complete")
            Refresh()
            Cursor = Cursors.Default
            MessageBox.Show("Incident import complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
         Else
            LogListBox.Items.Add("Mailbox is empty")
            Refresh()
            Cursor = Cursors.Default
            MessageBox.Show("Mailbox is empty", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End If
      Catch ex As Exception
         ' Connect, login and header failures all land here, ending the run; deletions already
         ' marked only take effect if the session was ended by Disconnect.
         LogListBox.Items.Add("ERROR" & Chr(13) & ex.Message)
         Cursor = Cursors.Default
      End Try
   End Sub

   ''' <summary>
   ''' RawIncidentListBox is the line buffer for ParseIncident, which reads it by index. A missing
   ''' or unreadable message file sets ImportFailed, and so does a failed insert in UpdateDatabase;
   ''' failures in ParseIncident's own blocks do not set it.
   ''' </summary>
   Private Sub ReadIncident()
      Try
         RawIncidentListBox.Items.Clear()
         Dim fs As New StreamReader(MessageFilePath)
         While fs.EndOfStream = False
            RawIncidentListBox.Items.Add(fs.ReadLine)
         End While
         fs.Close()
         fs.Dispose()
         ParseIncident()
      Catch ex As Exception
         MessageBox.Show("ERROR READING INCIDENT" & Chr(13) & ex.Message)
         ImportFailed = True
         Cursor = Cursors.Default
      End Try
   End Sub

   Private Sub ParseIncident()
      Dim Incident As String = ""
      Dim StartPosition As Integer = 0
      Dim EndPossition As Integer = 0
      Dim LengthIncident As Integer = 0
      Dim TotalItems As Integer = RawIncidentListBox.Items.Count
      Dim CounterKey As Integer = 1
      'NULL all variables
      IncidentNumber = String.Empty
      LocalIncidentNumber = String.Empty
      Description = String.Empty
      LocationName = String.Empty
      StreetNumber = String.Empty
      StreetPrefix = String.Empty
      StreetName = String.Empty
      StreetSuffix = String.Empty
      StreetType = String.Empty
      Municipality = String.Empty
      State = String.Empty
      ZipCode = String.Empty
      Apt = String.Empty
      CrossStreet = String.Empty
      Direction = "1"
      ' Format returns text, which is converted back to a Date at midnight today; it stays the
      ' dispatch date unless the mail date replaces it below.
      DispatchDate = Format(Now, "MM/dd/yyyy")
      DispatchTime = String.Empty
      ' Nothing for a Date is its minimum value; the times section overwrites all three dates with
      ' DispatchDate.
      EnrouteDate = Nothing
      EnrouteTime = String.Empty
      OnsceneDate = Nothing
      OnsceneTime = String.Empty
      CloseDate = Nothing
      CloseTime = String.Empty
      CallerName = String.Empty
      CallerPhone = String.Empty
      Naritive = String.Empty
      'GET NATURE
      Try
         CounterKey = 0
         Incident = ""
         LengthIncident = 0
         StartPosition = 0
         ' An empty body makes Items(0) throw, which the catch below logs before leaving without
         ' an import.
         Incident = RawIncidentListBox.Items(CounterKey)
         Do Until Incident.Contains("Nature:") Or CounterKey >= TotalItems
            Incident = RawIncidentListBox.Items(CounterKey)
            CounterKey += 1
         Loop
         LengthIncident = Incident.Length
         If Not Incident.Contains("Nature:") Then
            LogListBox.Items.Add("This is not an incident")
            ' VB turns the text in the box into a number before adding 1, so "3" becomes 4.
            UnknowSenderCountTextBox.Text = UnknowSenderCountTextBox.Text + 1
            Exit Sub
         End If
      Catch ex As Exception
         LogListBox.Items.Add("ERROR READING NATURE:" & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
         Exit Sub
      End Try
      'SKIP 2ND ALERT MESSAGES
      Try
         CounterKey = 0
         Incident = ""
         LengthIncident = 0
         StartPosition = 0
         Incident = RawIncidentListBox.Items(CounterKey)
         ' A "2ND ALERT" on any line skips the whole message.
         Do Until Incident.Contains("2ND ALERT") Or CounterKey >= TotalItems
            Incident = RawIncidentListBox.Items(CounterKey)
            CounterKey += 1
         Loop
         LengthIncident = Incident.Length
         If Incident.Contains("2ND ALERT") Then
            LogListBox.Items.Add("2ND ALERT Skipping Import")
            LogListBox.Items.Add("")
            ' The mail loop writes MessageCounter into this box right after ReadIncident returns,
            ' so this increment only lasts when the parse was started from ParseIncidentButton.
            NumberOfProcessedTextBox.Text = NumberOfProcessedTextBox.Text + 1
            Exit Sub
         End If
      Catch ex As Exception
         LogListBox.Items.Add("ERROR READING 2ND ALERT" & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
         Exit Sub
      End Try
      'GET ADDRESS
      Try
         CounterKey = 0
         Incident = ""
         LengthIncident = 0
         StartPosition = 0
         EndPossition = 0
         Incident = RawIncidentListBox.Items(CounterKey)
         Do Until Incident.Contains("Location:") Or CounterKey >= TotalItems
            Incident = RawIncidentListBox.Items(CounterKey)
            CounterKey += 1
         Loop
         LengthIncident = Incident.Length
         ' Every trim below runs only while the text is longer than 10 characters, so short
         ' locations keep their remaining words unsplit.
         If LengthIncident > 10 Then
            EndPossition = Incident.IndexOf("Location:")
            ' IndexOf + 10 starts just after the 9-character "Location:" label, and Trim drops the
            ' space after it; at most 300 characters are kept.
            Incident = Trim(Mid(Incident, EndPossition + 10, 300)).Trim
            If Incident.Contains("<http") And Incident.Contains(">") Then
               StartPosition = Incident.IndexOf("<")
               EndPossition = Incident.IndexOf(">")
               ' Keeps the text before "<" and resumes one character after ">", at most 50
               ' characters, so an embedded "<http...>" link is dropped from the address.
               Incident = Mid(Incident, 1, StartPosition) & Mid(Incident, EndPossition + 2, 50)
            End If
            LengthIncident = Incident.Length
            If LengthIncident > 10 Then
               If Incident.Contains("Remark:") Then
                  EndPossition = Incident.LastIndexOf("Remark:")
                  ' Mid(s, 1, p) takes the p characters before the last "Remark:", dropping the
                  ' label and all that follows it.
                  Incident = Trim(Mid(Incident, 1, EndPossition)).Trim
               End If
            End If
            LengthIncident = Incident.Length
            If LengthIncident > 10 Then
               If Incident.Contains("TOWN") Then
                  EndPossition = Incident.LastIndexOf("TOWN")
                  Incident = Trim(Mid(Incident, 1, EndPossition)).Trim
               End If
            End If
            'GET MUNCIPALITY
            LengthIncident = Incident.Length
            If LengthIncident > 10 Then
               If Incident.Contains(" ") Then
                  EndPossition = Incident.LastIndexOf(" ")
                  ' The last word becomes the municipality, at most 20 characters, and the rest
                  ' stays as the street text: "12 N MAIN ST EDEN" gives "EDEN" and "12 N MAIN ST".
                  Municipality = Trim(Mid(Incident, EndPossition + 2, 20)).Trim
                  Incident = Trim(Mid(Incident, 1, EndPossition)).Trim
               End If
            End If
            LengthIncident = Incident.Length
            If LengthIncident > 10 Then
               If Incident.Contains("APT:") Then
                  EndPossition = Incident.LastIndexOf("APT:")
                  ' Keeps at most 8 characters after the 4-character "APT:" label, then cuts the
                  ' label off the street text.
                  Apt = Trim(Mid(Incident, EndPossition + 5, 8)).Trim
                  Incident = Trim(Mid(Incident, 1, EndPossition)).Trim
               End If
            End If
            If Incident.Contains("&") Then
               EndPossition = Incident.IndexOf("&")
               ' An intersection: the text before "&", less the character just before it, is the
               ' street, and up to 25 characters after it are the cross street, so "MAIN ST & ELM
               ' ST" gives "MAIN ST" and "ELM ST". A leading "&" makes the Mid length negative,
               ' which throws into the catch below.
               StreetName = Trim(Mid(Incident, 1, EndPossition - 1)).Trim
               CrossStreet = Trim(Mid(Incident, EndPossition + 2, 25)).Trim
               StreetNumber = ""
               Direction = "2"
            Else
               ' The first word is taken as the house number: "123 N MAIN ST" gives "123" and "N
               ' MAIN ST". Text with no space makes the Mid length -1, which throws into the catch
               ' below.
               EndPossition = Incident.IndexOf(" ")
               StreetNumber = Trim(Mid(Incident, 1, EndPossition)).Trim
               StreetName = Trim(Mid(Incident, EndPossition + 1, 50)).Trim
               CrossStreet = ""
               Direction = "1"
               If Not IsNumeric(StreetNumber) Then StreetNumber = ""
            End If
            ' Two-letter tests only match a single letter followed by a space, so "NE MAIN" is
            ' left for the three-letter tests; "N MAIN ST" gives prefix "N" and name "MAIN ST",
            ' capped at 20 characters.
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
            ' The suffix checks look at the last word: a space followed by NE, NW, SE, SW, N, S,
            ' E or W.
            LengthIncident = StreetName.Length
            ' LengthIncident is taken once before the suffix tests, and Mid(StreetName,
            ' LengthIncident - 2, 3) is the last three characters: "MAIN ST NE" (10 long) gives "
            ' NE", so the suffix is "NE" and the name "MAIN ST".
            If LengthIncident >= 4 Then
               If Mid(StreetName, LengthIncident - 2, 3).Contains(" NE") Then
                  StreetSuffix = "NE"
                  StreetName = Mid(StreetName, 1, LengthIncident - 3).Trim
               End If
               If Mid(StreetName, LengthIncident - 2, 3).Contains(" NW") Then
                  StreetSuffix = "NW"
                  StreetName = Mid(StreetName, 1, LengthIncident - 3).Trim
               End If
               If Mid(StreetName, LengthIncident - 2, 3).Contains(" SE") Then
                  StreetSuffix = "SE"
                  StreetName = Mid(StreetName, 1, LengthIncident - 3).Trim
               End If
               If Mid(StreetName, LengthIncident - 2, 3).Contains(" SW") Then
                  StreetSuffix = "SW"
                  StreetName = Mid(StreetName, 1, LengthIncident - 3).Trim
               End If
               ' The one-letter tests read the last two characters: "MAIN ST W" (9 long) gives "
               ' W", leaving "MAIN ST".
               If Mid(StreetName, LengthIncident - 1, 2).Contains(" N") Then
                  StreetSuffix = "N"
                  StreetName = Mid(StreetName, 1, LengthIncident - 2).Trim
               End If
               If Mid(StreetName, LengthIncident - 1, 2).Contains(" S") Then
                  StreetSuffix = "S"
                  StreetName = Mid(StreetName, 1, LengthIncident - 2).Trim
               End If
               If Mid(StreetName, LengthIncident - 1, 2).Contains(" E") Then
                  StreetSuffix = "E"
                  StreetName = Mid(StreetName, 1, LengthIncident - 2).Trim
               End If
               If Mid(StreetName, LengthIncident - 1, 2).Contains(" W") Then
                  StreetSuffix = "W"
                  StreetName = Mid(StreetName, 1, LengthIncident - 2).Trim
               End If
               LengthIncident = StreetName.Length
               ' A space two, three or four places from the end marks a last word of one to three
               ' characters as the street type: "MAIN ST" gives "ST" and "MAIN". A numeric last
               ' word stays in the name, so "ROUTE 20" keeps its name and the type is cleared on
               ' the last line of this block. A four-character name with no space reaches Mid
               ' position 0, which throws into the catch below with earlier fields kept.
               If LengthIncident >= 4 Then
                  If Mid(StreetName, LengthIncident - 2, 1).Contains(" ") Then
                     StreetType = Mid(StreetName, LengthIncident - 1, 2).Trim
                     If Not IsNumeric(StreetType) Then
                        StreetName = Mid(StreetName, 1, LengthIncident - 3).Trim
                     End If
                  ElseIf Mid(StreetName, LengthIncident - 3, 1).Contains(" ") Then
                     StreetType = Mid(StreetName, LengthIncident - 2, 3).Trim
                     If Not IsNumeric(StreetType) Then
                        StreetName = Mid(StreetName, 1, LengthIncident - 4).Trim
                     End If
                  ElseIf Mid(StreetName, LengthIncident - 4, 1).Contains(" ") Then
                     StreetType = Mid(StreetName, LengthIncident - 3, 4).Trim
                     If Not IsNumeric(StreetType) Then
                        StreetName = Mid(StreetName, 1, LengthIncident - 5).Trim
                     End If
                  End If
               End If
            End If
            If IsNumeric(StreetType) Then StreetType = ""
         End If
      Catch ex As Exception
         LogListBox.Items.Add("ERROR READING INCIDENT ADDRESS" & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
      End Try
      'GET DESCRIPTION
      Try
         CounterKey = 0
         Incident = ""
         LengthIncident = 0
         StartPosition = 0
         Incident = RawIncidentListBox.Items(CounterKey)
         Do Until Incident.Contains("Nature:") Or CounterKey >= TotalItems
            Incident = RawIncidentListBox.Items(CounterKey)
            CounterKey += 1
         Loop
         LengthIncident = Incident.Length
         If LengthIncident > 10 Then
            StartPosition = Incident.IndexOf("Nature:")
            ' Takes at most 50 characters after the 7-character "Nature:" label and then cuts
            ' before any "Location:" or "Remark:" on the same line: "Nature: STRUCTURE FIRE
            ' Location: 12 MAIN ST" gives "STRUCTURE FIRE".
            Description = Trim(Mid(Incident, StartPosition + 8, 50)).Trim
         End If
         LengthIncident = Description.Length
         If LengthIncident > 10 Then
            If Description.Contains("Location:") Then
               StartPosition = Description.IndexOf("Location:")
               Description = Trim(Mid(Description, 1, StartPosition)).Trim
            End If
         End If
         LengthIncident = Description.Length
         If LengthIncident > 10 Then
            If Description.Contains("Remark:") Then
               StartPosition = Description.IndexOf("Remark:")
               Description = Trim(Mid(Description, 1, StartPosition)).Trim
            End If
         End If
      Catch ex As Exception
         LogListBox.Items.Add("ERROR READING INCIDENT NATURE" & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
      End Try
      'GET CALLER INFO
      Try
         CounterKey = 0
         Incident = ""
         LengthIncident = 0
         StartPosition = 0
         Incident = RawIncidentListBox.Items(CounterKey)
         ' Only finds the "Remark:" line and the position of its first colon; CallerName and
         ' CallerPhone keep the empty values set above.
         Do Until Incident.Contains("Remark:") Or CounterKey >= TotalItems
            Incident = RawIncidentListBox.Items(CounterKey)
            CounterKey += 1
         Loop
         LengthIncident = Incident.Length
         If LengthIncident > 10 Then
            StartPosition = Incident.IndexOf(":")
         End If
      Catch ex As Exception
         LogListBox.Items.Add("ERROR READING INCIDENT REMARKS" & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
      End Try
      'GET TIMES
      Try
         If IsDate(MailReceivedDate) Then
            ' A mail date on or before 1/1/2010 leaves dispatch at today with no dispatch time.
            If MailReceivedDate > #1/1/2010# Then
               DispatchDate = Format(MailReceivedDate, "MM/dd/yyyy")
               DispatchTime = Format(MailReceivedDate, "HH:mm")
            End If
         End If
         ' Enroute, on-scene and close all take the dispatch date, and their times stay empty.
         EnrouteDate = DispatchDate
         OnsceneDate = DispatchDate
         CloseDate = DispatchDate
      Catch ex As Exception
         LogListBox.Items.Add(Now & "  ERROR READING TIMES" & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
      End Try
      'GET NOTES
      Try
         CounterKey = 0
         Incident = ""
         LengthIncident = 0
         StartPosition = 0
         Incident = RawIncidentListBox.Items(CounterKey)
         ' Every body line, matched or not, goes into the narrative in its original order.
         Do Until CounterKey >= TotalItems
            Incident = RawIncidentListBox.Items(CounterKey)
            Naritive += Trim(Incident) + vbCrLf
            CounterKey += 1
         Loop
      Catch ex As Exception
         LogListBox.Items.Add("ERROR READING INCIDENT NOTES" & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
      End Try
      ' Order matters: the number is read again for each message so back-to-back imports follow
      ' the rows just inserted; the zip lookup needs Municipality; the duplicate check needs
      ' IncidentNumber; and the insert reads DuplicateIncident.
      GetMaxIncidentNumber()
      LookupZipCode()
      PopulateIncidentListBox()
      CheckForDuplicates()
      UpdateDatabase()
   End Sub

   Private Sub GetMaxIncidentNumber()
      Try
         Dim CurrentDate As Date = Now.Date
         ' Default when the table has no numeric maximum for this customer: the two-digit year
         ' followed by "00001".
         IncidentNumber = CurrentDate.ToString("yy") & "00001"
         Dim myMySqlConnection As New MySqlConnection(MySqlDatabaseConnectionString)
         myMySqlConnection.Open()
         Dim mySqlQuery As String = "SELECT MAX(IncidentNFIRS) FROM Incidents WHERE Customers_CustomerID = @CustomerID"
         Dim myCommand As New MySqlCommand(mySqlQuery, myMySqlConnection)
         myCommand.Parameters.Add("@CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
         ' MAX over no rows is DBNull, which fails IsNumeric and keeps the default; otherwise a
         ' stored maximum of 2400017 gives 2400018.
         If IsNumeric(myCommand.ExecuteScalar) Then
            Dim MaxIncident As Integer = CInt(myCommand.ExecuteScalar)
            MaxIncident += 1
            IncidentNumber = MaxIncident.ToString
         End If
         myMySqlConnection.Close()
      Catch ex As Exception
         LogListBox.Items.Add("ERROR READING MAX INCIDENT NUMBER" & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
      End Try
   End Sub

   Private Sub LookupZipCode()
      Try
         ' Needs a municipality of at least two characters; with no matching City row, State and
         ' ZipCode stay empty, and any error is swallowed without a log line.
         If Municipality.Length >= 2 Then
            Dim myMySqlConnection As New MySqlConnection(MySqlDatabaseConnectionString)
            myMySqlConnection.Open()
            Dim mySqlQuery As String = "SELECT State, ZipCode FROM City_ZipCodeList WHERE Customers_CustomerID = @CustomerID AND City_ZipCodeList.City = @City"
            Dim myMySqlCommand As New MySqlCommand(mySqlQuery, myMySqlConnection)
            myMySqlCommand.Parameters.Add("@CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
            myMySqlCommand.Parameters.Add("@City", MySqlDbType.VarChar).Value = Municipality
            Dim myMySqlDataReader As MySqlDataReader = myMySqlCommand.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If myMySqlDataReader.HasRows Then
               ' With several rows for the same city, the last one read wins.
               Do While myMySqlDataReader.Read()
                  State = myMySqlDataReader("State").ToString
                  ZipCode = myMySqlDataReader("ZipCode").ToString
               Loop
            End If
            myMySqlDataReader.Close()
            myMySqlConnection.Close()
            myMySqlCommand.Dispose()
            myMySqlConnection.Dispose()
         End If
      Catch ex As Exception
      End Try
   End Sub

   Private Sub CheckForDuplicates()
      Try
         ' A row matching either the local number or IncidentNumber, for this customer, counts as
         ' a duplicate.
         If LocalIncidentNumber.Length >= 2 Then
            Dim myMySqlConnection As New MySqlConnection(MySqlDatabaseConnectionString)
            myMySqlConnection.Open()
            Dim mySqlQuery As String = "SELECT LocalIncidentNumber, IncidentNFIRS  FROM Incidents WHERE (LocalIncidentNumber = @LocalIncidentNumber OR IncidentNFIRS = @IncidentNFIRS) AND Customers_CustomerID = @CustomerID"
            Dim myMySqlCommand As New MySqlCommand(mySqlQuery, myMySqlConnection)
            myMySqlCommand.Parameters.Add("@LocalIncidentNumber", MySqlDbType.VarChar).Value = LocalIncidentNumber
            myMySqlCommand.Parameters.Add("@IncidentNFIRS", MySqlDbType.VarChar).Value = IncidentNumber
            myMySqlCommand.Parameters.Add("@CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
            Dim myMySqlDataReader As MySqlDataReader = myMySqlCommand.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If myMySqlDataReader.HasRows Then
               DuplicateIncident = True
            Else
               DuplicateIncident = False
            End If
            myMySqlConnection.Close()
            myMySqlCommand.Dispose()
            myMySqlConnection.Dispose()
         End If
      Catch ex As Exception
         MessageBox.Show(ex.Message, "Error Checking for Duplicate Incidents", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
   End Sub

   ''' <summary>
   ''' Shows the parsed record; the "Imported" log line is added here, before UpdateDatabase decides
   ''' whether to insert it.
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
         IncidentListBox.Items.Add("State: " & State)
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

   Private Sub UpdateDatabase()
      Try
         ' A duplicate leaves ImportFailed False, so its message is still deleted from the server.
         If DuplicateIncident = True Then
            LogListBox.Items.Add("Duplicate Incident NOT imported")
            LogListBox.Items.Add("")
            Exit Sub
         End If
         'Write incident data to Incident table
         Dim myMySqlConnection As New MySqlConnection(MySqlDatabaseConnectionString)
         Dim mySqlQuery As String = "INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, LocalIncidentNumber, DispatchDateNFIRS, DispatchTimeNFIRS, EnrouteDateNFIRS, " & _
                                    "EnrouteTimeNFIRS, OnSceneDateNFIRS, OnsceneTimeNFIRS, CloseDateNFIRS, CloseTimeNFIRS, LocNumberPost, LocPrefix, LocStreetName, " & _
                                    "LocSuffix, LocStreetType, LocCrossStreet, IncidentDescription, Name, Phone, City, State, ZipCode, Appartment, RipAndRun, Direction, MyFDIDNumber, MyState) " & _
                                    "VALUES  (@Customers_CustomerID, @IncidentNFIRS, @LocalIncidentNumber, @DispatchDate, @DispatchTime, @EnrouteDate, @EnrouteTime , @OnSceneDate, @OnsceneTime, " & _
                                    "@CloseDate, @CloseTime, @StreetNumber, @StreetPrefix, @StreetName, @StreetSuffix, @StreetType, @CrossStreet, @IncidentDescription, @CallerName, " & _
                                    "@CallerPhoneNumber, @City, @State, @ZipCode, @Appartment, @RipAndRun, @Direction, @MyFDIDNumber, @MyState)"
         Dim myCommand As New MySqlCommand(mySqlQuery, myMySqlConnection)
         myCommand.Parameters.Add("@Customers_CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
         myCommand.Parameters.Add("@IncidentNFIRS", MySqlDbType.VarChar).Value = IncidentNumber
         myCommand.Parameters.Add("@LocalIncidentNumber", MySqlDbType.VarChar).Value = LocalIncidentNumber
         myCommand.Parameters.Add("@DispatchDate", MySqlDbType.Date).Value = DispatchDate
         myCommand.Parameters.Add("@DispatchTime", MySqlDbType.VarChar).Value = DispatchTime
         myCommand.Parameters.Add("@EnrouteDate", MySqlDbType.Date).Value = EnrouteDate
         myCommand.Parameters.Add("@EnrouteTime", MySqlDbType.VarChar).Value = EnrouteTime
         myCommand.Parameters.Add("@OnsceneDate", MySqlDbType.Date).Value = OnsceneDate
         myCommand.Parameters.Add("@OnsceneTime", MySqlDbType.VarChar).Value = OnsceneTime
         myCommand.Parameters.Add("@CloseDate", MySqlDbType.Date).Value = CloseDate
         myCommand.Parameters.Add("@CloseTime", MySqlDbType.VarChar).Value = CloseTime
         myCommand.Parameters.Add("@StreetNumber", MySqlDbType.VarChar).Value = StreetNumber
         myCommand.Parameters.Add("@StreetPrefix", MySqlDbType.VarChar).Value = StreetPrefix
         myCommand.Parameters.Add("@StreetName", MySqlDbType.VarChar).Value = StreetName
         myCommand.Parameters.Add("@StreetSuffix", MySqlDbType.VarChar).Value = StreetSuffix
         myCommand.Parameters.Add("@StreetType", MySqlDbType.VarChar).Value = StreetType
         myCommand.Parameters.Add("@CrossStreet", MySqlDbType.VarChar).Value = CrossStreet
         myCommand.Parameters.Add("@IncidentDescription", MySqlDbType.VarChar).Value = Description
         myCommand.Parameters.Add("@CallerName", MySqlDbType.VarChar).Value = CallerName
         myCommand.Parameters.Add("@CallerPhoneNumber", MySqlDbType.VarChar).Value = CallerPhone
         myCommand.Parameters.Add("@City", MySqlDbType.VarChar).Value = Municipality
         myCommand.Parameters.Add("@State", MySqlDbType.VarChar).Value = State
         myCommand.Parameters.Add("@ZipCode", MySqlDbType.VarChar).Value = ZipCode
         myCommand.Parameters.Add("@Appartment", MySqlDbType.VarChar).Value = Apt
         ' LongText is used because the narrative holds the entire message body.
         myCommand.Parameters.Add("@RipAndRun", MySqlDbType.LongText).Value = Naritive
         myCommand.Parameters.Add("@Direction", MySqlDbType.VarChar).Value = Direction
         myCommand.Parameters.Add("@MyFDIDNumber", MySqlDbType.VarChar).Value = MyFDIDNumber
         myCommand.Parameters.Add("@MyState", MySqlDbType.VarChar).Value = "NY"
         myMySqlConnection.Open()
         myCommand.ExecuteNonQuery()
         myMySqlConnection.Close()
         LogListBox.Items.Add("Database updated successfully")
         LogListBox.Items.Add("")
      Catch ex As Exception
         LogListBox.Items.Add("DATABASE WRITE ERROR " & Chr(13) & ex.Message)
         LogListBox.Items.Add("")
         ' Marks the message to stay on the server so the next run can try it again.
         ImportFailed = True
         Cursor = Cursors.Default
      End Try
   End Sub

   ''' <summary>
   ''' Applies the same "Admin" button swap as at load, driven by the second filter box.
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
   ''' Re-parses the body already saved in MessageFilePath without contacting the mail server, then
   ''' refreshes the other form's incident list if that form has been created.
   ''' </summary>
   Private Sub ParseIncidentButton_Click(sender As Object, e As EventArgs) Handles ParseIncidentButton.Click
      Try
         LogListBox.Items.Clear()
         IncidentListBox.Items.Clear()
         RawIncidentListBox.Items.Clear()
         Refresh()
         ReadIncident()
         If frmAddIncidentAttendanceProxReader.IsHandleCreated Then
            frmAddIncidentAttendanceProxReader.RefreshIncidentList()
         End If
      Catch
      End Try
   End Sub

   ''' <summary>
   ''' Hands control back to the form that opened this one: it is re-enabled, shown and its incident
   ''' list reloaded.
   ''' </summary>
   Private Sub frmErie_Importer_FormClosing(sender As Object, e As EventArgs) Handles Me.FormClosing
      Try
         If frmAddIncidentAttendanceProxReader.IsHandleCreated Then
            frmAddIncidentAttendanceProxReader.Enabled = True
            frmAddIncidentAttendanceProxReader.Show()
            frmAddIncidentAttendanceProxReader.RefreshIncidentList()
         End If
      Catch
      End Try
   End Sub

   Private Sub frm_Close(sender As Object, e As EventArgs) Handles Me.FormClosed
      ' Disposing on FormClosed frees the form once it has closed.
      Me.Dispose()
   End Sub

   Private Sub SubjectFilterTextBox2_TextChanged_1(sender As Object, e As EventArgs) Handles SubjectFilterTextBox2.TextChanged
   End Sub
End Class
