' Pulls dispatch emails from a POP3 mailbox, turns the text attachment of each accepted message
' into an incident record, and inserts that record into the MySQL Incidents table. The button
' handler walks up to 25 messages and writes each accepted message's body and attachments to fixed
' files under the Data folder. It then calls ReadIncident, which loads the attachment's lines into
' RawIncidentListBox, and ParseIncident, which scans those lines for labels and fills the form's
' incident fields. Those fields are shared state: ParseIncident resets and fills them, then
' LookupZipCode, PopulateIncidentListBox, CheckForDuplicates and UpdateDatabase read them in that
' order. CheckForDuplicates sets the flag that UpdateDatabase checks before inserting. The loop
' marks each message it handles for deletion, whether the message was accepted or rejected.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports MailBee.Pop3Mail
Imports MailBee.Mime
Imports MailBee.SmtpMail
Imports MailBee
Imports System
Imports System.IO
Imports System.Net.Mail
Public Class frmOnondaga_Importer

    ''' <summary>
    ''' These initializers run once, when the form instance is created, so each field keeps the
    ''' value MainMenu held at that moment.
    ''' </summary>
    Friend GlobalCustomerID As String = MainMenu.GlobalCustomerID
    Friend DepartmentFDID As String = MainMenu.DepartmentFDID
    Friend MysqlDatabaseConnectionString As String = MainMenu.MySqlDatabaseConnectionString
    Friend ApplicationPath As String = Application.StartupPath
    ''' <summary>
    ''' Both paths are fixed and reused for every message, so each accepted message overwrites the
    ''' files the previous one left behind.
    ''' </summary>
    Friend MessageFilePath As String = ApplicationPath & "\Data\" & "Incident_Message.txt"
    Friend AttachmentFilePath As String = ApplicationPath & "\Data\" & "Incident_Attachment.txt"

    ''' <summary>
    ''' Per-incident state. ParseIncident resets all of these except Apt at its start and then fills
    ''' them, and the four methods it calls at its end read them.
    ''' </summary>
    Friend IncidentNumber As String = String.Empty
    Friend LocalIncidentNumber As String = String.Empty
    Friend DispatchDate As Date
    Friend DispatchTime As String = String.Empty
    Friend EnrouteDate As Date
    Friend EnrouteTime As String = String.Empty
    Friend OnsceneDate As Date
    Friend OnsceneTime As String = String.Empty
    Friend CloseDate As Date
    Friend CloseTime As String = String.Empty
    Friend Municipality As String = String.Empty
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
    Friend Naritive As String = String.Empty
    Friend Direction As String = String.Empty
    ''' <summary>
    ''' Set by CheckForDuplicates and read by UpdateDatabase. ParseIncident resets it to False for
    ''' each message, so it stays False when the duplicate check is skipped or fails.
    ''' </summary>
    Friend DuplicateIncident As Boolean = False

    Private Sub frmOnondaga_Importer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            RawIncidentListBox.Items.Clear()
            ' The key is set on load, before the button handler creates any Pop3 object.
            MailBee.Global.LicenseKey = "YOUR-MAILBEE-LICENSE-KEY"
            ' CInt throws if GlobalCustomerID is not numeric. The catch then shows the error and
            ' skips both the button setup and the connection test below.
            Me.FireStationTableAdapter.Fill(Me.DataDemonDataSet.FireStation, CInt(GlobalCustomerID))
            GetMailButton.Visible = True
            TestDatabaseConnection()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens and closes one connection only as a probe. The import button is disabled first and
    ''' re-enabled only after the open succeeds, so a failed probe leaves the import unavailable.
    ''' </summary>
    Private Sub TestDatabaseConnection()
        Try
            Dim MysqlConn As MySqlConnection
            GetMailButton.Enabled = False
            MysqlConn = New MySqlConnection(Me.MysqlDatabaseConnectionString)
            MysqlConn.Open()
            MysqlConn.Close()
            MysqlConn.Dispose()
            LogListBox.Items.Add("Database Connection Successful")
            GetMailButton.Enabled = True
            Me.Refresh()
        Catch ex As Exception
            LogListBox.Items.Add("Database Connection Failed")
            MessageBox.Show(ex.Message, "Database Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs one import pass: it connects to POP3, filters up to 25 messages by sender and subject,
    ''' imports the accepted ones through ReadIncident, marks every handled message for deletion,
    ''' and then disconnects. Any uncaught error in the pass is logged to LogListBox by the outer
    ''' catch.
    ''' </summary>
    Private Sub GetMailButton_Click(sender As Object, e As EventArgs) Handles GetMailButton.Click

        Try
            ' Without a network the pass stops before any UI reset or mail connection takes place.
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
            Me.Refresh()

            LogListBox.Items.Add("Connecting to mail server........")
            Me.Refresh()

            Dim pop As New Pop3Mail.Pop3
            Dim MessageCount As Integer = 1
            Dim ServerName As String = PopHostTextBox.Text
            Dim UserName As String = UserNameTextBox.Text
            Dim Password As String = PasswordTextBox.Text
            Dim AcceptEmailFrom As String = AcceptEmailFromTextBox.Text
            Dim SubjectLineFilter As String = SubjectLineFilterTextBox.Text
            Dim PortNumber As Integer = Convert.ToInt32(popPortNumber.Value)
            Dim EmailFromAddress As String = String.Empty
            Dim EmailTo As String = String.Empty
            Dim EmailSubject As String = String.Empty
            Dim ProcessedCount As Integer = 0
            Dim UnknownCount As Integer = 0
            ' Caps one pass at 25 messages. For example, with 40 in the inbox the first 25 are
            ' handled and 15 remain for the next click.
            Dim TotalMessagesToProcess As Integer = 25
            Dim LogFile As String = ApplicationPath & "\Data\" & "POP_log.txt"

            ' The POP session is logged to POP_log.txt under the Data folder, and the log is
            ' cleared at the start of each pass.
            pop.Log.Enabled = True
            pop.Log.Filename = LogFile
            pop.Log.DisableOnException = True
            pop.Log.Clear()

            Cursor = Cursors.WaitCursor
            pop.Connect(ServerName, PortNumber)
            pop.Login(UserName, Password)
            MessageCount = pop.InboxMessageCount
            InboxCountTextBox.Text = MessageCount.ToString

            LogListBox.Items.Add("Connection Successful")
            LogListBox.Items.Add("")
            Me.Refresh()

            If MessageCount > 0 Then

                If MessageCount <= TotalMessagesToProcess Then
                    TotalMessagesToProcess = MessageCount
                End If

                ' Under POP3, deleting a message only marks it, and message numbers stay fixed for
                ' the session, so indexing by t stays valid after earlier messages in the loop
                ' were deleted.
                For t As Integer = 1 To TotalMessagesToProcess

                    EmailFromAddress = pop.DownloadMessageHeader(t).From.Email.Trim
                    EmailTo = pop.DownloadMessageHeader(t).To.AsString.Trim
                    EmailSubject = pop.DownloadMessageHeader(t).Subject.Trim

                    LogListBox.Items.Add("From: " & EmailFromAddress)
                    LogListBox.Items.Add("Subject: " & EmailSubject)

                    ' The sender check is an exact, case-sensitive match of the trimmed address
                    ' against the text box, and an empty filter accepts every sender.
                    If EmailFromAddress = AcceptEmailFrom Or AcceptEmailFrom = "" Then
                        ' Contains is case-sensitive, and an empty subject filter accepts every
                        ' subject.
                        If EmailSubject.Contains(SubjectLineFilter) Or SubjectLineFilter = "" Then

                            ' Declared as Object, so bodyPlainText, HasAttachments and attachments
                            ' are resolved by late binding at run time.
                            Dim msg As Object = pop.DownloadEntireMessage(t)

                            '**********TXT File of Email Message***********
                            Dim EmbeddedMessage As String = msg.bodyPlainText.ToString()
                            Try
                                If (System.IO.File.Exists(MessageFilePath)) = False Then
                                    System.IO.File.Create(MessageFilePath).Dispose()
                                End If

                                ' OpenMode.Output truncates the file, so the body text file holds
                                ' only the current message.
                                FileOpen(3, MessageFilePath, OpenMode.Output)
                                PrintLine(3, EmbeddedMessage)
                                FileClose(3)

                            Catch ex As Exception
                                LogListBox.Items.Add("FAILURE TO SAVE MSG BODY" & Chr(13) & ex.Message)
                            End Try

                            '*********Attachment File of Email Message***********
                            Try
                                ' A message with no attachment leaves an empty file, so the last
                                ' message's attachment is never read again.
                                System.IO.File.Delete(AttachmentFilePath)
                                If (System.IO.File.Exists(AttachmentFilePath)) = False Then
                                    System.IO.File.Create(AttachmentFilePath).Dispose()
                                End If

                                ' Every attachment is saved to the same AttachmentFilePath with
                                ' overwrite on.
                                If msg.HasAttachments = True Then
                                    For Each attachment As MailBee.Mime.Attachment In msg.attachments
                                        attachment.Save(AttachmentFilePath, True)
                                    Next
                                End If

                            Catch ex As Exception
                                LogListBox.Items.Add("FAILURE TO DOWNLOAD ATTACHMENTS" & Chr(13) & ex.Message)
                            End Try

                            ' ReadIncident catches its own errors. The message is therefore
                            ' deleted and counted as processed even when no incident was saved
                            ' from it.
                            ReadIncident()
                            pop.DeleteMessage(t)
                            ProcessedCount = ProcessedCount + 1
                            NumberOfProcessedTextBox.Text = ProcessedCount.ToString
                            Me.Refresh()
                        Else
                            ' A known sender with the wrong subject is deleted and counted in the
                            ' same unknown counter as a wrong sender.
                            pop.DeleteMessage(t)
                            UnknownCount = UnknownCount + 1
                            LogListBox.Items.Add("Incorrect Subject..Email Deleted")
                            LogListBox.Items.Add("")
                            UnknowSenderCountTextBox.Text = UnknownCount.ToString
                            Me.Refresh()
                        End If

                    Else
                        pop.DeleteMessage(t)
                        UnknownCount = UnknownCount + 1
                        LogListBox.Items.Add("Unknown Sender..Email Deleted")
                        LogListBox.Items.Add("")
                        UnknowSenderCountTextBox.Text = UnknownCount.ToString
                        Me.Refresh()
                    End If
                    ' Shows how many messages are left. For example, with 40 in the inbox, 3
                    ' processed and 2 rejected, it shows 35.
                    InboxCountTextBox.Text = (MessageCount - UnknownCount - ProcessedCount).ToString
                    ' Lets the form repaint and respond between messages during the long loop.
                    Application.DoEvents()
                Next

                ' Errors on disconnect are ignored, so the completion message still appears.
                Try
                    pop.Disconnect()
                Catch
                End Try

                LogListBox.Items.Add("")
                LogListBox.Items.Add("Import Complete")
                Me.Refresh()

                Cursor = Cursors.Default
                MessageBox.Show("Incident import complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                LogListBox.Items.Add("Mailbox is empty")
                Me.Refresh()

                Cursor = Cursors.Default
                MessageBox.Show("Mailbox is empty", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogListBox.Items.Add("ERROR" & Chr(13) & ex.Message)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads every line of the attachment file into RawIncidentListBox, which is the only input
    ''' ParseIncident reads, and then parses it. A missing or unreadable file shows an error box,
    ''' and in that case nothing is parsed.
    ''' </summary>
    Private Sub ReadIncident()
        Try
            RawIncidentListBox.Items.Clear()
            Dim SReader As New StreamReader(AttachmentFilePath)
            While SReader.EndOfStream = False
                RawIncidentListBox.Items.Add(SReader.ReadLine())
            End While
            SReader.Close()
            SReader.Dispose()
            ParseIncident()

        Catch ex As Exception
            MessageBox.Show("ERROR READING INCIDENT" & Chr(13) & ex.Message)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the incident fields by scanning RawIncidentListBox once per label. Each section runs
    ''' in its own Try, and a failure only logs and leaves that field at its reset value. The two
    ''' incident-number sections are different: a failure there ends the parse with nothing saved.
    ''' After all sections it looks up state and zip, shows the record, checks for duplicates and
    ''' inserts it, in that order.
    ''' </summary>
    Private Sub ParseIncident()

        Dim s As String = ""
        Dim b As Integer = 0
        Dim e As Integer = 0
        Dim NumberOfEntries As Integer = RawIncidentListBox.Items.Count
        Dim CurrentListBoxPosition As Integer = 1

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
        ZipCode = String.Empty
        State = String.Empty
        CrossStreet = String.Empty
        ' Direction "1" marks a numbered street address, and the address section sets "2" for an
        ' intersection.
        Direction = "1"
        DispatchDate = New Date
        DispatchTime = String.Empty
        EnrouteDate = New Date
        EnrouteTime = String.Empty
        OnsceneDate = New Date
        OnsceneTime = String.Empty
        CloseDate = New Date
        CloseTime = String.Empty
        CallerName = String.Empty
        CallerPhone = String.Empty
        Naritive = String.Empty
        DuplicateIncident = False

        '*****************Local Incident Number********************
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            ' Each scan re-reads the current line before it advances, so it exits with the
            ' position one past the matching line. If no line holds the label, it stops with s on
            ' the last line, which is not parsed below. An empty list throws on the first Items(0)
            ' read.
            While Not (s.Contains("Case Number:") Or CurrentListBoxPosition >= NumberOfEntries)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While

            b = s.Length
            ' Lines of 10 characters or fewer, or without the label, are treated as holding no
            ' value, and the field stays empty.
            If b > 10 And s.Contains("Case Number:") Then
                e = s.IndexOf(":")
                ' e is the 0-based index of the line's first colon, and Mid is 1-based, so e + 2
                ' starts at the character just after the colon. For example, in "Case Number:
                ' F12345" the colon is at index 11, Mid starts at position 13, and trimming leaves
                ' "F12345".
                LocalIncidentNumber = Trim(Mid(s, e + 2, 20)).Trim
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING LOCAL INCIDENT NUMBER" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Exit Sub
        End Try

        '*****************Incident Number********************
        Try
            ' The incident number is built from fixed offsets past the first colon. Offset 1 is
            ' the character right after the colon, and the layout depends on the department's
            ' FDID.
            If DepartmentFDID = "34028" Then
                CurrentListBoxPosition = 0
                s = ""
                b = 0
                e = 0
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                While Not (s.Contains("Case Number:") Or CurrentListBoxPosition >= NumberOfEntries)
                    s = RawIncidentListBox.Items(CurrentListBoxPosition)
                    CurrentListBoxPosition = CurrentListBoxPosition + 1
                End While

                b = s.Length
                If b > 10 Then
                    e = s.IndexOf(":")
                    ' Checks offset 4. If it is "F", the number is offsets 5–8 followed by offsets
                    ' 11–13, so " abF1234xy567" yields "1234567". Otherwise it is offsets 5–6
                    ' followed by offsets 9–13, so " abc12xy34567" yields "12" & "34567".
                    If Mid(s, e + 5, 1).Trim = "F" Then
                        IncidentNumber = Mid(s, e + 6, 4).Trim & Mid(s, e + 12, 3).Trim
                    Else
                        IncidentNumber = Mid(s, e + 6, 2).Trim & Mid(s, e + 10, 5).Trim
                    End If
                End If
            Else
                CurrentListBoxPosition = 0
                s = ""
                b = 0
                e = 0
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                While Not (s.Contains("Case Number:") Or CurrentListBoxPosition >= NumberOfEntries)
                    s = RawIncidentListBox.Items(CurrentListBoxPosition)
                    CurrentListBoxPosition = CurrentListBoxPosition + 1
                End While

                b = s.Length
                If b > 10 Then
                    e = s.IndexOf(":")
                    ' The last operand is a number, so VB adds rather than concatenates it. The
                    ' pieces "23", "0" and "0045" first join to "2300045", which is then converted
                    ' to a number and gets the offset added. With an offset of 5 the result is
                    ' "2300050". Leading zeros are lost, and text that is not numeric throws and
                    ' ends the parse.
                    IncidentNumber = Trim(Mid(s, e + 6, 2)).Trim + "0" + Trim(Mid(s, e + 11, 4)).Trim + Fire_OffsetNumericUpDown.Value
                End If

            End If
            ' Without a "Case Number:" line the message is no incident, and the catch below ends
            ' the parse without saving.
            If Not s.Contains("Case Number:") Then Throw New Exception("No Case Number line")
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT NUMBER" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
            Exit Sub
        End Try

        '*****************Address********************
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            ' The scan stops one line past the "Address:" line, and the increment below moves one
            ' more. The value is therefore read two lines below the label, or one line below when
            ' the label is on the first line. Without the label the read lands past the end and
            ' throws, the catch logs it, and the address stays empty.
            While Not (s.Contains("Address:") Or CurrentListBoxPosition >= NumberOfEntries - 1)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While
            CurrentListBoxPosition = CurrentListBoxPosition + 1
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            b = s.Length
            If b > 10 Then
                ' Only the first 50 characters are used. Lines of 10 characters or fewer are
                ' treated as having no address.
                s = Trim(Mid(s, 1, 50)).Trim
                If s.Contains("/") Then
                    ' Intersection form. The name takes the text before the character preceding
                    ' "/", and the cross street takes up to 25 characters after "/". For example,
                    ' "MAIN ST / OAK AVE" gives "MAIN ST" and "OAK AVE", with no street number.
                    e = s.IndexOf("/")
                    StreetName = Trim(Mid(s, 1, e - 1)).Trim
                    CrossStreet = Trim(Mid(s, e + 2, 25)).Trim
                    StreetNumber = ""
                    Direction = "2"
                Else
                    ' The first word becomes the street number and the rest becomes the name, so
                    ' "123 N MAIN ST" gives "123" and "N MAIN ST". A first word that is not
                    ' numeric is cleared but is still left out of the name. A line without a space
                    ' throws into the catch.
                    e = s.IndexOf(" ")
                    StreetNumber = Trim(Mid(s, 1, e)).Trim
                    StreetName = Trim(Mid(s, e + 1, 50)).Trim
                    Direction = "1"
                    CrossStreet = ""
                    If Not IsNumeric(StreetNumber) Then
                        StreetNumber = ""
                    End If
                End If

                ' Each prefix test looks at the name's current start, and a match strips the
                ' prefix. The remaining name is capped at 20 characters. For example, "N MAIN ST"
                ' becomes prefix "N" and name "MAIN ST".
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

                b = StreetName.Length
                If b >= 4 Then

                    ' b is not recomputed between these tests, so after one suffix is stripped the
                    ' later windows fall past the shortened end and match nothing. At most one
                    ' suffix is taken, and the three-letter suffixes are checked first. For
                    ' example, "MAIN ST N" has length 9, so its last two characters " N" give
                    ' suffix "N" and name "MAIN ST".
                    If Mid(StreetName, b - 2, 3).Contains(" NE") Then
                        StreetSuffix = "NE"
                        StreetName = Mid(StreetName, 1, b - 3).Trim
                    End If

                    If Mid(StreetName, b - 2, 3).Contains(" NW") Then
                        StreetSuffix = "NW"
                        StreetName = Mid(StreetName, 1, b - 3).Trim
                    End If

                    If Mid(StreetName, b - 2, 3).Contains(" SE") Then
                        StreetSuffix = "SE"
                        StreetName = Mid(StreetName, 1, b - 3).Trim
                    End If

                    If Mid(StreetName, b - 2, 3).Contains(" SW") Then
                        StreetSuffix = "SW"
                        StreetName = Mid(StreetName, 1, b - 3).Trim
                    End If

                    If Mid(StreetName, b - 1, 2).Contains(" N") Then
                        StreetSuffix = "N"
                        StreetName = Mid(StreetName, 1, b - 2).Trim
                    End If

                    If Mid(StreetName, b - 1, 2).Contains(" S") Then
                        StreetSuffix = "S"
                        StreetName = Mid(StreetName, 1, b - 2).Trim
                    End If

                    If Mid(StreetName, b - 1, 2).Contains(" E") Then
                        StreetSuffix = "E"
                        StreetName = Mid(StreetName, 1, b - 2).Trim
                    End If

                    If Mid(StreetName, b - 1, 2).Contains(" W") Then
                        StreetSuffix = "W"
                        StreetName = Mid(StreetName, 1, b - 2).Trim
                    End If

                    b = StreetName.Length
                    If b >= 4 Then
                        ' A space 3, 4 or 5 characters from the end makes the last word of 2, 3 or
                        ' 4 characters the street type. That word is removed from the name only if
                        ' it is not numeric. For example, "MAIN ST" has length 7 and a space at
                        ' position 5, so the type is "ST" and the name is "MAIN". "ROUTE 31" keeps
                        ' its full name.
                        If Mid(StreetName, b - 2, 1).Contains(" ") Then
                            StreetType = Mid(StreetName, b - 1, 2).Trim
                            If Not IsNumeric(StreetType) Then
                                StreetName = Mid(StreetName, 1, b - 3).Trim
                            End If
                        ElseIf Mid(StreetName, b - 3, 1).Contains(" ") Then
                            StreetType = Mid(StreetName, b - 2, 3).Trim
                            ' A last word of exactly "31F" is not taken as a type and stays in the
                            ' name.
                            If Mid(StreetType, 1, 3).Trim = "31F" Then
                                StreetType = ""
                            ElseIf Not IsNumeric(StreetType) Then
                                StreetName = Mid(StreetName, 1, b - 4).Trim
                            End If
                        ElseIf Mid(StreetName, b - 4, 1).Contains(" ") Then
                            StreetType = Mid(StreetName, b - 3, 4).Trim
                            If Not IsNumeric(StreetType) Then
                                StreetName = Mid(StreetName, 1, b - 5).Trim
                            End If
                        End If
                    End If
                End If

                ' Numeric last words, such as the "31" in "ROUTE 31", were kept in the name above
                ' and are cleared from the type here.
                If IsNumeric(StreetType) Then
                    StreetType = ""
                End If
            End If

        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT ADDRESS" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        '*****************Dispatch Code********************Event Type
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            While Not (s.Contains("Event Type Code:") Or CurrentListBoxPosition >= NumberOfEntries)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While
            b = s.Length
            If b > 10 And s.Contains("Event Type Code:") Then
                e = s.IndexOf(":")
                ' Skips the five characters after the colon and keeps up to 50 from there.
                Description = Trim(Mid(s, e + 7, 50)).Trim
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT DESCRIPTION" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        '*****************Caller Name********************
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            While Not (s.Contains("Caller Name:") Or CurrentListBoxPosition >= NumberOfEntries)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While

            b = s.Length
            If b > 10 And s.Contains("Caller Name:") Then
                e = s.IndexOf(":")
                CallerName = Trim(Mid(s, e + 2, 25)).Trim
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING CALLER NAME" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        '*****************Caller Phone Number********************
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            While Not (s.Contains("Caller Phone Number:") Or CurrentListBoxPosition >= NumberOfEntries)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While

            b = s.Length
            If b > 10 And s.Contains("Caller Phone Number:") Then
                e = s.IndexOf(":")
                CallerPhone = Trim(Mid(s, e + 2, 20)).Trim
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING CALLER NUMBER" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        '*****************Municipality********************
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            While Not (s.Contains("Municipality:") Or CurrentListBoxPosition >= NumberOfEntries)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While

            b = s.Length
            If b > 10 And s.Contains("Municipality:") Then
                e = s.IndexOf(":")
                ' Takes the five characters after the colon, including the separating space, so
                ' after trimming the code can be up to five characters.
                Municipality = Trim(Mid(s, e + 2, 5)).Trim
            End If
            ' Each Replace works on substrings and runs in order over the whole string, so a later
            ' pattern also applies to text an earlier one produced. A code that is not listed
            ' passes through unchanged, and an empty value stays empty.
            Municipality = Municipality.Replace("TLY", "LYSANDER")
            Municipality = Municipality.Replace("VBV", "BALDWINSVILLE")
            Municipality = Municipality.Replace("TVB", "VAN BUREN")
            Municipality = Municipality.Replace("TEB", "ELBRIDGE")
            Municipality = Municipality.Replace("VJR", "JORDAN")
            Municipality = Municipality.Replace("VEB", "ELBRIDGE")
            Municipality = Municipality.Replace("TCM", "CAMILLUS")
            Municipality = Municipality.Replace("CVM", "CAMILLUS")
            Municipality = Municipality.Replace("TGD", "GEDDES")
            Municipality = Municipality.Replace("VSV", "SOLVAY")
            Municipality = Municipality.Replace("TSK", "SKANEATELES")
            Municipality = Municipality.Replace("VSK", "SKANEATELES")
            Municipality = Municipality.Replace("TMR", "MARCELLUS")
            Municipality = Municipality.Replace("VMR", "MARCELLUS")
            Municipality = Municipality.Replace("TON", "ONONDAGA")
            Municipality = Municipality.Replace("TSP", "SPAFFORD")
            Municipality = Municipality.Replace("TOT", "OTISCO")
            Municipality = Municipality.Replace("TTU", "TULLY")
            Municipality = Municipality.Replace("TLF", "LAFAYETTE")
            Municipality = Municipality.Replace("NAT", "ONONDAGA NATION")
            Municipality = Municipality.Replace("TFB", "FABIUS")
            Municipality = Municipality.Replace("VFB", "FABIUS")
            Municipality = Municipality.Replace("TPO", "POMPEY")
            Municipality = Municipality.Replace("TDW", "DEWITT")
            Municipality = Municipality.Replace("VES", "EAST SYRACUSE")
            Municipality = Municipality.Replace("TPO", "POMPEY")
            Municipality = Municipality.Replace("VMA", "MANLIUS")
            Municipality = Municipality.Replace("TMA", "MANLIUS")
            Municipality = Municipality.Replace("VFY", "FAYETTEVILLE")
            Municipality = Municipality.Replace("TMI", "MINOA")
            Municipality = Municipality.Replace("TCI", "CICERO")
            Municipality = Municipality.Replace("VNS", "NORTH SYRACUSE")
            Municipality = Municipality.Replace("TCL", "CLAY")
            Municipality = Municipality.Replace("TSL", "SALINA")
            Municipality = Municipality.Replace("VLV", "LIVERPOOL")
            Municipality = Municipality.Replace("OVHC", "CHITTENANGO")
            Municipality = Municipality.Replace("OVCZ", "CAZENOVIA")

            If DepartmentFDID = "34049" Then
                ' By this point "TON" has already become "ONONDAGA", so the second Replace is the
                ' one that changes it. That Replace also turns "ONONDAGA NATION" into "JAMESVILLE
                ' NATION".
                Municipality = Municipality.Replace("TON", "JAMESVILLE")
                Municipality = Municipality.Replace("ONONDAGA", "JAMESVILLE")
            End If

        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING MANICIPALITY" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        '*****************ZipCode********************
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            While Not (s.Contains("Area:") Or CurrentListBoxPosition >= NumberOfEntries)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While
            b = s.Length
            If b > 10 And s.Contains("Area:") Then
                ' Finds the first "a:" in the line and reads 6 characters starting two past its
                ' colon. For example, "Area: 13027" gives "13027". LookupZipCode may later
                ' overwrite this value.
                e = s.IndexOf("a:")
                ZipCode = Trim(Mid(s, e + 4, 6)).Trim
            End If
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING ZIPCODE" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        '*****************Close Time********************
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            While Not (s.Contains("Dispatch Time:") Or CurrentListBoxPosition >= NumberOfEntries)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While

            b = s.Length
            If b > 10 And s.Contains("Dispatch Time:") Then
                ' The time is taken from the end of the line: 6 characters starting nine from the
                ' end. If the line ends in " 14:32:05", the result is "14:32".
                CloseTime = Trim(Mid(s, b - 8, 6)).Trim
                e = s.IndexOf("-")

                ' The date starts three characters before the line's first hyphen and runs 11
                ' characters, then is trimmed. Assigning it converts the text to a Date using the
                ' current culture. If the text cannot be converted, the catch runs, and all four
                ' dates keep their reset value.
                CloseDate = Trim(Mid(s, e - 2, 11)).Trim
                CloseDate = CloseDate.ToShortDateString
            End If

            ' All three unit dates start as the close date, and matching unit lines below may
            ' replace them.
            DispatchDate = CloseDate
            EnrouteDate = CloseDate
            OnsceneDate = CloseDate

        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING CLOSE DATE & TIME" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        '*****************Apparatus Times********************
        Try
            ' The entries are not trimmed, so "E1, E2" yields " E2" with its leading space. An
            ' empty box gives one empty entry, which every line contains, so every status line
            ' matches.
            Dim Filter() As String = Split(ApparatusTextBox.Text, ",")
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            While Not (s.Contains("Assigned Units:") Or CurrentListBoxPosition >= NumberOfEntries)
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While
            ' Examines each line after "Assigned Units:" through the last line. Without that label
            ' the scan leaves the position at the end, and no line is examined.
            While CurrentListBoxPosition < NumberOfEntries
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                Try
                    For Each item As String In Filter
                        ' The status code is matched anywhere in the line, like the unit name.
                        If s.Contains(item) And s.Contains("DP") Then
                            e = s.IndexOf(":")
                            ' The time is the six characters around the first colon, such as
                            ' "14:32". The string comparison keeps the smallest value, so "14:32"
                            ' replaces "14:35". This works for same-width times. The date is
                            ' overwritten by every matching line, so it comes from the last match.
                            If DispatchTime > Trim(Mid(s, e - 2, 6)).Trim Or DispatchTime = "" Then
                                DispatchTime = Trim(Mid(s, e - 2, 6)).Trim
                            End If
                            e = s.IndexOf("-")
                            DispatchDate = Trim(Mid(s, e - 2, 11)).Trim
                            DispatchDate = DispatchDate.ToShortDateString
                        End If
                    Next
                Catch
                    'Catch any error and ignore it
                End Try


                Try
                    For Each item As String In Filter
                        If s.Contains(item) And s.Contains("ER") Then
                            e = s.IndexOf(":")
                            If EnrouteTime > Trim(Mid(s, e - 2, 6)).Trim Or EnrouteTime = "" Then
                                EnrouteTime = Trim(Mid(s, e - 2, 6)).Trim
                            End If
                            e = s.IndexOf("-")
                            EnrouteDate = Trim(Mid(s, e - 2, 11)).Trim
                            EnrouteDate = EnrouteDate.ToShortDateString
                        End If
                    Next
                Catch
                    ' If an en-route line fails to parse, its date falls back to the dispatch
                    ' date. The same pattern below falls back from on-scene to en-route.
                    EnrouteDate = DispatchDate
                End Try


                Try
                    For Each item As String In Filter
                        If s.Contains(item) And s.Contains("OS") Then
                            e = s.IndexOf(":")
                            If OnsceneTime > Trim(Mid(s, e - 2, 6)).Trim Or OnsceneTime = "" Then
                                OnsceneTime = Trim(Mid(s, e - 2, 6)).Trim
                            End If
                            e = s.IndexOf("-")
                            OnsceneDate = Trim(Mid(s, e - 2, 11)).Trim
                            OnsceneDate = OnsceneDate.ToShortDateString
                        End If
                    Next
                Catch
                    OnsceneDate = EnrouteDate
                End Try
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While
        Catch ex As Exception
            LogListBox.Items.Add(Now & "  ERROR READING TIMES" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try

        '*****************Narrative********************
        Try
            CurrentListBoxPosition = 0
            s = ""
            b = 0
            e = 0
            s = RawIncidentListBox.Items(CurrentListBoxPosition)
            ' Joins every trimmed line except the last, each followed by CRLF, into the narrative
            ' stored with the incident.
            While CurrentListBoxPosition < NumberOfEntries - 1
                s = RawIncidentListBox.Items(CurrentListBoxPosition)
                Naritive = Naritive & Trim(s) & vbCrLf
                CurrentListBoxPosition = CurrentListBoxPosition + 1
            End While
        Catch ex As Exception
            LogListBox.Items.Add("ERROR READING INCIDENT NOTES" & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
        End Try

        ' These run even when the address, time or other sections failed. LookupZipCode must come
        ' before PopulateIncidentListBox so the displayed state and zip include the lookup, and
        ' CheckForDuplicates must come before UpdateDatabase, which reads its flag.
        LookupZipCode()
        PopulateIncidentListBox()
        CheckForDuplicates()
        UpdateDatabase()
    End Sub

    ''' <summary>
    ''' Replaces State and ZipCode with the customer's City_ZipCodeList row for the parsed
    ''' municipality. The lookup is skipped for names under two characters. Errors are ignored, and
    ''' without a match State stays empty and ZipCode keeps the parsed value.
    ''' </summary>
    Private Sub LookupZipCode()
        Try
            If Municipality.Length >= 2 Then
                Dim Mysqlconn As MySqlConnection
                Mysqlconn = New MySqlConnection(Me.MysqlDatabaseConnectionString)
                Mysqlconn.Open()
                Dim query As String = "SELECT State, ZipCode FROM City_ZipCodeList WHERE Customers_CustomerID = @CustomerID AND City_ZipCodeList.City = @City"
                Dim command As MySqlCommand = New MySqlCommand(query, Mysqlconn)
                command.Parameters.AddWithValue("@CustomerID", Me.GlobalCustomerID)
                command.Parameters.AddWithValue("@City", Municipality)
                ' CloseConnection closes the connection when the reader is closed.
                Dim dr As MySqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
                If dr.HasRows Then
                    ' If several rows match, the last one read wins.
                    While dr.Read()
                        Me.State = dr.Item("State").ToString
                        Me.ZipCode = dr.Item("ZipCode").ToString
                    End While
                End If
                dr.Close()
                Mysqlconn.Close()
                command.Dispose()
                Mysqlconn.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets DuplicateIncident when this customer already has an incident with the same local number
    ''' or the same incident number. The check is skipped for local numbers under two characters.
    ''' </summary>
    Private Sub CheckForDuplicates()
        Try
            If Me.LocalIncidentNumber.Length >= 2 Then
                Dim Mysqlconn As MySqlConnection
                Mysqlconn = New MySqlConnection(Me.MysqlDatabaseConnectionString)
                Mysqlconn.Open()
                Dim Query As String = "SELECT LocalIncidentNumber, IncidentNFIRS  FROM Incidents WHERE (LocalIncidentNumber = @LocalIncidentNumber OR IncidentNFIRS = @IncidentNFIRS) AND Customers_CustomerID = @CustomerID"
                Dim command As MySqlCommand = New MySqlCommand(Query, Mysqlconn)
                command.Parameters.AddWithValue("@LocalIncidentNumber", LocalIncidentNumber)
                command.Parameters.AddWithValue("@IncidentNFIRS", IncidentNumber)
                command.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
                Dim dr As MySqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
                If dr.HasRows Then
                    DuplicateIncident = True
                Else
                    DuplicateIncident = False
                End If
                dr.Close()
                Mysqlconn.Close()
                command.Dispose()
                Mysqlconn.Dispose()
            End If
        Catch ex As Exception
            ' On error the flag keeps the False set at the start of the parse, so the insert still
            ' runs.
            MessageBox.Show(ex.Message, "Error Checking for Duplicate Incidents", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a summary of the parsed incident. The list is cleared only at the start of a pass,
    ''' so it accumulates one block per accepted message.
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
            IncidentListBox.Items.Add("Dispatch: " & DispatchDate & "  " & DispatchTime)
            IncidentListBox.Items.Add("Enroute: " & EnrouteDate & "  " & EnrouteTime)
            IncidentListBox.Items.Add("Onscene: " & OnsceneDate & "  " & OnsceneTime)
            IncidentListBox.Items.Add("Close: " & CloseDate & "  " & CloseTime)
            IncidentListBox.Items.Add("")
            ' This is logged before the duplicate check and the insert, which log their own
            ' outcome afterwards.
            LogListBox.Items.Add("Incident " & LocalIncidentNumber & " Imported")
            Me.Refresh()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the parsed fields as one Incidents row unless CheckForDuplicates flagged the
    ''' incident. Errors are logged and the pass continues with the next message.
    ''' </summary>
    Private Sub UpdateDatabase()

        Try
            If DuplicateIncident = True Then
                LogListBox.Items.Add("Duplicate Incident NOT imported")
                LogListBox.Items.Add("")
                Exit Sub
            End If
            Dim Mysqlconn As MySqlConnection
            Dim query As String = "INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, LocalIncidentNumber, DispatchDateNFIRS, DispatchTimeNFIRS, EnrouteDateNFIRS, EnrouteTimeNFIRS, OnSceneDateNFIRS, OnsceneTimeNFIRS, CloseDateNFIRS, CloseTimeNFIRS, LocNumberPost, LocPrefix, LocStreetName, LocSuffix, LocStreetType, LocCrossStreet, IncidentDescription, Name, Phone, City, State, ZipCode, Appartment, RipAndRun, Direction, MyFDIDNumber, MyState) VALUES  (@Customers_CustomerID, @IncidentNFIRS, @LocalIncidentNumber, @DispatchDate, @DispatchTime, @EnrouteDate, @EnrouteTime , @OnSceneDate, @OnsceneTime, @CloseDate, @CloseTime, @StreetNumber, @StreetPrefix, @StreetName, @StreetSuffix, @StreetType, @CrossStreet, @IncidentDescription, @CallerName, @CallerPhoneNumber, @City, @State, @ZipCode, @Appartment, @RipAndRun, @Direction, @MyFDIDNumber, @MyState)"
            Mysqlconn = New MySqlConnection(MysqlDatabaseConnectionString)
            Dim command As MySqlCommand = New MySqlCommand(query, Mysqlconn)
            command.Parameters.Add("@Customers_CustomerID", MySqlDbType.VarString).Value = Me.GlobalCustomerID
            command.Parameters.Add("@IncidentNFIRS", MySqlDbType.VarString).Value = Me.IncidentNumber
            command.Parameters.Add("@LocalIncidentNumber", MySqlDbType.VarString).Value = Me.LocalIncidentNumber
            ' A date that was never parsed still holds New Date, the minimum Date value, and is
            ' sent as it is.
            command.Parameters.Add("@DispatchDate", MySqlDbType.Date).Value = Me.DispatchDate
            command.Parameters.Add("@DispatchTime", MySqlDbType.VarString).Value = Me.DispatchTime
            command.Parameters.Add("@EnrouteDate", MySqlDbType.Date).Value = Me.EnrouteDate
            command.Parameters.Add("@EnrouteTime", MySqlDbType.VarString).Value = Me.EnrouteTime
            command.Parameters.Add("@OnsceneDate", MySqlDbType.Date).Value = Me.OnsceneDate
            command.Parameters.Add("@OnsceneTime", MySqlDbType.VarString).Value = Me.OnsceneTime
            command.Parameters.Add("@CloseDate", MySqlDbType.Date).Value = Me.CloseDate
            command.Parameters.Add("@CloseTime", MySqlDbType.VarString).Value = Me.CloseTime
            command.Parameters.Add("@StreetNumber", MySqlDbType.VarString).Value = Me.StreetNumber
            command.Parameters.Add("@StreetPrefix", MySqlDbType.VarString).Value = Me.StreetPrefix
            command.Parameters.Add("@StreetName", MySqlDbType.VarString).Value = Me.StreetName
            command.Parameters.Add("@StreetSuffix", MySqlDbType.VarString).Value = Me.StreetSuffix
            command.Parameters.Add("@StreetType", MySqlDbType.VarString).Value = Me.StreetType
            command.Parameters.Add("@CrossStreet", MySqlDbType.VarString).Value = Me.CrossStreet
            command.Parameters.Add("@IncidentDescription", MySqlDbType.VarString).Value = Me.Description
            command.Parameters.Add("@CallerName", MySqlDbType.VarString).Value = Me.CallerName
            command.Parameters.Add("@CallerPhoneNumber", MySqlDbType.VarString).Value = Me.CallerPhone
            command.Parameters.Add("@City", MySqlDbType.VarString).Value = Me.Municipality
            command.Parameters.Add("@State", MySqlDbType.VarString).Value = Me.State
            command.Parameters.Add("@ZipCode", MySqlDbType.VarString).Value = Me.ZipCode
            ' Apt keeps its initial empty string, since nothing in this form assigns it.
            command.Parameters.Add("@Appartment", MySqlDbType.VarString).Value = Me.Apt
            command.Parameters.Add("@RipAndRun", MySqlDbType.LongText).Value = Me.Naritive
            command.Parameters.Add("@Direction", MySqlDbType.VarString).Value = Me.Direction
            command.Parameters.Add("@MyFDIDNumber", MySqlDbType.VarString).Value = DepartmentFDID
            ' The state column for the department is always written as "NY".
            command.Parameters.Add("@MyState", MySqlDbType.VarString).Value = "NY"
            Mysqlconn.Open()
            command.ExecuteNonQuery()
            Mysqlconn.Close()
            LogListBox.Items.Add("Database updated successfully")
            LogListBox.Items.Add("")
        Catch ex As Exception
            LogListBox.Items.Add("DATABASE WRITE ERROR " & Chr(13) & ex.Message)
            LogListBox.Items.Add("")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the incident list on frmAddIncidentAttendanceProxReader when that form's handle
    ''' exists. Any error here is ignored so closing is never blocked.
    ''' </summary>
    Private Sub frmOnondaga_Importer_Closing(sender As Object, e As EventArgs) Handles Me.Closing
        Try
            If frmAddIncidentAttendanceProxReader.IsHandleCreated = True Then
                frmAddIncidentAttendanceProxReader.RefreshIncidentList()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the form once it has closed, so a closed instance is not reused.
    ''' </summary>
    Private Sub frm_Close(sender As Object, e As EventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

End Class
