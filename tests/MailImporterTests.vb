Imports System.Runtime.ExceptionServices

''' <summary>
''' The Onondaga, Oswego and Tompkins mail importers, opened from the attendance screen's Import
''' button, reading the private dovecot (POP3, and IMAP where the form has it) into Incidents.
''' </summary>
Public Class MailImporterTests
    Private Const Sender As String = "dispatch@county911.example"
    ' A host name holding "IMAP" (the forms' switch to IMAP) that is this machine (libnss-myhostname).
    Private Const ImapHost As String = "imap.localhost"

    ''' <summary>
    ''' Captured once when the class loads, so every fixture body and every date assertion uses the
    ''' same day even if a run crosses midnight.
    ''' </summary>
    Private Shared ReadOnly Today As Date = Date.Today
    ''' <summary>
    ''' Onondaga reports write their dates with dashes and a four-digit year.
    ''' </summary>
    Private Shared ReadOnly Dashed As String = Today.ToString("MM-dd-yyyy")
    ''' <summary>
    ''' The backslashes make each slash literal, so the separator stays "/" whatever the culture's
    ''' date separator is; the Oswego and Tompkins bodies use this two-digit-year form.
    ''' </summary>
    Private Shared ReadOnly Slashed As String = Today.ToString("MM\/dd\/yy")
    ''' <summary>
    ''' Folder beside the executable where the importers save the last message and attachment;
    ''' Station deletes those files, the Get Mail tests read them and AdminParse writes the message
    ''' file itself.
    ''' </summary>
    Private Shared ReadOnly DataFolder As String = Path.Combine(Application.StartupPath, "Data")

    ' ---------- the counties' dispatch messages, as their parsers read them ----------

    ' Onondaga: the incident is in the attachment.
    Private Shared Function OnondagaReport(Optional caseNumber As String = "FD-26-000123") As String
        ' Traced through the Get Mail test, units outside the E141,R14 list are skipped, so E99's
        ' earlier 14:30 dispatch is ignored and E141 gives dispatch 14:33 (DP), en route 14:35
        ' (ER) and on scene 14:41 (OS). The street sits on the line after "Common Name:", and the
        ' Area value is the zip code that the tests map to a city through City_ZipCodeList.
        Return "ONONDAGA COUNTY 911 DISPATCH REPORT" & vbLf &
               "Case Number: " & caseNumber & vbLf &
               "Event Type Code: STRF STRUCTURE FIRE" & vbLf &
               "Address:" & vbLf &
               "Common Name:" & vbLf &
               "4521 W GENESEE ST" & vbLf &
               "Municipality: TCM" & vbLf &
               "Area: 13031" & vbLf &
               "Caller Name: JOHN SMITH" & vbLf &
               "Caller Phone Number: 315-555-1212" & vbLf &
               "Dispatch Time: " & Dashed & " 14:32:05" & vbLf &
               "Assigned Units:" & vbLf &
               "E141     DP " & Dashed & " 14:33:10" & vbLf &
               "E141     ER " & Dashed & " 14:35:20" & vbLf &
               "E99      DP " & Dashed & " 14:30:00" & vbLf &
               "E141     OS " & Dashed & " 14:41:00" & vbLf &
               "END OF REPORT"
    End Function

    ' Oswego: the incident is the body.
    Private Shared Function OswegoBody(Optional cleared As Boolean = True) As String
        ' MX9 is not in the MX1,MX2 list, so the expected dispatch is MX1's 14:33 rather than
        ' 14:30, en route comes from MX2 at 14:35, arrival 14:41 and clear 15:20. With cleared
        ' False the CLEAR line is left out, which is how the tests produce an empty close time.
        Return "SUBJECT: INCIDENT #26MX00123 - STRUCTURE FIRE" & vbLf &
               "Date/Time: " & Slashed & " 14:32:05" & vbLf &
               "Nature: STRF" & vbLf &
               "Nature Description: STRUCTURE FIRE" & vbLf &
               "Address: 120 N MAIN ST; SMITH RESIDENCE" & vbLf &
               "City: MEXICO" & vbLf &
               "Complainant Name: JANE DOE" & vbLf &
               "Complainant Phone: 315-555-0100" & vbLf &
               "Unit RunTimes" & vbLf &
               "MX1   DISP " & Slashed & " 14:33:10" & vbLf &
               "MX9   DISP " & Slashed & " 14:30:00" & vbLf &
               "MX2   ENRT " & Slashed & " 14:35:20" & vbLf &
               "MX1   ARRVD " & Slashed & " 14:41:00" & vbLf &
               If(cleared, "MX1   CLEAR " & Slashed & " 15:20:00" & vbLf, "") &
               "END"
    End Function

    ' Tompkins: the incident is the body.
    Private Shared Function TompkinsBody(Optional completed As Boolean = True) As String
        ' E5 is not listed, so dispatch is E9's 14:33 assignment; of the listed units en route, L9
        ' at 14:34 is earlier than E9 at 14:35 and is the expected en route time, then arrival
        ' 14:41 and completion 15:20. The Date/Time line puts the upper-cased day abbreviation
        ' before the date, and completed False drops the CMPLT line.
        Return "Incident #: F26-00123" & vbLf &
               "Date/Time: " & Today.ToString("ddd").ToUpper() & " " & Slashed & " 14:32:05" & vbLf &
               "Nature Description: STRUCTURE FIRE" & vbLf &
               "Address: 215 N TIOGA ST #2; ITHACA" & vbLf &
               "Unit RunTimes" & vbLf &
               "E9    ASSGN  " & Slashed & " 14:33:10" & vbLf &
               "E5    ASSGN  " & Slashed & " 14:30:00" & vbLf &
               "E9    ENRT   " & Slashed & " 14:35:20" & vbLf &
               "L9    ENRT   " & Slashed & " 14:34:50" & vbLf &
               "E9    ARRVD  " & Slashed & " 14:41:00" & vbLf &
               If(completed, "E9    CMPLT  " & Slashed & " 15:20:00" & vbLf, "") &
               "END"
    End Function

    ''' <summary>
    ''' Builds a raw mail message with LF line endings and a Date header of the current local time
    ''' with a fixed -0400 offset. Without an attachment the body is the single text/plain part;
    ''' with one the message becomes multipart/mixed on boundary b1, body part first, then the
    ''' attachment as a text part named Incident.txt, which is where the Onondaga importer reads its
    ''' report.
    ''' </summary>
    Private Shared Function Message(from As String, subject As String, body As String, Optional attachment As String = Nothing) As String
        Dim head = "From: " & from & vbLf & "To: fire@station.example" & vbLf & "Subject: " & subject & vbLf &
                   "Date: " & DateTime.Now.ToString("ddd, dd MMM yyyy HH:mm:ss") & " -0400" & vbLf & "MIME-Version: 1.0" & vbLf
        If attachment Is Nothing Then
            Return head & "Content-Type: text/plain; charset=us-ascii" & vbLf & vbLf & body & vbLf
        End If
        Return head & "Content-Type: multipart/mixed; boundary=""b1""" & vbLf & vbLf &
               "--b1" & vbLf & "Content-Type: text/plain; charset=us-ascii" & vbLf & vbLf & body & vbLf &
               "--b1" & vbLf & "Content-Type: text/plain; name=""Incident.txt""" & vbLf &
               "Content-Disposition: attachment; filename=""Incident.txt""" & vbLf & vbLf & attachment & vbLf &
               "--b1--" & vbLf
    End Function

    ' ---------- station settings and the way in ----------

    Private Shared Sub Station(importer As String, server As String, port As Integer, subject As String, apparatus As String,
                               countyId As String, Optional emsId As String = "", Optional fireOffset As Integer = 0)
        ' Db.Reset gets the importer name before the settings are written; later tests that expect
        ' exactly one Incidents row after switching counties depend on this call leaving no rows
        ' from the previous station.
        Db.Reset(importer)
        ' Parameters bind by position to @p0 through @p7. Mailbox user, password, second apparatus
        ' list, EMS apparatus and EMS offset are the same for every test, and the settings test
        ' reads them back, for example EMS offset 3 and "M91,M92" in both Tompkins EMS apparatus
        ' boxes.
        Db.Exec("UPDATE FireStation SET PopServerName=@p0, popPortNumber=@p1, PopEmailAddress='fire', PopPassword='secret', " &
                "popEmailFilter=@p2, popSubjectFilter=@p3, ApparatusList=@p4, ApparatusList_2='M91', EmsApparatus='M91,M92', " &
                "CountyID=@p5, EmsID=@p6, `Fire Offset`=@p7, `EMS Offset`=3 WHERE Customers_CustomerID=1",
                server, port, Sender, subject, apparatus, countyId, emsId, fireOffset)
        ' Empties the mailbox so a run fetches only the messages the current test delivers.
        Mail.Clear()
        ' Removes files left by an earlier run, so the file assertions see only what this run
        ' saved and Admin Parse reads only the file its own test writes.
        For Each name In {"Incident_Message.txt", "Incident_Attachment.txt"}
            If File.Exists(Path.Combine(DataFolder, name)) Then File.Delete(Path.Combine(DataFolder, name))
        Next
    End Sub

    ''' <summary>Opens the attendance screen from MainMenu, presses Import and runs check on the importer it opens.</summary>
    Private Shared Sub WithImporter(formName As String, check As Action)
        ' An exception thrown by check is caught inside the callback and kept here, to be rethrown
        ' on the test's own path after Ui.Run returns.
        Dim failure As Exception = Nothing
        ' Set only inside the WhenOpen callback; it stays False if pressing Import never opened
        ' the named form, which the assertion below reports instead of letting the test pass
        ' without running check.
        Dim opened = False
        ' The WhenOpen handler is registered before the Import button is clicked, so it is already
        ' waiting when the importer form opens.
        Ui.Run(Sub()
                   Dim menu = Ui.Forms().MainMenu
                   menu.Show()
                   menu.AttendanceButton.PerformClick()
                   Ui.WhenOpen(formName, Sub(f)
                                             opened = True
                                             Try
                                                 check()
                                             Catch ex As Exception
                                                 failure = ex
                                             Finally
                                                 ' The importer is closed whether check passed or
                                                 ' failed, so the next WithImporter call in the same
                                                 ' test opens a new form that loads the settings
                                                 ' Station has just written.
                                                 f.Close()
                                             End Try
                                         End Sub)
                   Ui.Forms().frmAddIncidentAttendanceProxReader.ImportButton.PerformClick()
               End Sub)
        Assert.True(opened, formName & " did not open")
        ' ExceptionDispatchInfo rethrows the stored exception with its original stack trace, so a
        ' failed assertion inside check points at the line that failed.
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared Function Items(list As ListBox) As List(Of String)
        ' Each entry is converted with CStr, so the list holds the log or incident lines as text
        ' for Contains and StartsWith checks.
        Return list.Items.Cast(Of Object).Select(Function(x) CStr(x)).ToList()
    End Function

    Private Shared Function Incidents() As DataTable
        ' Ordering by IncidentID makes Rows(0) the first incident inserted, which the two-incident
        ' and time-update tests rely on.
        Return Db.Rows("SELECT * FROM Incidents ORDER BY IncidentID")
    End Function

    ''' <summary>
    ''' Checks the fields every imported incident shares: all four NFIRS dates must equal Today, the
    ''' four times are compared in dispatch, en route, on scene, close order, and the address parts
    ''' in number, prefix, street, type, city order.
    ''' </summary>
    Private Shared Sub AssertIncident(row As DataRow, nfirs As Integer, local As String, times As String(), number As String,
                                      prefix As String, street As String, type As String, city As String)
        Assert.Equal(nfirs, CInt(row("IncidentNFIRS")))
        Assert.Equal(local, row("LocalIncidentNumber"))
        For Each column In {"DispatchDateNFIRS", "EnrouteDateNFIRS", "OnSceneDateNFIRS", "CloseDateNFIRS"}
            ' CDate of an empty value throws here instead of comparing unequal, so a missing date
            ' fails the test at this line.
            Assert.Equal(Today, CDate(row(column)))
        Next
        Assert.Equal(times, {row("DispatchTimeNFIRS"), row("EnrouteTimeNFIRS"), row("OnsceneTimeNFIRS"), row("CloseTimeNFIRS")}.Select(Function(x) CStr(x)).ToArray())
        Assert.Equal({number, prefix, street, type, city}, {row("LocNumberPost"), row("LocPrefix"), row("LocStreetName"), row("LocStreetType"), row("City")}.Select(Function(x) CStr(x)).ToArray())
        Assert.Equal("STRUCTURE FIRE", row("IncidentDescription"))
        Assert.Equal("12345", row("MyFDIDNumber"))
        Assert.Equal(1, CInt(row("Customers_CustomerID")))
    End Sub

    ' ---------- 1. settings ----------

    <Fact>
    Public Sub EachImporterLoadsItsStationSettingsAndTestsTheDatabase()
        ' Each block resets the station for one county, then checks that its form shows the saved
        ' settings, reports a successful database connection and leaves Get Mail enabled.
        Station("Onondaga_Importer", "127.0.0.1", Mail.PopPort, "Fire Call", "E141,R14", "34", "M", 100)
        WithImporter("frmOnondaga_Importer", Sub()
                                                 Dim f = Ui.Forms().frmOnondaga_Importer
                                                 Assert.Equal({"127.0.0.1", "fire", "secret", Sender, "Fire Call", "E141,R14"},
                                                              {f.PopHostTextBox.Text, f.UserNameTextBox.Text, f.PasswordTextBox.Text, f.AcceptEmailFromTextBox.Text, f.SubjectLineFilterTextBox.Text, f.ApparatusTextBox.Text})
                                                 Assert.Equal({CDec(Mail.PopPort), 100D, 3D}, {f.popPortNumber.Value, f.Fire_OffsetNumericUpDown.Value, f.EMS_OffsetNumericUpDown.Value})
                                                 Assert.Contains("Database Connection Successful", Items(f.LogListBox))
                                                 Assert.True(f.GetMailButton.Enabled)
                                             End Sub)
        ' For Oswego the county id is shown as the agency code and the fire offset as the NFIRS
        ' incident number offset.
        Station("Oswego_Importer", "127.0.0.1", Mail.PopPort, "Fire Call", "MX1,MX2", "MX", "", 5)
        WithImporter("frmOswego_Importer", Sub()
                                               Dim f = Ui.Forms().frmOswego_Importer
                                               Assert.Equal({"127.0.0.1", "fire", "secret", Sender, "Fire Call", "MX1,MX2", "MX"},
                                                            {f.PopHostTextBox.Text, f.UserNameTextBox.Text, f.PasswordTextBox.Text, f.AcceptEmailFromTextBox.Text, f.SubjectLineFilterTextBox.Text, f.ApparatusTextBox.Text, f.AgencyCodeTextBox1.Text})
                                               Assert.Equal({CDec(Mail.PopPort), 5D}, {f.popPortNumber.Value, f.NfirsIncidentNumberOffset.Value})
                                               Assert.Contains("Database Connection Successful", Items(f.LogListBox))
                                               Assert.True(f.GetMailButton.Enabled AndAlso f.GetMailButton.Visible)
                                               ' Parse Incident stays hidden because the subject
                                               ' filter is not "Admin"; AdminParse sets that filter
                                               ' and expects the opposite.
                                               Assert.False(f.ParseIncidentButton.Visible)
                                           End Sub)
        ' Tompkins keeps fire and EMS apart: "F" is shown as the fire id, "M" as the EMS id, and
        ' the EMS offset shows the fixed 3 that Station writes.
        Station("Tompkins_Importer", "127.0.0.1", Mail.PopPort, "Fire Call", "E9,L9", "F", "M", 10)
        WithImporter("frmTompkins_Importer", Sub()
                                                 Dim f = Ui.Forms().frmTompkins_Importer
                                                 Assert.Equal({"127.0.0.1", "fire", "secret", Sender, "Fire Call", "E9,L9", "F", "M", "M91,M92", "M91,M92"},
                                                              {f.PopHostTextBox.Text, f.UserNameTextBox.Text, f.PasswordTextBox.Text, f.AcceptEmailFromTextBox.Text, f.SubjectLineFilterTextBox.Text,
                                                               f.FireApparatusTextBox1.Text, f.FireIDTextBox.Text, f.EmsIDTextBox.Text, f.EmsApparatusTextBox.Text, f.EmsApparatusTextBox1.Text})
                                                 Assert.Equal({CDec(Mail.PopPort), 10D, 3D}, {f.popPortNumber.Value, f.FireOffset.Value, f.EmsOffset.Value})
                                                 Assert.Equal("Password :", f.Label6.Text)
                                                 Assert.Contains("Database Connection Successful", Items(f.LogListBox))
                                                 Assert.True(f.GetMailButton.Enabled AndAlso f.GetMailButton.Visible)
                                                 Assert.False(f.ParseIncidentButton.Visible)
                                             End Sub)
    End Sub

    ' ---------- 2. Get Mail ----------

    <Fact>
    Public Sub OnondagaGetMailOverPopImportsTheAttachedReport()
        Station("Onondaga_Importer", "127.0.0.1", Mail.PopPort, "Fire Call", "E141,R14", "34", "", 100)
        ' Maps the report's area 13031 to a city and state; the expected City CAMILLUS and State
        ' NY can only come from this row, since the report itself names neither.
        Db.Exec("INSERT INTO City_ZipCodeList (Customers_CustomerID, City, State, ZipCode) VALUES (1, 'CAMILLUS', 'NY', '13031')")
        ' The subject starts with the "Fire Call" filter and the report travels as the attachment,
        ' not the body.
        Mail.Deliver(Message(Sender, "Fire Call 26-000123", "See attached report.", OnondagaReport()))
        WithImporter("frmOnondaga_Importer", Sub()
                                                 Dim f = Ui.Forms().frmOnondaga_Importer
                                                 f.GetMailButton.PerformClick()
                                                 Assert.Contains("Database updated successfully", Items(f.LogListBox))
                                                 Assert.Contains("Incident FD-26-000123 Imported", Items(f.LogListBox))
                                                 Assert.Contains("Street Name: GENESEE", Items(f.IncidentListBox))
                                                 Assert.Equal("1", f.NumberOfProcessedTextBox.Text)
                                             End Sub)
        ' Ui.Messages collects the message box shown at the end of the run.
        Assert.Contains("Data Demon: Incident import complete", Ui.Messages)
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        Dim row = rows.Rows(0)
        ' The expected NFIRS number is 2600123 plus the station's fire offset of 100, giving
        ' 2600223; the close time 14:32 matches the report's Dispatch Time line, not any unit
        ' line.
        AssertIncident(row, 2600223, "FD-26-000123", {"14:33", "14:35", "14:41", "14:32"}, "4521", "W", "GENESEE", "ST", "CAMILLUS")
        Assert.Equal({"JOHN SMITH", "315-555-1212", "13031", "NY", "1"}, {row("Name"), row("Phone"), row("ZipCode"), row("State"), row("Direction")}.Select(Function(x) CStr(x)).ToArray())
        ' The importer saves both the attachment and the message body to the data folder.
        Assert.Contains("Case Number: FD-26-000123", File.ReadAllText(Path.Combine(DataFolder, "Incident_Attachment.txt")))
        Assert.Contains("See attached report.", File.ReadAllText(Path.Combine(DataFolder, "Incident_Message.txt")))
        ' The imported message must be deleted from the mailbox.
        Assert.Equal(0, Mail.Count())
    End Sub

    <Fact>
    Public Sub OnondagaReadsALabelOnTheLastLineAndLeavesAMissingOneEmpty()
        Station("Onondaga_Importer", "127.0.0.1", Mail.PopPort, "Fire Call", "E141,R14", "34", "", 100)
        Db.Exec("INSERT INTO City_ZipCodeList (Customers_CustomerID, City, State, ZipCode) VALUES (1, 'CAMILLUS', 'NY', '13031')")
        ' No caller name line, and the case number on the last line.
        Dim report = OnondagaReport().Replace("Caller Name: JOHN SMITH" & vbLf, "").Replace("Case Number: FD-26-000123" & vbLf, "") &
                     vbLf & "Case Number: FD-26-000123"
        ' The case number is moved after END OF REPORT with no trailing line break, so it has to
        ' be read from the last line; with the Caller Name line gone, Name must come back empty
        ' while Phone is still read.
        Mail.Deliver(Message(Sender, "Fire Call 26-000123", "See attached report.", report))
        WithImporter("frmOnondaga_Importer", Sub() Ui.Forms().frmOnondaga_Importer.GetMailButton.PerformClick())
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        AssertIncident(rows.Rows(0), 2600223, "FD-26-000123", {"14:33", "14:35", "14:41", "14:32"}, "4521", "W", "GENESEE", "ST", "CAMILLUS")
        Assert.Equal({"", "315-555-1212"}, {rows.Rows(0)("Name"), rows.Rows(0)("Phone")}.Select(Function(x) CStr(x)).ToArray())
    End Sub

    ''' <summary>
    ''' Shared by the POP and IMAP tests: one message from the accepted sender inside a display
    ''' name, and a copy from another address that must be deleted as an unknown sender.
    ''' </summary>
    Private Shared Sub OswegoGetMail(server As String, port As Integer)
        ' Fire offset 5 turns incident 26MX00123 into NFIRS number 2600128.
        Station("Oswego_Importer", server, port, "INCIDENT", "MX1,MX2", "MX", "", 5)
        Db.Exec("INSERT INTO City_ZipCodeList (Customers_CustomerID, City, State, ZipCode) VALUES (1, 'MEXICO', 'NY', '13114')")
        ' The sender is still accepted when its address sits inside angle brackets after a display
        ' name.
        Mail.Deliver(Message("Oswego County 911 <" & Sender & ">", "INCIDENT #26MX00123", OswegoBody()))
        Mail.Deliver(Message("stranger@elsewhere.example", "INCIDENT #26MX00999", OswegoBody().Replace("00123", "00999")))
        WithImporter("frmOswego_Importer", Sub()
                                               Dim f = Ui.Forms().frmOswego_Importer
                                               f.GetMailButton.PerformClick()
                                               Assert.Contains("Database updated successfully", Items(f.LogListBox))
                                               Assert.Contains("Incident Number: 2600128", Items(f.IncidentListBox))
                                               Assert.Contains("Unknown Sender..Email Deleted", Items(f.LogListBox))
                                               ' Processed, unknown-sender and remaining-inbox
                                               ' counts: one imported, one deleted, none left.
                                               Assert.Equal({"1", "1", "0"}, {f.NumberOfProcessedTextBox.Text, f.UnknowSenderCountTextBox.Text, f.InboxCountTextBox.Text})
                                           End Sub)
        Assert.Contains("Data Demon: Incident import complete", Ui.Messages)
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        AssertIncident(rows.Rows(0), 2600128, "26MX00123", {"14:33", "14:35", "14:41", "15:20"}, "120", "N", "MAIN", "ST", "MEXICO")
        Assert.Equal("13114", rows.Rows(0)("ZipCode"))
        Assert.Contains("INCIDENT #26MX00123", File.ReadAllText(Path.Combine(DataFolder, "Incident_Message.txt")))
        Assert.Equal(0, Mail.Count())
    End Sub

    <Fact>
    Public Sub OswegoGetMailOverPopImportsTheBody()
        OswegoGetMail("127.0.0.1", Mail.PopPort)
    End Sub

    <Fact>
    Public Sub OswegoGetMailOverImapImportsTheBody()
        ' The host name contains "IMAP", which switches the form to IMAP on the IMAP port.
        OswegoGetMail(ImapHost, Mail.ImapPort)
    End Sub

    <Fact>
    Public Sub OswegoKeepsTheUnitsLaterDatesAndEachIncidentsOwnApartment()
        ' No fire offset is passed, so it defaults to 0.
        Station("Oswego_Importer", "127.0.0.1", Mail.PopPort, "INCIDENT", "MX1,MX2", "MX")
        ' The first incident has an apartment, and its units go en route, arrive and clear the day
        ' after dispatch; the second, read next, has no apartment.
        Dim nextDay = Today.AddDays(1).ToString("MM\/dd\/yy")
        ' "APT 3" is expected to fill the Appartment column with "3" while the street stays 120 N
        ' MAIN ST.
        Dim body = OswegoBody().Replace("Address: 120 N MAIN ST; SMITH RESIDENCE", "Address: 120 N MAIN ST APT 3")
        ' Each label keeps its trailing space so only that unit line's date changes; the DISP
        ' lines stay on Today, giving a dispatch date of Today and en route, on scene and close
        ' dates of tomorrow.
        For Each label In {"ENRT ", "ARRVD ", "CLEAR "}
            body = body.Replace(label & Slashed, label & nextDay)
        Next
        Mail.Deliver(Message(Sender, "INCIDENT #26MX00123", body))
        WithImporter("frmOswego_Importer", Sub()
                                               Dim f = Ui.Forms().frmOswego_Importer
                                               f.GetMailButton.PerformClick()
                                               ' The second message is delivered while the form is
                                               ' still open, so the second click parses with the
                                               ' same form instance; its empty Appartment shows the
                                               ' first incident's apartment did not carry over.
                                               Mail.Deliver(Message(Sender, "INCIDENT #26MX00124", OswegoBody().Replace("00123", "00124")))
                                               f.GetMailButton.PerformClick()
                                           End Sub)
        Dim rows = Incidents()
        Assert.Equal(2, rows.Rows.Count)
        Dim first = rows.Rows(0)
        Assert.Equal("26MX00123", first("LocalIncidentNumber"))
        Assert.Equal(Today, CDate(first("DispatchDateNFIRS")))
        Assert.Equal({Today.AddDays(1), Today.AddDays(1), Today.AddDays(1)},
                     {"EnrouteDateNFIRS", "OnSceneDateNFIRS", "CloseDateNFIRS"}.Select(Function(c) CDate(first(c))).ToArray())
        Assert.Equal({"120", "N", "MAIN", "ST", "3"}, {first("LocNumberPost"), first("LocPrefix"), first("LocStreetName"), first("LocStreetType"), first("Appartment")}.Select(Function(x) CStr(x)).ToArray())
        Assert.Equal("26MX00124", rows.Rows(1)("LocalIncidentNumber"))
        Assert.Equal("", CStr(rows.Rows(1)("Appartment")))
        Assert.Equal(0, Mail.Count())
    End Sub

    ''' <summary>
    ''' Same shape as OswegoGetMail for Tompkins, with subject filter "Dispatch", fire id "F" and
    ''' offset 10, so F26-00123 becomes 2600133.
    ''' </summary>
    Private Shared Sub TompkinsGetMail(server As String, port As Integer)
        Station("Tompkins_Importer", server, port, "Dispatch", "E9,L9", "F", "M", 10)
        Db.Exec("INSERT INTO City_ZipCodeList (Customers_CustomerID, City, State, ZipCode) VALUES (1, 'ITHACA', 'NY', '14850')")
        Mail.Deliver(Message("County 911 <" & Sender & ">", "Dispatch F26-00123", TompkinsBody()))
        Mail.Deliver(Message("stranger@elsewhere.example", "Dispatch F26-00999", TompkinsBody().Replace("00123", "00999")))
        WithImporter("frmTompkins_Importer", Sub()
                                                 Dim f = Ui.Forms().frmTompkins_Importer
                                                 f.GetMailButton.PerformClick()
                                                 Assert.Contains("Database updated successfully", Items(f.LogListBox))
                                                 Assert.Contains("Incident Number: 2600133", Items(f.IncidentListBox))
                                                 Assert.Contains("Unknown Sender..Email Deleted", Items(f.LogListBox))
                                                 Assert.Equal({"1", "1", "0"}, {f.NumberOfProcessedTextBox.Text, f.UnknowSenderCountTextBox.Text, f.InboxCountTextBox.Text})
                                             End Sub)
        Assert.Contains("Data Demon: Incident import complete", Ui.Messages)
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        ' The en route time 14:34 is L9's, earlier than E9's 14:35.
        AssertIncident(rows.Rows(0), 2600133, "F26-00123", {"14:33", "14:34", "14:41", "15:20"}, "215", "N", "TIOGA", "ST", "ITHACA")
        Assert.Equal("14850", rows.Rows(0)("ZipCode"))
        Assert.Equal(0, Mail.Count())
    End Sub

    <Fact>
    Public Sub TompkinsGetMailOverPopImportsTheBody()
        TompkinsGetMail("127.0.0.1", Mail.PopPort)
    End Sub

    <Fact>
    Public Sub TompkinsGetMailOverImapImportsTheBody()
        TompkinsGetMail(ImapHost, Mail.ImapPort)
    End Sub

    ' ---------- 3. Admin Parse ----------

    Private Shared Sub AdminParse(importer As String, formName As String, body As String, apparatus As String, countyId As String,
                                  emsId As String)
        ' A subject filter of "Admin" is what turns the form to Admin Parse: Get Mail hidden and
        ' Parse Incident shown, as asserted below.
        Station(importer, "127.0.0.1", Mail.PopPort, "Admin", apparatus, countyId, emsId)
        ' Writes the body as the saved message file with CRLF line endings and a final CRLF; Parse
        ' Incident reads this file instead of the mailbox.
        File.WriteAllText(Path.Combine(DataFolder, "Incident_Message.txt"), body.Replace(vbLf, vbCrLf) & vbCrLf)
        WithImporter(formName, Sub()
                                   ' The form and its controls are looked up by name because the
                                   ' Oswego and Tompkins forms are different types.
                                   Dim f = Application.OpenForms(formName)
                                   Dim getMail = f.Controls.Find("GetMailButton", True)(0), parse = DirectCast(f.Controls.Find("ParseIncidentButton", True)(0), Button)
                                   Dim grid = Ui.Forms().frmAddIncidentAttendanceProxReader.tblAlarmsDataGridView
                                   ' Counted before parsing; after the click the attendance grid,
                                   ' empty before, must show the parsed incident with its
                                   ' description in column 3 and its date in column 0.
                                   Dim before = grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                   Assert.False(getMail.Visible)
                                   Assert.True(parse.Visible)
                                   parse.PerformClick()
                                   Assert.Contains("Database updated successfully", Items(DirectCast(f.Controls.Find("LogListBox", True)(0), ListBox)))
                                   Assert.Equal(0, before)
                                   Assert.Equal("STRUCTURE FIRE", grid.Rows(0).Cells(3).Value)
                                   Assert.Equal(Today, CDate(grid.Rows(0).Cells(0).Value))
                               End Sub)
        ' Station reset the database, so exactly one row must exist after the parse.
        Assert.Equal(1, Incidents().Rows.Count)
    End Sub

    <Fact>
    Public Sub OswegoAdminParseReparsesTheSavedMessageAndRefreshesAttendance()
        AdminParse("Oswego_Importer", "frmOswego_Importer", OswegoBody(), "MX1,MX2", "MX", "")
        ' AdminParse passes no offset, so the NFIRS number is 2600123 with nothing added.
        AssertIncident(Incidents().Rows(0), 2600123, "26MX00123", {"14:33", "14:35", "14:41", "15:20"}, "120", "N", "MAIN", "ST", "MEXICO")
    End Sub

    <Fact>
    Public Sub TompkinsAdminParseReparsesTheSavedMessageAndRefreshesAttendance()
        AdminParse("Tompkins_Importer", "frmTompkins_Importer", TompkinsBody(), "E9,L9", "F", "M")
        AssertIncident(Incidents().Rows(0), 2600123, "F26-00123", {"14:33", "14:34", "14:41", "15:20"}, "215", "N", "TIOGA", "ST", "ITHACA")
        ' A street type ending in NE is no direction.
        AdminParse("Tompkins_Importer", "frmTompkins_Importer", TompkinsBody().Replace("TIOGA ST", "PINE LANE"), "E9,L9", "F", "M")
        ' "LANE" ends in "NE" but must not be split off as a direction: the street stays PINE, the
        ' type LANE, and LocSuffix stays empty.
        AssertIncident(Incidents().Rows(0), 2600123, "F26-00123", {"14:33", "14:34", "14:41", "15:20"}, "215", "N", "PINE", "LANE", "ITHACA")
        Assert.Equal("", Incidents().Rows(0)("LocSuffix"))
    End Sub

    ' ---------- 4. a second delivery of the same incident ----------

    <Fact>
    Public Sub SecondDeliveryOfAnIncidentAddsNoSecondRow()
        ' Onondaga: the duplicate check refuses the second copy.
        Station("Onondaga_Importer", "127.0.0.1", Mail.PopPort, "Fire Call", "E141,R14", "34")
        ' Two identical messages in one run: the first is imported, the second refused as a
        ' duplicate, both count as processed and both are deleted.
        Mail.Deliver(Message(Sender, "Fire Call", "Report attached.", OnondagaReport()))
        Mail.Deliver(Message(Sender, "Fire Call", "Report attached.", OnondagaReport()))
        WithImporter("frmOnondaga_Importer", Sub()
                                                 Dim f = Ui.Forms().frmOnondaga_Importer
                                                 f.GetMailButton.PerformClick()
                                                 Assert.Contains("Duplicate Incident NOT imported", Items(f.LogListBox))
                                                 Assert.Equal("2", f.NumberOfProcessedTextBox.Text)
                                             End Sub)
        Assert.Equal(1, Incidents().Rows.Count)
        Assert.Equal(0, Mail.Count())

        ' Oswego and Tompkins: the second copy, now holding the units' clear time, updates the times.
        Station("Oswego_Importer", "127.0.0.1", Mail.PopPort, "INCIDENT", "MX1,MX2", "MX")
        ' The first run has no CLEAR line, so the row starts with an empty close time.
        Mail.Deliver(Message(Sender, "INCIDENT #26MX00123", OswegoBody(cleared:=False)))
        WithImporter("frmOswego_Importer", Sub() Ui.Forms().frmOswego_Importer.GetMailButton.PerformClick())
        Assert.Equal("", Incidents().Rows(0)("CloseTimeNFIRS"))
        ' The resent message now carries the clear time and must update the existing row's times
        ' rather than add a second row.
        Mail.Deliver(Message(Sender, "INCIDENT #26MX00123", OswegoBody(cleared:=True)))
        WithImporter("frmOswego_Importer", Sub()
                                               Dim f = Ui.Forms().frmOswego_Importer
                                               f.GetMailButton.PerformClick()
                                               Assert.Contains("Times updated successfully", Items(f.LogListBox))
                                           End Sub)
        ' One row here also depends on Station's reset having removed the Onondaga incident.
        Assert.Equal(1, Incidents().Rows.Count)
        Assert.Equal("15:20", Incidents().Rows(0)("CloseTimeNFIRS"))

        ' Tompkins repeats the pattern, with the CMPLT line supplying the close time.
        Station("Tompkins_Importer", "127.0.0.1", Mail.PopPort, "Dispatch", "E9,L9", "F", "M")
        Mail.Deliver(Message(Sender, "Dispatch F26-00123", TompkinsBody(completed:=False)))
        WithImporter("frmTompkins_Importer", Sub() Ui.Forms().frmTompkins_Importer.GetMailButton.PerformClick())
        Assert.Equal("", Incidents().Rows(0)("CloseTimeNFIRS"))
        Mail.Deliver(Message(Sender, "Dispatch F26-00123", TompkinsBody(completed:=True)))
        WithImporter("frmTompkins_Importer", Sub()
                                                 Dim f = Ui.Forms().frmTompkins_Importer
                                                 f.GetMailButton.PerformClick()
                                                 Assert.Contains("Times updated successfully", Items(f.LogListBox))
                                             End Sub)
        Assert.Equal(1, Incidents().Rows.Count)
        Assert.Equal("15:20", Incidents().Rows(0)("CloseTimeNFIRS"))
    End Sub

    ' ---------- error paths ----------

    <Fact>
    Public Sub ImportersDeleteWrongSubjectsAndSaveNothingFromNonIncidents()
        ' Comes from the accepted sender under a matching subject but holds no incident data.
        Dim notAnIncident = "COUNTY 911 TEST MESSAGE" & vbLf & "This is a test of the paging system." & vbLf & "END"
        Station("Onondaga_Importer", "127.0.0.1", Mail.PopPort, "Fire Call", "E141,R14", "34")
        ' The wrong subject is deleted unread; the next message passes the subject check but fails
        ' when its incident number is read.
        Mail.Deliver(Message(Sender, "Weekly notice", "Report attached.", OnondagaReport()))
        Mail.Deliver(Message(Sender, "Fire Call", "Report attached.", notAnIncident))
        WithImporter("frmOnondaga_Importer", Sub()
                                                 Dim f = Ui.Forms().frmOnondaga_Importer
                                                 f.GetMailButton.PerformClick()
                                                 Assert.Contains("Incorrect Subject..Email Deleted", Items(f.LogListBox))
                                                 Assert.Contains(Items(f.LogListBox), Function(x) x.StartsWith("ERROR READING INCIDENT NUMBER"))
                                                 ' The wrong-subject message shows in the
                                                 ' unknown-sender count, and the non-incident counts
                                                 ' as processed.
                                                 Assert.Equal({"1", "1"}, {f.NumberOfProcessedTextBox.Text, f.UnknowSenderCountTextBox.Text})
                                             End Sub)
        Assert.Equal(0, Incidents().Rows.Count)
        Assert.Equal(0, Mail.Count())

        Station("Oswego_Importer", "127.0.0.1", Mail.PopPort, "INCIDENT", "MX1,MX2", "MX")
        Mail.Deliver(Message(Sender, "Road closure", OswegoBody()))
        Mail.Deliver(Message(Sender, "INCIDENT notice", notAnIncident))
        ' Replacing MX with PF gives the incident an agency code that no longer matches the
        ' station's MX, so it is rejected.
        Mail.Deliver(Message(Sender, "INCIDENT #26PF00123", OswegoBody().Replace("MX", "PF")))
        WithImporter("frmOswego_Importer", Sub()
                                               Dim f = Ui.Forms().frmOswego_Importer
                                               f.GetMailButton.PerformClick()
                                               Dim log = Items(f.LogListBox)
                                               Assert.Contains("Incorrect Subject..Email Deleted", log)
                                               Assert.Contains("This email was not an incident", log)
                                               Assert.Contains("INCIDENT DOES NOT CONTAIN AGENCY CODE", log)
                                           End Sub)
        Assert.Equal(0, Incidents().Rows.Count)
        Assert.Equal(0, Mail.Count())

        ' Tompkins: also stops at 25 messages a run; the rest wait for the next.
        Station("Tompkins_Importer", "127.0.0.1", Mail.PopPort, "Dispatch", "E9,L9", "F")
        ' Two messages here plus 24 below make 26, one more than the 25 a run handles.
        Mail.Deliver(Message(Sender, "Road closure", TompkinsBody()))
        Mail.Deliver(Message(Sender, "Dispatch notice", notAnIncident))
        For i = 1 To 24
            Mail.Deliver(Message("stranger@elsewhere.example", "Dispatch", TompkinsBody()))
        Next
        WithImporter("frmTompkins_Importer", Sub()
                                                 Dim f = Ui.Forms().frmTompkins_Importer
                                                 f.GetMailButton.PerformClick()
                                                 Dim log = Items(f.LogListBox)
                                                 ' Each handled message writes one "From: " log line,
                                                 ' so 25 of them and an inbox count of 1 show the run
                                                 ' stopped with one message still waiting.
                                                 Assert.Equal(25, log.Where(Function(x) x.StartsWith("From: ")).Count())
                                                 Assert.Equal("1", f.InboxCountTextBox.Text)
                                             End Sub)
        Assert.Equal(1, Mail.Count())
        ' A second run takes the remaining message; none of the 26 yields an incident, since each
        ' has a wrong subject, no incident data or an unknown sender.
        WithImporter("frmTompkins_Importer", Sub()
                                                 Dim f = Ui.Forms().frmTompkins_Importer
                                                 f.GetMailButton.PerformClick()
                                             End Sub)
        Assert.Equal(0, Mail.Count())
        Assert.Equal(0, Incidents().Rows.Count)
    End Sub

    <Fact>
    Public Sub OswegoKeepsTheMessageWhenTheInsertFailsAndImportsItOnTheNextRun()
        Station("Oswego_Importer", "127.0.0.1", Mail.PopPort, "INCIDENT", "MX1,MX2", "MX")
        Mail.Deliver(Message(Sender, "INCIDENT #26MX00123", OswegoBody()))
        ' Db.RefuseIncidents makes the incident insert fail until it is switched off inside the
        ' callback.
        Db.RefuseIncidents(True)
        ' kept starts at -1 so the assertion can only pass if the count was actually read inside
        ' the callback.
        Dim log As List(Of String) = Nothing, kept As Integer = -1
        WithImporter("frmOswego_Importer", Sub()
                                               Dim f = Ui.Forms().frmOswego_Importer
                                               f.GetMailButton.PerformClick()
                                               ' Log and mailbox count are taken before the second
                                               ' click, recording the state right after the failed
                                               ' write.
                                               log = Items(f.LogListBox)
                                               kept = Mail.Count()
                                               Db.RefuseIncidents(False)
                                               f.GetMailButton.PerformClick()
                                           End Sub)
        ' The failed write is logged and the message left in the mailbox; once inserts are
        ' allowed, the second click imports it and deletes it.
        Assert.Contains(log, Function(l) l.StartsWith("DATABASE WRITE ERROR"))
        Assert.Equal(1, kept)
        Assert.Equal(0, Mail.Count())
        Assert.Equal(1, Incidents().Rows.Count)
        Assert.Equal("26MX00123", Incidents().Rows(0)("LocalIncidentNumber"))
    End Sub
End Class
