Imports System.Runtime.ExceptionServices

''' <summary>
''' The Erie and Erie CHARMS importers, opened from the attendance screen's Import button, reading
''' dispatch mail from the test mail server over POP3 and IMAP into the Incidents table.
''' </summary>
Public Class ErieImporterTests
    ''' <summary>
    ''' The sender that Prepare writes into popEmailFilter. Mail from any other address is expected
    ''' to be counted as unknown and deleted.
    ''' </summary>
    Private Const Sender As String = "cad@erie.test"
    ''' <summary>
    ''' The folder where the importers save the last message body and its attachment. The tests read
    ''' those files after a run.
    ''' </summary>
    Private Shared ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
    Private Shared ReadOnly MessageFile As String = Path.Combine(DataFolder, "Incident_Message.txt")
    Private Shared ReadOnly AttachmentFile As String = Path.Combine(DataFolder, "Incident_Attachment.txt")

    ' A fixed dispatch time today, so the incident is listed on today's attendance screen.
    Private Shared ReadOnly Dispatched As Date = Date.Today.AddHours(14).AddMinutes(35)

    ''' <summary>Empties the database and mailbox and fills the customer's FireStation row.</summary>
    Private Shared Sub Prepare(importer As String, server As String, port As Integer, subjectFilter As String)
        ' The importer name goes to Db.Reset so the attendance screen shows Import and opens the
        ' matching importer form.
        Db.Reset(importer)
        Mail.Clear()
        ' @p0 to @p3 take server, port, Sender and subjectFilter in that order. 'fire' and
        ' 'secret' are the mailbox login the forms show. The apparatus and ID values are what the
        ' CHARMS settings boxes are checked against.
        Db.Exec("UPDATE FireStation SET PopServerName = @p0, popPortNumber = @p1, PopEmailAddress = 'fire', PopPassword = 'secret', " &
                "popEmailFilter = @p2, popSubjectFilter = @p3, ApparatusList = 'E1,E2', EmsApparatus = 'A1', CountyID = '14', EmsID = '1499' " &
                "WHERE Customers_CustomerID = 1", server, port, Sender, subjectFilter)
        ' The town-to-ZIP rows the importers look up. The tests expect LANCASTER (also from VLN)
        ' to give 14086, AKR to give AKRON and 14001, and CLD to give COLDEN and 14033.
        Db.Exec("INSERT INTO City_ZipCodeList (Customers_CustomerID, City, State, ZipCode) VALUES (1, 'LANCASTER', 'NY', '14086'), (1, 'AKRON', 'NY', '14001'), (1, 'COLDEN', 'NY', '14033')")
    End Sub

    ''' <summary>A message as the server keeps it; Date is the dispatch time, the body as given.</summary>
    Private Shared Function Message(from As String, subject As String, body As String, Optional attachment As String = Nothing) As String
        ' The Date header must name the same local instant as Dispatched. The offset's sign is
        ' added by hand because Duration drops it, so minus five hours becomes "-0500".
        Dim offset = TimeZoneInfo.Local.GetUtcOffset(Dispatched)
        Dim zone = If(offset < TimeSpan.Zero, "-", "+") & offset.Duration().ToString("hhmm")
        ' Lines end in a bare LF. The Erie importer takes its dispatch time from this Date header,
        ' which is why the Erie row is expected to hold 14:35.
        Dim head = "From: " & from & vbLf & "To: fire@station.test" & vbLf & "Subject: " & subject & vbLf &
                   "Date: " & Dispatched.ToString("ddd, dd MMM yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & " " & zone & vbLf &
                   "MIME-Version: 1.0" & vbLf
        ' Without an attachment the message is a single text/plain part holding the body.
        If attachment Is Nothing Then Return head & "Content-Type: text/plain" & vbLf & vbLf & body
        ' With an attachment, the message is multipart/mixed using boundary XX. The body is one
        ' part, and the attachment is a second part named run.txt, closed by "--XX--".
        Return head & "Content-Type: multipart/mixed; boundary=XX" & vbLf & vbLf &
               "--XX" & vbLf & "Content-Type: text/plain" & vbLf & vbLf & body & vbLf &
               "--XX" & vbLf & "Content-Type: text/plain" & vbLf & "Content-Disposition: attachment; filename=run.txt" & vbLf & vbLf &
               attachment & vbLf & "--XX--" & vbLf
    End Function

    ' The Erie page: the parser reads "Nature:" and "Location:" (address, APT:, town before TOWN).
    Private Shared Function ErieBody(nature As String) As String
        ' From this Location line the tests expect number 45, prefix N, street MAIN, type ST,
        ' apartment 3B and city LANCASTER.
        Return "ERIE COUNTY FIRE DISPATCH" & vbLf & "Nature: " & nature & vbLf &
               "Location: 45 N MAIN ST APT: 3B LANCASTER TOWN" & vbLf & "Remark: CALLER REPORTS SMOKE" & vbLf
    End Function

    ' The CHARMS close-out report, labels where the parser looks for them.
    Private Shared Function CharmsBody(complaint As String, Optional address As String = "45 N MAIN ST VLN Apt: 3B Cross Street: ELM ST") As String
        ' The invariant culture keeps the slashes in MM/dd/yyyy whatever the machine's culture, so
        ' the parser always sees a form like 03/07/2025.
        Dim day = Date.Today.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' The Complaint number becomes LocalIncidentNumber. Each time label's time is stored cut
        ' to hours and minutes, so "Dispatched: 14:05:10" gives 14:05.
        Return "CHARMS INCIDENT REPORT" & vbLf &
               "Complaint #" & complaint & "   Date Reported: " & day & vbLf &
               "Description: STRUCTURE FIRE Response Type: FIRE" & vbLf &
               "Address: " & address & vbLf &
               "Dispatched: 14:05:10 " & day & vbLf &
               "Enroute: 14:08:00 " & day & vbLf &
               "On Scene: 14:15:30 " & day & vbLf &
               "Cleared: 15:02:00 " & day & vbLf &
               "NARRATIVE: KNOCKED DOWN" & vbLf
    End Function

    ''' <summary>
    ''' Opens the importer as a user does (MainMenu, attendance screen, Import), runs the action in
    ''' the open dialog and closes it; failures inside the dialog are raised here.
    ''' </summary>
    Private Shared Sub InImporter(formName As String, action As Action(Of Form))
        ' Exceptions from the action, including failed asserts, are caught so that the dialog
        ' still closes and the Import click can return. They are rethrown once it has returned.
        Dim failure As Exception = Nothing
        Ui.WhenOpen(formName, Sub(form)
                                  Try
                                      action(form)
                                  Catch ex As Exception
                                      failure = ex
                                  End Try
                                  ' The dialog is closed whether the action passed or failed;
                                  ' otherwise the Import click would not come back.
                                  form.Close()
                              End Sub)
        Dim menu = Ui.Forms().MainMenu
        menu.Show()
        menu.AttendanceButton.PerformClick()
        Dim attendance = Ui.Forms().frmAddIncidentAttendanceProxReader
        ' Prepare set the importer name, so Import must be visible before it is clicked.
        Assert.True(attendance.ImportButton.Visible)
        attendance.ImportButton.PerformClick()
        ' ExceptionDispatchInfo rethrows the caught failure with its own stack trace, so the test
        ' reports where inside the dialog it failed.
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared Function Items(list As ListBox) As List(Of String)
        ' Each list entry is converted with CStr, so the log and incident lists can be searched as
        ' strings.
        Return list.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToList()
    End Function

    Private Shared Function Incidents() As DataTable
        ' Rows are ordered by IncidentID, so Rows(0) is the first incident inserted.
        Return Db.Rows("SELECT * FROM Incidents ORDER BY IncidentID")
    End Function

    <Fact>
    Public Sub ErieGetMailOverPop3InsertsTheIncidentAndDeletesTheMail()
        ' POP3 on this machine, with subject filter "Dispatch". The subject "Erie Dispatch"
        ' contains it, so it passes the filter.
        Prepare("Erie_Importer", "127.0.0.1", Mail.PopPort, "Dispatch")
        Mail.Deliver(Message(Sender, "Erie Dispatch", ErieBody("STRUCTURE FIRE"), "RUN CARD E1 E2"))
        ' The second message has the right subject but another sender, so it is rejected and
        ' deleted.
        Mail.Deliver(Message("someone@else.test", "Erie Dispatch", ErieBody("ALARM")))
        ' The saved message file is removed first, so reading it afterwards proves this run wrote
        ' it.
        If File.Exists(MessageFile) Then File.Delete(MessageFile)
        ' These are filled inside the dialog, so the assertions after Ui.Run can read what the
        ' lists held before the dialog closed.
        Dim log As List(Of String) = Nothing, listed As List(Of String) = Nothing
        Ui.Run(Sub()
                   InImporter("frmErie_Importer",
                              Sub(f)
                                  Dim erie = DirectCast(f, Attendance_Demon.frmErie_Importer)
                                  ' Settings load: the boxes show the FireStation row and the database answered.
                                  Assert.Equal("127.0.0.1", erie.PopHostTextBox.Text)
                                  Assert.Equal(Mail.PopPort, CInt(erie.popPortNumber.Value))
                                  Assert.Equal("fire", erie.UserNameTextBox.Text)
                                  Assert.Equal(Sender, erie.AcceptEmailFromTextBox.Text)
                                  Assert.Contains("Database Connection Successful", Items(erie.LogListBox))
                                  Assert.True(erie.GetMailButton.Enabled AndAlso erie.GetMailButton.Visible)
                                  Assert.False(erie.ParseIncidentButton.Visible)
                                  ' This is the FDID the form loaded; the same value is expected
                                  ' on the inserted incident row.
                                  Assert.Equal("12345", erie.MyFDIDNumber)
                                  erie.GetMailButton.PerformClick()
                                  log = Items(erie.LogListBox)
                                  listed = Items(erie.IncidentListBox)
                                  ' One message was imported and one rejected. Both were deleted,
                                  ' which leaves the inbox count at 0.
                                  Assert.Equal("1", erie.NumberOfProcessedTextBox.Text)
                                  Assert.Equal("1", erie.UnknowSenderCountTextBox.Text)
                                  Assert.Equal("0", erie.InboxCountTextBox.Text)
                              End Sub)
               End Sub)
        Assert.Contains("Data Demon: Incident import complete", Ui.Messages)
        Assert.Contains("Unknown Sender..Email Deleted", log)
        Assert.Contains("Database updated successfully", log)
        Assert.Contains("Dispatch Description: STRUCTURE FIRE", listed)
        Assert.Equal(0, Mail.Count())
        ' The importer saves the accepted message's text and its attachment's text into the Data
        ' folder.
        Assert.Contains("Nature: STRUCTURE FIRE", File.ReadAllText(MessageFile))
        Assert.Equal("RUN CARD E1 E2", File.ReadAllText(AttachmentFile).Trim())
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        Dim row = rows.Rows(0)
        ' IncidentNFIRS is today's two-digit year followed by 00001; a year ending 26 gives
        ' 2600001. LocalIncidentNumber stays empty for Erie.
        Assert.Equal(CInt(Date.Today.ToString("yy") & "00001"), CInt(row("IncidentNFIRS")))
        Assert.Equal("", row("LocalIncidentNumber").ToString())
        Assert.Equal("STRUCTURE FIRE", row("IncidentDescription"))
        ' The dispatch date and close date are both today, and the time is the Date header's
        ' 14:35.
        Assert.Equal(Date.Today, CDate(row("DispatchDateNFIRS")))
        Assert.Equal("14:35", row("DispatchTimeNFIRS"))
        Assert.Equal(Date.Today, CDate(row("CloseDateNFIRS")))
        Assert.Equal("45", row("LocNumberPost"))
        Assert.Equal("N", row("LocPrefix"))
        Assert.Equal("MAIN", row("LocStreetName"))
        Assert.Equal("ST", row("LocStreetType"))
        Assert.Equal("3B", row("Appartment"))
        Assert.Equal("LANCASTER", row("City"))
        ' The ZIP comes from City_ZipCodeList for LANCASTER, and MyState from the customer's
        ' settings.
        Assert.Equal("14086", row("ZipCode"))
        Assert.Equal("12345", row("MyFDIDNumber"))
        Assert.Equal("NY", row("MyState"))
        Assert.Equal(1, CInt(row("Customers_CustomerID")))
    End Sub

    <Fact>
    Public Sub ErieRejectsOtherSendersSubjectsAndNonIncidentsAndReadsAtMost25()
        Prepare("Erie_Importer", "127.0.0.1", Mail.PopPort, "Dispatch")
        ' A body with no Nature or Location lines is logged as not an incident and imports
        ' nothing.
        Mail.Deliver(Message(Sender, "Erie Dispatch", "TEST PAGE ONLY" & vbLf & "NO CALL HERE" & vbLf))
        ' A nature containing 2ND ALERT is logged as skipped, not imported.
        Mail.Deliver(Message(Sender, "Erie Dispatch", ErieBody("STRUCTURE FIRE 2ND ALERT")))
        ' The subject lacks "Dispatch", so the message is rejected even though the sender matches.
        Mail.Deliver(Message(Sender, "Weekly Report", ErieBody("ALARM")))
        Mail.Deliver(Message("someone@else.test", "Erie Dispatch", ErieBody("ALARM")))
        Dim first As List(Of String) = Nothing, second As List(Of String) = Nothing
        Dim left As String = Nothing, rejected As String = Nothing
        Ui.Run(Sub()
                   InImporter("frmErie_Importer",
                              Sub(f)
                                  Dim erie = DirectCast(f, Attendance_Demon.frmErie_Importer)
                                  erie.GetMailButton.PerformClick()
                                  first = Items(erie.LogListBox)
                                  ' 26 messages: one click reads 25 and leaves one for the next.
                                  For i = 1 To 26
                                      ' All 26 come from an unknown sender. They are delivered
                                      ' while the dialog is open, so the second click finds them.
                                      Mail.Deliver(Message("someone@else.test", "Erie Dispatch", ErieBody("ALARM")))
                                  Next
                                  erie.GetMailButton.PerformClick()
                                  second = Items(erie.LogListBox)
                                  left = erie.InboxCountTextBox.Text
                                  rejected = erie.UnknowSenderCountTextBox.Text
                              End Sub)
               End Sub)
        Assert.Contains("This is not an incident", first)
        Assert.Contains("2ND ALERT Skipping Import", first)
        Assert.Contains("Incorrect Subject..Email Deleted", first)
        Assert.Contains("Unknown Sender..Email Deleted", first)
        Assert.DoesNotContain("Database updated successfully", first)
        ' Exactly 25 such lines appear, not 26 with the first run's line, and the counter reads
        ' "25" although the first run counted one. So the log and counters start over on each Get
        ' Mail, and each run reads at most 25 messages.
        Assert.Equal(25, second.Where(Function(l) l = "Unknown Sender..Email Deleted").Count())
        Assert.Equal("1", left)
        Assert.Equal("25", rejected)
        ' The one message beyond the 25 stays on the server for the next run.
        Assert.Equal(1, Mail.Count())
        Assert.Equal(0, Incidents().Rows.Count)
    End Sub

    <Fact>
    Public Sub ErieKeepsTheMessageWhenTheInsertFailsAndImportsItOnTheNextRun()
        Prepare("Erie_Importer", "127.0.0.1", Mail.PopPort, "Dispatch")
        ' The tests expect this address to come out as number 12, street ELM, type LANE and an
        ' empty suffix.
        Mail.Deliver(Message(Sender, "Erie Dispatch", "ERIE COUNTY FIRE DISPATCH" & vbLf & "Nature: CAR FIRE" & vbLf &
                             "Location: 12 ELM LANE LANCASTER TOWN" & vbLf & "Remark: CALLER REPORTS SMOKE" & vbLf))
        ' The database refuses the insert on the first run only; the street's type ends in NE.
        Db.RefuseIncidents(True)
        ' kept starts at -1 so the test fails if the dialog never records the count.
        Dim log As List(Of String) = Nothing, kept As Integer = -1
        Ui.Run(Sub()
                   InImporter("frmErie_Importer",
                              Sub(f)
                                  Dim erie = DirectCast(f, Attendance_Demon.frmErie_Importer)
                                  erie.GetMailButton.PerformClick()
                                  log = Items(erie.LogListBox)
                                  ' After the refused insert, the message is still on the server
                                  ' instead of being deleted.
                                  kept = Mail.Count()
                                  Db.RefuseIncidents(False)
                                  ' The second run, with inserts allowed again, imports the kept
                                  ' message and deletes it.
                                  erie.GetMailButton.PerformClick()
                              End Sub)
               End Sub)
        Assert.Contains(log, Function(l) l.StartsWith("DATABASE WRITE ERROR"))
        Assert.Equal(1, kept)
        Assert.Equal(0, Mail.Count())
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal("CAR FIRE", rows.Rows(0)("IncidentDescription"))
        Assert.Equal({"12", "ELM", "LANE", ""},
                     {"LocNumberPost", "LocStreetName", "LocStreetType", "LocSuffix"}.Select(Function(c) rows.Rows(0)(c).ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub CharmsGetMailOverPop3InsertsTheReportOnceAndSkipsItsDuplicate()
        ' POP3 with subject filter "CHARMS". The subject "CHARMS Close Out" passes it.
        Prepare("Erie_CHARMS_Importer", "127.0.0.1", Mail.PopPort, "CHARMS")
        Mail.Deliver(Message(Sender, "CHARMS Close Out", CharmsBody("25012345")))
        Mail.Deliver(Message("someone@else.test", "CHARMS Close Out", CharmsBody("25012399")))
        Dim log As List(Of String) = Nothing, again As List(Of String) = Nothing, listed As List(Of String) = Nothing
        Ui.Run(Sub()
                   InImporter("frmErie_CHARMS_Importer",
                              Sub(f)
                                  Dim charms = DirectCast(f, Attendance_Demon.frmErie_CHARMS_Importer)
                                  ' Settings load: the bound boxes show the FireStation row (its offsets left to the schema).
                                  Assert.Equal("127.0.0.1", charms.PopHostTextBox.Text)
                                  Assert.Equal(Mail.PopPort, CInt(charms.popPortNumber.Value))
                                  ' The bound password box shows the stored PopPassword as is.
                                  Assert.Equal("secret", charms.PasswordTextBox.Text)
                                  Assert.Equal("CHARMS", charms.SubjectLineFilterTextBox.Text)
                                  Assert.Equal("E1,E2", charms.FireApparatusTextBox.Text)
                                  Assert.Equal("A1", charms.EmsApparatusTextBox.Text)
                                  Assert.Equal("14", charms.FireIDTextBox.Text)
                                  Assert.Equal("1499", charms.EmsIDTextBox.Text)
                                  Assert.Contains("Database Connection Successful", Items(charms.LogListBox))
                                  Assert.True(charms.GetMailButton.Enabled AndAlso charms.GetMailButton.Visible)
                                  charms.GetMailButton.PerformClick()
                                  log = Items(charms.LogListBox)
                                  listed = Items(charms.IncidentListBox)
                                  Assert.Equal("1", charms.NumberOfProcessedTextBox.Text)
                                  Assert.Equal("1", charms.UnknowSenderCountTextBox.Text)
                                  ' The same report again is read and deleted, but adds no row; a new one without
                                  ' an apartment, in another town, follows it.
                                  Mail.Deliver(Message(Sender, "CHARMS Close Out", CharmsBody("25012345")))
                                  ' A new complaint with an empty Apt and town AKR is expected to
                                  ' yield apartment "", city AKRON and ZIP 14001.
                                  Mail.Deliver(Message(Sender, "CHARMS Close Out", CharmsBody("25012346", "310 W MAIN AVE AKR Apt:")))
                                  charms.GetMailButton.PerformClick()
                                  again = Items(charms.LogListBox)
                                  ' Setup tab: the caption beside the masked password box stays a caption.
                                  charms.TabControl1.SelectedTab = charms.TabPage2
                                  ' DoEvents lets the Setup tab finish showing before its label
                                  ' and second password box are checked.
                                  Application.DoEvents()
                                  Assert.Equal("Password :", charms.Label6.Text)
                                  Assert.Equal("secret", charms.PasswordTextBox2.Text)
                              End Sub)
               End Sub)
        Assert.Contains("Data Demon: Incident import complete", Ui.Messages)
        Assert.Contains("Unknown Sender..Email Deleted", log)
        Assert.Contains("Database updated successfully", log)
        Assert.Contains("Local Incident Number: 25012345", listed)
        Assert.Contains("Duplicate Incident NOT imported", again)
        Assert.Equal(0, Mail.Count())
        ' "Complaint #250123" is common to both complaint numbers, so the check holds whichever
        ' report the run saved last.
        Assert.Contains("Complaint #250123", File.ReadAllText(MessageFile))
        Dim rows = Incidents()
        ' Two rows: the first report and the new one. The duplicate added nothing.
        Assert.Equal(2, rows.Rows.Count)
        Assert.Equal({"25012346", "310", "W", "MAIN", "AVE", "", "AKRON", "14001"},
                     {"LocalIncidentNumber", "LocNumberPost", "LocPrefix", "LocStreetName", "LocStreetType", "Appartment", "City", "ZipCode"}.Select(Function(c) rows.Rows(1)(c).ToString()).ToArray())
        Dim row = rows.Rows(0)
        ' CHARMS expects 2500001 for a complaint starting 25, the same for each such complaint in
        ' these tests, independent of today's date.
        Assert.Equal(2500001, CInt(row("IncidentNFIRS")))
        Assert.Equal("25012345", row("LocalIncidentNumber"))
        Assert.Equal("STRUCTURE FIRE", row("IncidentDescription"))
        Assert.Equal(Date.Today, CDate(row("DispatchDateNFIRS")))
        ' Each NFIRS time is its report line's time cut to minutes, and each date is the report's
        ' own date.
        Assert.Equal("14:05", row("DispatchTimeNFIRS"))
        Assert.Equal(Date.Today, CDate(row("EnrouteDateNFIRS")))
        Assert.Equal("14:08", row("EnrouteTimeNFIRS"))
        Assert.Equal(Date.Today, CDate(row("OnSceneDateNFIRS")))
        Assert.Equal("14:15", row("OnsceneTimeNFIRS"))
        Assert.Equal(Date.Today, CDate(row("CloseDateNFIRS")))
        Assert.Equal("15:02", row("CloseTimeNFIRS"))
        Assert.Equal("45", row("LocNumberPost"))
        Assert.Equal("N", row("LocPrefix"))
        Assert.Equal("MAIN", row("LocStreetName"))
        Assert.Equal("ST", row("LocStreetType"))
        Assert.Equal("3B", row("Appartment"))
        Assert.Equal("LANCASTER", row("City"))
        Assert.Equal("14086", row("ZipCode"))
        Assert.Equal("12345", row("MyFDIDNumber"))
        Assert.Equal("NY", row("MyState"))
    End Sub

    <Fact>
    Public Sub CharmsGetMailOverImapInsertsTheReportAndReadsAtMost25()
        ' A server name holding "IMAP" takes the IMAP branch; imap.localhost is this machine.
        Prepare("Erie_CHARMS_Importer", "imap.localhost", Mail.ImapPort, "CHARMS")
        ' The unit goes en route, arrives and clears the day after dispatch; the sender's header
        ' carries a display name.
        Dim today = Date.Today.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' Only the Enroute, On Scene and Cleared lines move to the next day. This checks that each
        ' date is read from its own line, not copied from the dispatch date.
        Dim nextDay = Date.Today.AddDays(1).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim body = CharmsBody("25000777", "45 N MAIN ST CLD Apt: 3B Cross Street: ELM ST")
        For Each label In {"Enroute: 14:08:00 ", "On Scene: 14:15:30 ", "Cleared: 15:02:00 "}
            body = body.Replace(label & today, label & nextDay)
        Next
        ' The sender appears as a display name with the address in angle brackets, and the filter
        ' must still match it.
        Mail.Deliver(Message("Erie County 911 <" & Sender & ">", "CHARMS Close Out", body))
        Mail.Deliver(Message("someone@else.test", "CHARMS Close Out", CharmsBody("25000778")))
        Dim log As List(Of String) = Nothing, rejected As String = Nothing, left As String = Nothing
        Ui.Run(Sub()
                   InImporter("frmErie_CHARMS_Importer",
                              Sub(f)
                                  Dim charms = DirectCast(f, Attendance_Demon.frmErie_CHARMS_Importer)
                                  charms.GetMailButton.PerformClick()
                                  log = Items(charms.LogListBox)
                                  ' Both the imported report and the rejected one were deleted
                                  ' over IMAP.
                                  Assert.Equal(0, Mail.Count())
                                  For i = 1 To 26
                                      ' These 26 have the right sender but the wrong subject. The
                                      ' counter below is still expected to read 25, so it counts
                                      ' subject rejections too.
                                      Mail.Deliver(Message(Sender, "Weekly Report", CharmsBody("25000779")))
                                  Next
                                  charms.GetMailButton.PerformClick()
                                  rejected = charms.UnknowSenderCountTextBox.Text
                                  left = charms.InboxCountTextBox.Text
                              End Sub)
               End Sub)
        ' The IMAP branch logs its own "Connection Successful" line.
        Assert.Contains("Connection Successful", log)
        Assert.Contains("Unknown Sender..Email Deleted", log)
        Assert.Contains("Database updated successfully", log)
        Assert.Equal("25", rejected)
        ' One of the 26 is left on the server: IMAP also reads at most 25 per run.
        Assert.Equal("1", left)
        Assert.Equal(1, Mail.Count())
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal("25000777", rows.Rows(0)("LocalIncidentNumber"))
        Assert.Equal(2500001, CInt(rows.Rows(0)("IncidentNFIRS")))
        Assert.Equal("14:05", rows.Rows(0)("DispatchTimeNFIRS"))
        Assert.Equal(Date.Today, CDate(rows.Rows(0)("DispatchDateNFIRS")))
        Assert.Equal({Date.Today.AddDays(1), Date.Today.AddDays(1), Date.Today.AddDays(1)},
                     {"EnrouteDateNFIRS", "OnSceneDateNFIRS", "CloseDateNFIRS"}.Select(Function(c) CDate(rows.Rows(0)(c))).ToArray())
        Assert.Equal("MAIN", rows.Rows(0)("LocStreetName"))
        ' The town code CLD is expected to give COLDEN and its ZIP.
        Assert.Equal("COLDEN", rows.Rows(0)("City"))
        Assert.Equal("14033", rows.Rows(0)("ZipCode"))
    End Sub

    <Fact>
    Public Sub CharmsRejectsOtherSendersSubjectsAndNonReports()
        Prepare("Erie_CHARMS_Importer", "127.0.0.1", Mail.PopPort, "CHARMS")
        ' The subject passes the CHARMS filter, but the body is not a close-out report, so it is
        ' logged as such and not imported.
        Mail.Deliver(Message(Sender, "CHARMS Notice", "SYSTEM MAINTENANCE TONIGHT" & vbLf & "NO REPORT" & vbLf))
        ' The right sender with a subject lacking CHARMS is rejected as the wrong subject.
        Mail.Deliver(Message(Sender, "Weekly Report", CharmsBody("25000001")))
        Mail.Deliver(Message("someone@else.test", "CHARMS Close Out", CharmsBody("25000002")))
        ' A report the database refuses (an apartment longer than Incidents.Appartment holds) stays
        ' on the server for the next run.
        Mail.Deliver(Message(Sender, "CHARMS Close Out", CharmsBody("25000003", "45 N MAIN ST VLN Apt: REAR BUILDING BEHIND THE MAIN HOUSE PAST THE GARAGE Cross Street: ELM ST")))
        Dim log As List(Of String) = Nothing
        Ui.Run(Sub()
                   InImporter("frmErie_CHARMS_Importer",
                              Sub(f)
                                  Dim charms = DirectCast(f, Attendance_Demon.frmErie_CHARMS_Importer)
                                  charms.GetMailButton.PerformClick()
                                  log = Items(charms.LogListBox)
                                  ' The count is 2: the wrong subject and the unknown sender. The
                                  ' non-report and the refused insert are not counted.
                                  Assert.Equal("2", charms.UnknowSenderCountTextBox.Text)
                              End Sub)
               End Sub)
        Assert.Contains("This incident is not the close", log)
        Assert.Contains("Incorrect Subject..Email Deleted", log)
        Assert.Contains("Unknown Sender..Email Deleted", log)
        Assert.DoesNotContain("Database updated successfully", log)
        Assert.Contains(log, Function(l) l.StartsWith("DATABASE WRITE ERROR"))
        ' Only the refused report stays on the server; the other three were deleted.
        Assert.Equal(1, Mail.Count())
        Assert.Equal(0, Incidents().Rows.Count)
    End Sub

    ''' <summary>Admin mode: Parse re-reads the saved message and the attendance list shows the new row.</summary>
    Private Shared Sub AdminParse(importer As String, formName As String, savedBody As String)
        ' The subject filter "Admin" puts the importer in admin mode: Get Mail is hidden and Parse
        ' is shown.
        Prepare(importer, "127.0.0.1", Mail.PopPort, "Admin")
        ' The folder is created because no mail run may have made it yet.
        Directory.CreateDirectory(DataFolder)
        ' The saved message is written with CRLF line endings, turning the test's LF breaks into
        ' CRLF.
        File.WriteAllText(MessageFile, savedBody.Replace(vbLf, vbCrLf))
        Dim before As Integer = -1, after As Integer = -1
        Ui.Run(Sub()
                   InImporter(formName,
                              Sub(f)
                                  ' The buttons are found by name, searching child controls too,
                                  ' so the same code drives both importer forms whatever container
                                  ' holds them.
                                  Dim getMail = DirectCast(f.Controls.Find("GetMailButton", True)(0), Button)
                                  Dim parse = DirectCast(f.Controls.Find("ParseIncidentButton", True)(0), Button)
                                  Assert.False(getMail.Visible)
                                  Assert.True(parse.Visible)
                                  ' This is the attendance screen's grid behind the dialog. Parse
                                  ' must refresh it while the dialog is still open.
                                  Dim grid = Ui.Forms().frmAddIncidentAttendanceProxReader.tblAlarmsDataGridView
                                  before = grid.RowCount
                                  parse.PerformClick()
                                  after = grid.RowCount
                                  ' Another subject typed on the Setup tab offers Get Mail again.
                                  f.Controls.Find("SubjectFilterTextBox2", True)(0).Text = "Dispatch"
                                  Assert.True(getMail.Visible)
                                  Assert.False(parse.Visible)
                              End Sub)
               End Sub)
        Assert.Equal(0, before)
        Assert.Equal(1, after)
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal("STRUCTURE FIRE", rows.Rows(0)("IncidentDescription"))
        Assert.Equal("MAIN", rows.Rows(0)("LocStreetName"))
        Assert.Equal("12345", rows.Rows(0)("MyFDIDNumber"))
    End Sub

    <Fact>
    Public Sub ErieAdminParseReparsesTheSavedMessage()
        ' The Erie importer re-parses a saved Erie page through the shared admin flow.
        AdminParse("Erie_Importer", "frmErie_Importer", ErieBody("STRUCTURE FIRE"))
    End Sub

    <Fact>
    Public Sub CharmsAdminParseReparsesTheSavedMessage()
        ' The CHARMS importer re-parses a saved close-out report through the same flow.
        AdminParse("Erie_CHARMS_Importer", "frmErie_CHARMS_Importer", CharmsBody("25012345"))
    End Sub
End Class
