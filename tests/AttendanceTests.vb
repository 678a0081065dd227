''' <summary>
''' The attendance screen as MainMenu opens it: the card reader, the PIN pad, the countdown and
''' the Import button, with the rows they leave in IncidentAttendance.
''' </summary>
Public Class AttendanceTests
    ''' <summary>
    ''' The file the screen's card reader reads. A test writes the reader's text here, and Swipe
    ''' waits until the screen has taken it and removed the file.
    ''' </summary>
    Private Shared ReadOnly CardFile As String = Path.Combine(Application.StartupPath, "Data", "pcProx.txt")

    ''' <summary>Two members (card and PIN), two incidents today, the apparatus and position lists.</summary>
    Private Shared Sub Seed(Optional importerName As String = "")
        ' The importer name goes to Db.Reset. The empty default is for tests that do not need the
        ' Import button. The Import test passes "Onondaga_Importer" so that button can open
        ' frmOnondaga_Importer.
        Db.Reset(importerName)
        ' Removes a card left over from an earlier test, so the screen does not read a stale swipe
        ' as soon as it opens.
        If File.Exists(CardFile) Then File.Delete(CardFile)
        ' Members 11 and 13 hold ten-digit card numbers that the Swipe calls below must resolve
        ' to. Member 12's card '4321' is what the PIN test types.
        Db.Exec("INSERT INTO MemberInformation (MemberID, Customers_CustomerID, IDNumber, FirstName, LastName, CardNumber) VALUES (11, 1, '101', 'John', 'Smith', '0000001200'), (12, 1, '102', 'Mary', 'Jones', '4321'), (13, 1, '103', 'Bob', 'Brown', '0000002200')")
        Db.Exec("INSERT INTO ApparatusList (Customers_CustomerID, Apparatus) VALUES (1, 'Engine 1'), (1, 'Rescue 2')")
        Db.Exec("INSERT INTO PossitionList (Customers_CustomerID, Possition) VALUES (1, 'Driver'), (1, 'Officer')")
        ' Both incidents are dated CURDATE() so the screen lists them as today's, with 501 in the
        ' first grid row and 502 in the second. Their IncidentNFIRS values are what the saved
        ' attendance rows carry as IncidentNumber.
        Db.Exec("INSERT INTO Incidents (IncidentID, Customers_CustomerID, IncidentNFIRS, IncidentDescription, DispatchDateNFIRS, DispatchTimeNFIRS, CloseDateNFIRS, LocNumberPost, LocStreetName, LocStreetType) VALUES (501, 1, 2600001, 'STRUCTURE FIRE', CURDATE(), '09:15', CURDATE(), '12', 'MAIN', 'ST'), (502, 1, 2600002, 'MVA', CURDATE(), '14:05', CURDATE(), '7', 'OAK', 'AVE')")
    End Sub

    ''' <summary>Shows MainMenu and clicks its attendance button, as the user does.</summary>
    Private Shared Function OpenAttendance(Optional usePinPad As Boolean = False) As Attendance_Demon.frmAddIncidentAttendanceProxReader
        ' UsePinPad is set on the menu before Show and the click, so the attendance screen opens
        ' already in PIN mode when asked.
        Dim menu = Ui.Forms().MainMenu
        menu.UsePinPad = usePinPad
        menu.Show()
        menu.AttendanceButton.PerformClick()
        ' Returns the attendance form that the menu click opened, so tests drive the same instance
        ' the user would see.
        Return Ui.Forms().frmAddIncidentAttendanceProxReader
    End Function

    ''' <summary>
    ''' Swipe returns True only when both hold: the member box shows expectedMember, and the card
    ''' file is gone, which means the screen read and took this swipe. Callers pass the box's
    ''' current text as the failure message, so a wrong lookup shows what was found.
    ''' </summary>
    Private Shared Function Swipe(form As Attendance_Demon.frmAddIncidentAttendanceProxReader, bytes As String, expectedMember As String) As Boolean
        File.WriteAllText(CardFile, bytes)
        Return Ui.WaitUntil(Function() form.MemberTextBox.Text = expectedMember AndAlso Not File.Exists(CardFile))
    End Function

    ''' <summary>
    ''' Rows come back ordered by IncidentAttendanceID, so Rows(0) is the first save and Rows(1) the
    ''' second.
    ''' </summary>
    Private Shared Function AttendanceRows() As DataTable
        Return Db.Rows("SELECT Customers_CustomerID, Incidents_IncidentID, MemberInformation_MemberID, IncidentNumber, IdNumber, ApparatusName, Position, `TimeStamp`, UserName, OmitFromLosap FROM IncidentAttendance ORDER BY IncidentAttendanceID")
    End Function

    <Fact>
    Public Sub CardSwipeSavesMemberAttendanceToSelectedIncident()
        Seed()
        Ui.Run(Sub()
                   Dim form = OpenAttendance()
                   ' The total counts rows for the selected incident; with incident 501 first in
                   ' the grid and nothing saved, it reads 0.
                   Assert.Equal("Total Attendance:  0", form.lblTotalAttendance.Text)
                   form.StartButton.PerformClick()
                   Assert.Equal("Swipe card or fob now", form.lblCardReader.Text)
                   Assert.True(form.AddMoreButton.Visible)
                   ' With MainMenu's autologout left as it is, the countdown reads 04:59 one tick
                   ' after Start. The autologout test sets one minute and sees 00:58 instead. The
                   ' failure message is the label's text at that moment.
                   Assert.True(Ui.WaitUntil(Function() form.lblTimeRenaining.Text = "04:59", 3), form.lblTimeRenaining.Text)
                   ' The combo items are the ApparatusList and PossitionList rows for customer 1,
                   ' in the order Seed inserted them.
                   Assert.Equal({"Engine 1", "Rescue 2"}, form.ApparatusComboBox.Items.Cast(Of String)())
                   Assert.Equal({"Driver", "Officer"}, form.PossitionComboBox.Items.Cast(Of String)())

                   ' The reader text "0 0 0 0 0 0 1 200" is expected to come out as card
                   ' 0000001200, which is John Smith's. The member box then reads IDNumber, two
                   ' spaces, first and last name.
                   Assert.True(Swipe(form, "0 0 0 0 0 0 1 200", "101  John Smith"), form.MemberTextBox.Text)
                   Assert.Equal("0000001200", form.CardNumberTextBox.Text)
                   Assert.Equal("Select Apparatus and Duty", form.lblCardReader.Text)
                   form.ApparatusComboBox.SelectedItem = "Rescue 2"
                   form.PossitionComboBox.SelectedItem = "Officer"
                   ' The saved TimeStamp must fall within two seconds either side of this click.
                   Dim before = Date.Now.AddSeconds(-2)
                   ' AddMore saves the looked-up member against the incident selected in the grid,
                   ' which by default is the first one, 501.
                   form.AddMoreButton.PerformClick()

                   Dim rows = AttendanceRows()
                   Assert.Equal(1, rows.Rows.Count)
                   Dim row = rows.Rows(0)
                   Assert.Equal(1, CInt(row("Customers_CustomerID")))
                   Assert.Equal(501, CInt(row("Incidents_IncidentID")))
                   Assert.Equal(11, CInt(row("MemberInformation_MemberID")))
                   ' IncidentNumber is the incident's IncidentNFIRS stored as text: 2600001
                   ' becomes "2600001".
                   Assert.Equal("2600001", row("IncidentNumber"))
                   Assert.Equal("101", row("IdNumber"))
                   Assert.Equal("Rescue 2", row("ApparatusName"))
                   Assert.Equal("Officer", row("Position"))
                   Assert.InRange(CDate(row("TimeStamp")), before, Date.Now.AddSeconds(2))
                   ' Card saves record the user as "Card Reader"; the PIN test expects the same
                   ' value.
                   Assert.Equal("Card Reader", row("UserName"))
                   ' OmitFromLosap comes back as an unsigned value; 0 means the row is not left
                   ' out.
                   Assert.Equal(0UL, CULng(row("OmitFromLosap")))

                   ' After a save the total rises, the reader prompt returns and the member box
                   ' empties, ready for the next swipe.
                   Assert.Equal("Total Attendance:  1", form.lblTotalAttendance.Text)
                   Assert.Equal("Swipe card or fob now", form.lblCardReader.Text)
                   Assert.Equal("", form.MemberTextBox.Text)

                   ' The next member of the crew picks the same apparatus and duty.
                   Assert.True(Swipe(form, "0 0 0 0 0 0 2 200", "103  Bob Brown"), form.MemberTextBox.Text)
                   form.ApparatusComboBox.SelectedItem = "Rescue 2"
                   form.PossitionComboBox.SelectedItem = "Officer"
                   form.AddMoreButton.PerformClick()
                   rows = AttendanceRows()
                   ' The second row carries Bob Brown's IDNumber and the apparatus and position
                   ' chosen for him.
                   Assert.Equal({"103", "Rescue 2", "Officer"}, {"IdNumber", "ApparatusName", "Position"}.Select(Function(c) rows.Rows(1)(c).ToString()).ToArray())
                   Assert.Equal("Total Attendance:  2", form.lblTotalAttendance.Text)
                   ' No message box was shown anywhere in the card flow.
                   Assert.Empty(Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub RepeatedMemberUnknownCardAndEmptySaveWriteNothing()
        Seed()
        Ui.Run(Sub()
                   Dim form = OpenAttendance()
                   form.StartButton.PerformClick()

                   ' Save with no member looked up: nothing is written, the reader waits.
                   form.ApparatusComboBox.SelectedItem = "Engine 1"
                   ' The apparatus is chosen but no member has been looked up. AddMore must write
                   ' nothing, reset the prompt and clear the apparatus choice.
                   form.AddMoreButton.PerformClick()
                   Assert.Equal(0, AttendanceRows().Rows.Count)
                   Assert.Equal("Swipe card or fob now", form.lblCardReader.Text)
                   Assert.Equal("", form.ApparatusComboBox.Text)

                   ' A card no member holds: the message, then the reader takes the next card.
                   File.WriteAllText(CardFile, "0 0 0 0 0 0 9 9")
                   ' The unknown card produces exactly one message, and the member box stays
                   ' empty.
                   Assert.True(Ui.WaitUntil(Function() Ui.Messages.Count > 0))
                   Assert.Equal({"ERROR: Card is not assigned to any member"}, Ui.Messages)
                   Assert.Equal("", form.MemberTextBox.Text)
                   ' The incident grid is still enabled after the error, so the user can still
                   ' move to another incident.
                   Assert.True(form.tblAlarmsDataGridView.Enabled)
                   ' Proves the reader goes back to watching for cards after an unknown one,
                   ' instead of stopping.
                   Assert.True(Swipe(form, "0 0 0 0 0 0 1 200", "101  John Smith"), "the reader did not read the card after an unknown one")
                   form.AddMoreButton.PerformClick()
                   Assert.Equal("Total Attendance:  1", form.lblTotalAttendance.Text)

                   ' The same member again on the same incident saves nothing.
                   Assert.True(Swipe(form, "0 0 0 0 0 0 1 200", "101  John Smith"))
                   ' Member 101 already has a row on incident 501. This save adds nothing, leaves
                   ' the total at 1 and returns to the prompt without a message.
                   form.AddMoreButton.PerformClick()
                   Assert.Equal(1, AttendanceRows().Rows.Count)
                   Assert.Equal("Total Attendance:  1", form.lblTotalAttendance.Text)
                   Assert.Equal("Swipe card or fob now", form.lblCardReader.Text)

                   ' On the other incident the same member is saved.
                   form.tblAlarmsDataGridView.CurrentCell = form.tblAlarmsDataGridView.Rows(1).Cells(0)
                   Assert.Equal("Total Attendance:  0", form.lblTotalAttendance.Text)
                   Assert.True(Swipe(form, "0 0 0 0 0 0 1 200", "101  John Smith"))
                   form.AddMoreButton.PerformClick()
                   Dim rows = AttendanceRows()
                   Assert.Equal(2, rows.Rows.Count)
                   ' The new row belongs to incident 502 and carries its number, so the duplicate
                   ' check is per incident, not per member.
                   Assert.Equal(502, CInt(rows.Rows(1)("Incidents_IncidentID")))
                   Assert.Equal("2600002", rows.Rows(1)("IncidentNumber"))
                   Assert.Equal("Total Attendance:  1", form.lblTotalAttendance.Text)
                   ' Only the unknown-card message appeared across the whole test; the duplicate
                   ' was refused without one.
                   Assert.Single(Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub PinEntrySavesPendingMemberWhenCountdownEnds()
        Seed()
        Ui.Run(Sub()
                   Dim form = OpenAttendance(usePinPad:=True)
                   form.StartButton.PerformClick()
                   ' PIN mode shows the PIN prompt and hides AddMore. With no Add button, the
                   ' pending member is saved when the countdown ends.
                   Assert.Equal("Enter PIN now", form.lblPIN.Text)
                   Assert.True(form.lblPIN.Visible)
                   Assert.False(form.AddMoreButton.Visible)

                   ' Typing '4321' into the card box looks up member 12 right away, without any
                   ' card file. The PIN is matched against CardNumber.
                   form.CardNumberTextBox.Text = "4321"
                   Assert.Equal("102  Mary Jones", form.MemberTextBox.Text)
                   form.ApparatusComboBox.SelectedItem = "Engine 1"
                   form.PossitionComboBox.SelectedItem = "Driver"
                   ' Setting TimeRemaining to 2 shortens the countdown so that it reaches zero
                   ' within the five-second wait below.
                   form.TimeRemaining = 2
                   ' At zero the screen saves Mary Jones, who is pending with Engine 1 and Driver,
                   ' and then closes.
                   Assert.True(Ui.WaitUntil(Function() form.IsDisposed, 5), "the screen did not close at zero")

                   Dim rows = AttendanceRows()
                   Assert.Equal(1, rows.Rows.Count)
                   Dim row = rows.Rows(0)
                   Assert.Equal(501, CInt(row("Incidents_IncidentID")))
                   Assert.Equal(12, CInt(row("MemberInformation_MemberID")))
                   Assert.Equal("2600001", row("IncidentNumber"))
                   Assert.Equal("102", row("IdNumber"))
                   Assert.Equal("Engine 1", row("ApparatusName"))
                   Assert.Equal("Driver", row("Position"))
                   Assert.Equal("Card Reader", row("UserName"))
                   Assert.Empty(Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub CountdownOfAutologoutMinutesClosesScreenWithNobodyPending()
        Seed()
        Ui.Run(Sub()
                   ' AutologoutTime is set before the screen opens, so its countdown starts from
                   ' one minute instead of the default.
                   Ui.Forms().MainMenu.AutologoutTime = 1
                   Dim form = OpenAttendance()
                   form.StartButton.PerformClick()
                   ' Starting from one minute, two ticks give 00:58, which shows the countdown
                   ' length comes from MainMenu's AutologoutTime.
                   Assert.True(Ui.WaitUntil(Function() form.lblTimeRenaining.Text = "00:58", 4), form.lblTimeRenaining.Text)
                   Assert.False(form.IsDisposed)
                   ' The countdown is cut to two seconds so the close at zero is seen within the
                   ' wait. No member is pending, so nothing is saved and no message appears.
                   form.TimeRemaining = 2
                   Assert.True(Ui.WaitUntil(Function() form.IsDisposed, 5), "the screen did not close at zero")
                   Assert.Equal(0, AttendanceRows().Rows.Count)
                   Assert.Empty(Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportButtonOpensImporterThenListsNewIncidentsOrCloses()
        Seed("Onondaga_Importer")
        ' With no incidents at all, the screen opens with an empty list, which is the case the
        ' Import button is for.
        Db.Exec("DELETE FROM Incidents")
        Ui.Run(Sub()
                   ' Shown only for an importer name.
                   Db.Exec("UPDATE Customers SET ImporterName = 'Manual' WHERE CustomerID = 1")
                   Dim form = OpenAttendance()
                   Assert.False(form.ImportButton.Visible)
                   form.CloseButton.PerformClick()
                   Db.Exec("UPDATE Customers SET ImporterName = 'Onondaga_Importer' WHERE CustomerID = 1")

                   ' The importer adds an incident and closes: the list shows it and Start is offered.
                   form = OpenAttendance()
                   ' On an empty list with an importer configured, Import is offered and Start is
                   ' hidden.
                   Assert.True(form.ImportButton.Visible)
                   Assert.False(form.StartButton.Visible)
                   Assert.Equal(0, form.tblAlarmsDataGridView.RowCount)
                   Dim opened = False
                   ' When the importer form opens, this handler adds today's incident and closes
                   ' the form. That gives the attendance screen something new to list once the
                   ' importer returns.
                   Ui.WhenOpen("frmOnondaga_Importer", Sub(importer)
                                                           opened = True
                                                           Db.Exec("INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, IncidentDescription, DispatchDateNFIRS, DispatchTimeNFIRS, CloseDateNFIRS, LocNumberPost, LocStreetName, LocStreetType) VALUES (1, 2600009, 'ALARM', CURDATE(), '10:30', CURDATE(), '3', 'ELM', 'RD')")
                                                           importer.Close()
                                                       End Sub)
                   ' The handler has already run and closed the importer when the click returns,
                   ' so the list refresh below sees the inserted row.
                   form.ImportButton.PerformClick()
                   Assert.True(opened)
                   Assert.False(form.IsDisposed)
                   ' The grid is reloaded after the importer closes. Its fourth cell shows the
                   ' description, and Start becomes available.
                   Assert.Equal(1, form.tblAlarmsDataGridView.RowCount)
                   Assert.Equal("ALARM", form.tblAlarmsDataGridView.Rows(0).Cells(3).Value)
                   Assert.True(form.StartButton.Visible)
                   Assert.Empty(Ui.Messages)
                   form.CloseButton.PerformClick()

                   ' The importer adds nothing: the message, and the screen closes.
                   Db.Exec("DELETE FROM Incidents")
                   form = OpenAttendance()
                   Ui.WhenOpen("frmOnondaga_Importer", Sub(importer) importer.Close())
                   form.ImportButton.PerformClick()
                   Assert.True(Ui.WaitUntil(Function() Ui.Messages.Count > 0, 2))
                   Assert.Equal({"Attendance: There are no incidents today"}, Ui.Messages)
                   ' The screen is disposed as soon as the message has appeared.
                   Assert.True(form.IsDisposed)
               End Sub)
    End Sub
End Class
