''' <summary>The start: MainMenu's button opens the attendance screen on today's incidents.</summary>
Public Class StartTests
    <Fact>
    Public Sub MainMenuButtonOpensAttendanceScreenWithTodaysIncident()
        ' Reset empties every table and adds customer 1, so the incident inserted next, dispatched
        ' and closed today under customer 1, is the only row the attendance screen can list.
        Db.Reset()
        Db.Exec("INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, IncidentDescription, DispatchDateNFIRS, DispatchTimeNFIRS, CloseDateNFIRS, LocNumberPost, LocStreetName, LocStreetType) VALUES (1, 2600001, 'STRUCTURE FIRE', CURDATE(), '14:05', CURDATE(), '12', 'MAIN', 'ST')")
        ' The INSERT … SELECT links member 7 to every incident, which here is only the one just
        ' added, so the screen counts exactly one attendee.
        Db.Exec("INSERT INTO IncidentAttendance (Customers_CustomerID, Incidents_IncidentID, MemberInformation_MemberID) SELECT 1, IncidentID, 7 FROM Incidents")
        Ui.Run(Sub()
                   Dim menu = Ui.Forms().MainMenu
                   menu.Show()
                   menu.AttendanceButton.PerformClick()
                   Dim attendance = Ui.Forms().frmAddIncidentAttendanceProxReader
                   Assert.True(attendance.Visible)
                   Dim row = attendance.tblAlarmsDataGridView.Rows(0)
                   Assert.Equal(Date.Today, CDate(row.Cells(0).Value))
                   Assert.Equal("14:05", row.Cells(1).Value)
                   ' The address is the three location columns inserted above, with two spaces
                   ' after the number, as the Incidents adapter's Address column gives it.
                   Assert.Equal("12  MAIN ST", row.Cells(2).Value)
                   Assert.Equal("STRUCTURE FIRE", row.Cells(3).Value)
                   Assert.Equal("Total Attendance:  1", attendance.lblTotalAttendance.Text)
                   Assert.Equal("Incidents", menu.lblIncident.Text)
                   Assert.Equal(Cursors.Default, menu.Cursor)
                   ' Ui.Messages notes every message box closed during Run, so an empty list means
                   ' the click showed none.
                   Assert.Empty(Ui.Messages)
               End Sub)
    End Sub
End Class
