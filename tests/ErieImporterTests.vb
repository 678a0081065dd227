Imports System.Runtime.ExceptionServices

''' <summary>
''' The Erie and Erie CHARMS importers, opened from the attendance screen's Import button, reading
''' dispatch mail from the test mail server over POP3 and IMAP into the Incidents table.
''' </summary>
Public Class ErieImporterTests
    Private Const Sender As String = "cad@erie.test"
    Private Shared ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
    Private Shared ReadOnly MessageFile As String = Path.Combine(DataFolder, "Incident_Message.txt")
    Private Shared ReadOnly AttachmentFile As String = Path.Combine(DataFolder, "Incident_Attachment.txt")

    ' A fixed dispatch time today, so the incident is listed on today's attendance screen.
    Private Shared ReadOnly Dispatched As Date = Date.Today.AddHours(14).AddMinutes(35)

    ''' <summary>Empties the database and mailbox and fills the customer's FireStation row.</summary>
    Private Shared Sub Prepare(importer As String, server As String, port As Integer, subjectFilter As String)
        Db.Reset(importer)
        Mail.Clear()
        Db.Exec("UPDATE FireStation SET PopServerName = @p0, popPortNumber = @p1, PopEmailAddress = 'fire', PopPassword = 'secret', " &
                "popEmailFilter = @p2, popSubjectFilter = @p3, ApparatusList = 'E1,E2', EmsApparatus = 'A1', CountyID = '14', EmsID = '1499', " &
                "`Fire Offset` = 3, `EMS Offset` = 4 WHERE Customers_CustomerID = 1", server, port, Sender, subjectFilter)
        Db.Exec("INSERT INTO City_ZipCodeList (Customers_CustomerID, City, State, ZipCode) VALUES (1, 'LANCASTER', 'NY', '14086')")
    End Sub

    ''' <summary>A message as the server keeps it; Date is the dispatch time, the body as given.</summary>
    Private Shared Function Message(from As String, subject As String, body As String, Optional attachment As String = Nothing) As String
        Dim offset = TimeZoneInfo.Local.GetUtcOffset(Dispatched)
        Dim zone = If(offset < TimeSpan.Zero, "-", "+") & offset.Duration().ToString("hhmm")
        Dim head = "From: " & from & vbLf & "To: fire@station.test" & vbLf & "Subject: " & subject & vbLf &
                   "Date: " & Dispatched.ToString("ddd, dd MMM yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & " " & zone & vbLf &
                   "MIME-Version: 1.0" & vbLf
        If attachment Is Nothing Then Return head & "Content-Type: text/plain" & vbLf & vbLf & body
        Return head & "Content-Type: multipart/mixed; boundary=XX" & vbLf & vbLf &
               "--XX" & vbLf & "Content-Type: text/plain" & vbLf & vbLf & body & vbLf &
               "--XX" & vbLf & "Content-Type: text/plain" & vbLf & "Content-Disposition: attachment; filename=run.txt" & vbLf & vbLf &
               attachment & vbLf & "--XX--" & vbLf
    End Function

    ' The Erie page: the parser reads "Nature:" and "Location:" (address, APT:, town before TOWN).
    Private Shared Function ErieBody(nature As String) As String
        Return "ERIE COUNTY FIRE DISPATCH" & vbLf & "Nature: " & nature & vbLf &
               "Location: 45 N MAIN ST APT: 3B LANCASTER TOWN" & vbLf & "Remark: CALLER REPORTS SMOKE" & vbLf
    End Function

    ' The CHARMS close-out report, labels where the parser looks for them.
    Private Shared Function CharmsBody(complaint As String) As String
        Dim day = Date.Today.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        Return "CHARMS INCIDENT REPORT" & vbLf &
               "Complaint #" & complaint & "   Date Reported: " & day & vbLf &
               "Description: STRUCTURE FIRE Response Type: FIRE" & vbLf &
               "Address: 45 N MAIN ST VLN Apt: 3B Cross Street: ELM ST" & vbLf &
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
        Dim failure As Exception = Nothing
        Ui.WhenOpen(formName, Sub(form)
                                  Try
                                      action(form)
                                  Catch ex As Exception
                                      failure = ex
                                  End Try
                                  form.Close()
                              End Sub)
        Dim menu = Ui.Forms().MainMenu
        menu.Show()
        menu.AttendanceButton.PerformClick()
        Dim attendance = Ui.Forms().frmAddIncidentAttendanceProxReader
        Assert.True(attendance.ImportButton.Visible)
        attendance.ImportButton.PerformClick()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared Function Items(list As ListBox) As List(Of String)
        Return list.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToList()
    End Function

    Private Shared Function Incidents() As DataTable
        Return Db.Rows("SELECT * FROM Incidents ORDER BY IncidentID")
    End Function

    <Fact>
    Public Sub ErieGetMailOverPop3InsertsTheIncidentAndDeletesTheMail()
        Prepare("Erie_Importer", "127.0.0.1", Mail.PopPort, "Dispatch")
        Mail.Deliver(Message(Sender, "Erie Dispatch", ErieBody("STRUCTURE FIRE"), "RUN CARD E1 E2"))
        Mail.Deliver(Message("someone@else.test", "Erie Dispatch", ErieBody("ALARM")))
        If File.Exists(MessageFile) Then File.Delete(MessageFile)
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
                                  Assert.Equal("12345", erie.MyFDIDNumber)
                                  erie.GetMailButton.PerformClick()
                                  log = Items(erie.LogListBox)
                                  listed = Items(erie.IncidentListBox)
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
        Assert.Contains("Nature: STRUCTURE FIRE", File.ReadAllText(MessageFile))
        Assert.Equal("RUN CARD E1 E2", File.ReadAllText(AttachmentFile).Trim())
        Dim rows = Incidents()
        Assert.Equal(1, rows.Rows.Count)
        Dim row = rows.Rows(0)
        Assert.Equal(CInt(Date.Today.ToString("yy") & "00001"), CInt(row("IncidentNFIRS")))
        Assert.Equal("", row("LocalIncidentNumber").ToString())
        Assert.Equal("STRUCTURE FIRE", row("IncidentDescription"))
        Assert.Equal(Date.Today, CDate(row("DispatchDateNFIRS")))
        Assert.Equal("02:35", row("DispatchTimeNFIRS"))
        Assert.Equal(Date.Today, CDate(row("CloseDateNFIRS")))
        Assert.Equal("45", row("LocNumberPost"))
        Assert.Equal("N", row("LocPrefix"))
        Assert.Equal("MAIN", row("LocStreetName"))
        Assert.Equal("ST", row("LocStreetType"))
        Assert.Equal("3B", row("Appartment"))
        Assert.Equal("LANCASTER", row("City"))
        Assert.Equal("14086", row("ZipCode"))
        Assert.Equal("12345", row("MyFDIDNumber"))
        Assert.Equal("NY", row("MyState"))
        Assert.Equal(1, CInt(row("Customers_CustomerID")))
    End Sub
End Class
