Imports Mono.Data.Sqlite

''' <summary>
''' The ADI importer (frmIncidentImporter_ADI): the ADI Access log is a SQLite file read through
''' the OleDb stand-in; the path is kept in this computer's RegisteredComputers row.
''' </summary>
Public Class AdiImporterTests
    Implements IDisposable
    Private ReadOnly LogFile As String = Path.Combine(Path.GetTempPath(), "adilog-" & Guid.NewGuid().ToString("N") & ".mdb")

    ''' <summary>
    ''' xUnit disposes the instance after each test. File.Delete does not throw for a missing file,
    ''' so a test that never calls MakeLog, such as the wrong-path test, still ends cleanly.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(LogFile)
    End Sub

    ''' <summary>Makes an empty ADI log (tests/data/adi_schema.sql) at LogFile.</summary>
    Private Sub MakeLog()
        ' The schema script is found three folders above the program's startup folder, so these
        ' tests depend on running from their build output folder.
        Dim schema = File.ReadAllText(Path.Combine(Application.StartupPath, "..", "..", "..", "data", "adi_schema.sql"))
        ' CreateFile leaves an empty database file, and the whole schema script then goes through
        ' LogExec as one command text.
        SqliteConnection.CreateFile(LogFile)
        LogExec(schema)
    End Sub

    ''' <summary>
    ''' Each call opens and disposes its own connection, so no handle on the log stays open while
    ''' the form reads it. Values bind by position to the ? marks, and the MVA row passes Nothing to
    ''' give that row no close date.
    ''' </summary>
    Private Sub LogExec(sql As String, ParamArray values() As Object)
        Using connection As New SqliteConnection("Data Source=" & LogFile)
            connection.Open()
            Using command As New SqliteCommand(sql, connection)
                For Each value In values
                    command.Parameters.Add(New SqliteParameter() With {.Value = value})
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' CLng turns Nothing into 0, so an incident with no log row would read as unprocessed rather
    ''' than fail.
    ''' </summary>
    Private Function LogProcessed(incident As String) As Long
        Using connection As New SqliteConnection("Data Source=" & LogFile)
            connection.Open()
            Using command As New SqliteCommand("SELECT ProcessedByNFIRS FROM tblIncidents WHERE Incident = ?", connection)
                command.Parameters.Add(New SqliteParameter() With {.Value = incident})
                Return CLng(command.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The arguments come in the order dispatch, close, on-scene, but they bind in the column order
    ''' DispatchDate, OnSceneDate, CloseDate. dispatchDate binds twice, so it also fills
    ''' DispatchDateNFIRS. Prefix, street type, suffix, apartment, name, phone and the four NFIRS
    ''' times are fixed for every row, which is why the checks expect "N", "ST", "E", "2B" and 14:05
    ''' to 15:30 on any imported incident.
    ''' </summary>
    Private Sub AddLogRow(incident As String, nfirs As String, type As String, description As String, number As String, street As String, municipality As String, dispatchDate As String, closeDate As String, onSceneDate As String, Optional processed As Integer = 0)
        LogExec("INSERT INTO tblIncidents (Incident, IncidentNFIRS, IncidentTypeNFIRS, FinalTypeText, LocNumberPost, LocPrefix, LocStreetName, LocStreetType, LocSuffix, LocApt, Municipality, Name, Phone, DispatchDate, OnSceneDate, CloseDate, DispatchDateNFIRS, DispatchTimeNFIRS, EnrouteTimeNFIRS, OnSceneTimeNFIRS, CloseTimeNFIRS, ProcessedByNFIRS) VALUES (?, ?, ?, ?, ?, 'N', ?, 'ST', 'E', '2B', ?, 'JOHN DOE', '315-555-0100', ?, ?, ?, ?, '14:05', '14:07', '14:12', '15:30', ?)",
                incident, nfirs, type, description, number, street, municipality, dispatchDate, onSceneDate, closeDate, dispatchDate, processed)
    End Sub

    ''' <summary>This computer's RegisteredComputers row, as the form fills it (MainMenu's cpu_ids and machine name).</summary>
    Private Sub RegisterComputer(adiPath As String)
        ' Customer 1 is paired with MainMenu's cpu_ids and machine name, the two values MainMenu
        ' holds for this computer.
        Dim menu = Ui.Forms().MainMenu
        Db.Exec("INSERT INTO RegisteredComputers (Customers_CustomerID, RegisteredComputers, MachineName, AdiPath) VALUES (1, @p0, @p1, @p2)", menu.cpu_ids, menu.myMachineName, adiPath)
    End Sub

    ''' <summary>
    ''' Load shows the registered path on both tabs; Test ADI Connection previews every log row
    ''' (processed or not) and saves the path typed on the Setup tab.
    ''' </summary>
    <Fact>
    Public Sub TestConnectionPreviewsLogAndSavesPath()
        Db.Reset("ADI")
        MakeLog()
        AddLogRow("26-000101", "2600101", "111", "STRUCTURE FIRE", "12", "MAIN", "SPRINGFIELD", "2024-03-05", "2024-03-05", "2024-03-05")
        ' This row is already flagged processed and its municipality is a zip code. The grid check
        ' below still lists it, so the preview does not filter on the flag.
        AddLogRow("26-000099", "2600099", "322", "MVA", "400", "ROUTE 5", "13090", "2024-03-04", "2024-03-04", "2024-03-04", processed:=1)
        Ui.Run(Sub()
                   Ui.Forms().MainMenu.Show()
                   ' This row belongs to a different machine name and has its own path. The form
                   ' must show the path of this computer's row, which is added next, and must
                   ' leave this row unchanged when it saves.
                   Db.Exec("INSERT INTO RegisteredComputers (Customers_CustomerID, RegisteredComputers, MachineName, AdiPath) VALUES (1, 'STATION-9', 'OTHERPC', @p0)", "Z:\adilog17.mdb")
                   RegisterComputer("C:\FDCMS\Logs\adilog16.mdb")
                   Dim adi = Ui.Forms().frmIncidentImporter_ADI
                   adi.Show()
                   Assert.Equal("C:\FDCMS\Logs\adilog16.mdb", adi.AdiPathTextBox.Text)
                   Assert.Contains("Database Connection Successful", adi.LogListBox.Items.Cast(Of String))
                   Assert.True(adi.GetMailButton.Enabled)

                   adi.TabControl1.SelectedTab = adi.TabPage2
                   Assert.Equal("C:\FDCMS\Logs\adilog16.mdb", adi.ADI_PathComboBox.Text)
                   ' Typed into the box, then the button clicked (focus leaves the box).
                   adi.ADI_PathComboBox.Focus()
                   ' The typed path is the real temp log, not the registered one, so the preview
                   ' can only succeed if it reads the typed text.
                   adi.ADI_PathComboBox.Text = LogFile
                   adi.TestConnectionButton.Focus()
                   adi.TestConnectionButton.PerformClick()

                   Assert.Equal({"Connection Test: ADI Connection Successful"}, Ui.Messages)
                   Dim grid = adi.ImportIncidentDataGridView
                   ' The grid's blank new-row placeholder is skipped. The check expects both log
                   ' rows in the order they were added, processed or not.
                   Assert.Equal({"2600101", "2600099"}, grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   Dim first = grid.Rows(0)
                   ' Cells 0 to 8 hold NFIRS number, description, house number, prefix, street,
                   ' street type, suffix, apartment and municipality. Cells 10, 16, 17, 18 and 19
                   ' hold dispatch time, close time, local incident number, name and phone. Moving
                   ' a grid column breaks these fixed positions.
                   Assert.Equal({"2600101", "STRUCTURE FIRE", "12", "N", "MAIN", "ST", "E", "2B", "SPRINGFIELD"}, Enumerable.Range(0, 9).Select(Function(i) CStr(first.Cells(i).Value)))
                   Assert.Equal("14:05", first.Cells(10).Value)
                   Assert.Equal("15:30", first.Cells(16).Value)
                   Assert.Equal("26-000101", first.Cells(17).Value)
                   Assert.Equal("JOHN DOE", first.Cells(18).Value)
                   Assert.Equal("315-555-0100", first.Cells(19).Value)
                   ' The Import tab's box, which the import reads, shows the saved path too.
                   adi.TabControl1.SelectedTab = adi.TabPage1
                   Assert.Equal(LogFile, adi.AdiPathTextBox.Text)
               End Sub)
        ' The comparison is false for this computer's row and true for the other, and false sorts
        ' first. The expected list is therefore this computer's newly saved path, then the
        ' untouched Z: path.
        Assert.Equal({LogFile, "Z:\adilog17.mdb"}, Db.Rows("SELECT AdiPath FROM RegisteredComputers ORDER BY MachineName = 'OTHERPC'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        ' Testing the connection only reads the log, so the previewed unprocessed row keeps its
        ' flag at 0.
        Assert.Equal(0L, LogProcessed("26-000101"))
    End Sub

    ''' <summary>
    ''' From the attendance screen's Import button: the unprocessed 7-character rows are looked up,
    ''' given their rip-and-run text, inserted (a duplicate is not), and all of them flagged;
    ''' the form closes and the attendance screen lists today's new incident.
    ''' </summary>
    <Fact>
    Public Sub ImportInsertsNewIncidentsAndFlagsLog()
        Db.Reset("ADI")
        ' LIVERPOOL is matched through its zip code. The MVA log row's municipality is "13090",
        ' and the inserted incident gets City LIVERPOOL with state and zip from this row.
        Db.Exec("INSERT INTO City_ZipCodeList (Customers_CustomerID, City, State, ZipCode) VALUES (1, 'SPRINGFIELD', 'NY', '13456'), (1, 'LIVERPOOL', 'NY', '13090')")
        ' A log type number is stored as its description, so "111" becomes "Building fire" and
        ' "322" becomes "MVA with injuries".
        Db.Exec("INSERT INTO IncidentTypeListNFIRS (IncidentTypeNumber, IncidentTypeDescription) VALUES ('111', 'Building fire'), ('322', 'MVA with injuries')")
        ' The second row took the counter in an earlier import.
        Db.Exec("INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, LocalIncidentNumber, IncidentDescription, DispatchDateNFIRS) VALUES (1, 2600050, '26-000050', 'ALREADY HERE', '2024-03-01'), (1, 1, '26-000040', 'EARLIER IMPORT', '2024-02-20')")
        ' Dispatched yesterday, closed today: listed by the attendance screen at any hour.
        Dim yesterday = Date.Today.AddDays(-1).ToString("yyyy-MM-dd"), today = Date.Today.ToString("yyyy-MM-dd")
        ' Each of the six log rows tests one rule. 101 is a normal fire with rip-and-run text, 102
        ' takes the counter, and 050 duplicates the seeded ALREADY HERE incident. 090 is already
        ' processed, 103's number has six characters, and 104's town has no lookup row.
        MakeLog()
        AddLogRow("26-000101", "2600101", "111", "STRUCTURE FIRE", "12", "MAIN", "SPRINGFIELD", yesterday, today, today)
        ' Only 26-000101 gets transmission text, so every other inserted incident has an empty
        ' RipAndRun.
        LogExec("INSERT INTO tblXmissionText (Incident, CompleteText) VALUES ('26-000101', 'E1 RESPOND 12 MAIN ST SMOKE SHOWING')")
        ' "2600000" ends in 00000, so this row takes a counter number. Its close date is missing,
        ' and its on-scene date, 2024-03-09, is not used either.
        AddLogRow("26-000102", "2600000", "322", "MVA", "400", "ROUTE 5", "13090", "2024-03-04", Nothing, "2024-03-09")
        ' This row matches the seeded 26-000050 incident on both NFIRS and local number. It is
        ' listed and flagged but not inserted.
        AddLogRow("26-000050", "2600050", "111", "DUPLICATE FIRE", "9", "ELM", "SPRINGFIELD", "2024-03-01", "2024-03-01", "2024-03-01")
        AddLogRow("26-000090", "2600090", "111", "OLD FIRE", "1", "OAK", "SPRINGFIELD", "2024-02-01", "2024-02-01", "2024-02-01", processed:=1)
        ' "260103" is one character short of seven, so this row is neither imported nor flagged.
        AddLogRow("26-000103", "260103", "111", "SHORT NUMBER", "2", "PINE", "SPRINGFIELD", "2024-03-05", "2024-03-05", "2024-03-05")
        AddLogRow("26-000104", "2600104", "111", "BRUSH FIRE", "5", "HILL", "NOWHERE", "2024-03-06", "2024-03-06", "2024-03-06")
        Dim listed As New List(Of String)
        Ui.Run(Sub()
                   Dim menu = Ui.Forms().MainMenu
                   menu.Show()
                   RegisterComputer(LogFile)
                   menu.AttendanceButton.PerformClick()
                   Dim attendance = Ui.Forms().frmAddIncidentAttendanceProxReader
                   ' No incident is listed before the import.
                   Assert.Equal(0, attendance.tblAlarmsDataGridView.RowCount)
                   ' The callback is set before the Import click because the importer is already
                   ' closed by the time that click returns. The list box items are copied out so
                   ' they can be checked after the form is gone.
                   Ui.WhenOpen("frmIncidentImporter_ADI", Sub(form)
                                                              Dim adi = CType(form, Attendance_Demon.frmIncidentImporter_ADI)
                                                              Assert.Equal(LogFile, adi.AdiPathTextBox.Text)
                                                              adi.GetMailButton.PerformClick()
                                                              listed.AddRange(adi.IncidentListBox.Items.Cast(Of String))
                                                          End Sub)
                   attendance.ImportButton.PerformClick()
                   Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = "frmIncidentImporter_ADI"))
                   ' Only the fire is listed, since it was dispatched yesterday and closed today.
                   ' The MVA and the brush fire carry fixed March 2024 dates.
                   Assert.Equal(1, attendance.tblAlarmsDataGridView.RowCount)
                   Assert.Equal("STRUCTURE FIRE", attendance.tblAlarmsDataGridView.Rows(0).Cells(3).Value)
               End Sub)
        Assert.Equal({"Data Demon: Incident Import Complete"}, Ui.Messages)
        ' The list also names the duplicate 26-000050, although the row count below shows it was
        ' not inserted.
        Assert.Contains("Incident Number: 2600101", listed)
        Assert.Contains("Municipality: LIVERPOOL", listed)
        Assert.Contains("Local Incident Number: 26-000050", listed)

        Dim rows = Db.Rows("SELECT * FROM Incidents ORDER BY IncidentID")
        ' The five rows are the two seeded incidents plus three inserted ones (101, 102 and 104).
        ' 050 is left out as a duplicate, 090 as processed and 103 as too short.
        Assert.Equal(5, rows.Rows.Count)
        Assert.Equal("ALREADY HERE", rows.Rows(0)("IncidentDescription"))

        ' Rows are in IncidentID order, so index 2 is the first inserted incident.
        Dim fire = rows.Rows(2)
        Assert.Equal(2600101, fire("IncidentNFIRS"))
        Assert.Equal("26-000101", fire("LocalIncidentNumber"))
        Assert.Equal(Date.Today.AddDays(-1), fire("DispatchDateNFIRS"))
        ' The enroute date copies the dispatch date, since the log row holds only an enroute time.
        Assert.Equal(Date.Today.AddDays(-1), fire("EnrouteDateNFIRS"))
        Assert.Equal(Date.Today, fire("OnSceneDateNFIRS"))
        Assert.Equal(Date.Today, fire("CloseDateNFIRS"))
        Assert.Equal({"14:05", "14:07", "14:12", "15:30"}, {fire("DispatchTimeNFIRS"), fire("EnrouteTimeNFIRS"), fire("OnsceneTimeNFIRS"), fire("CloseTimeNFIRS")})
        ' The log's LocApt lands in the Appartment column.
        Assert.Equal({"12", "N", "MAIN", "ST", "E", "2B"}, {fire("LocNumberPost"), fire("LocPrefix"), fire("LocStreetName"), fire("LocStreetType"), fire("LocSuffix"), fire("Appartment")})
        Assert.Equal({"SPRINGFIELD", "NY", "13456"}, {fire("City"), fire("State"), fire("ZipCode")})
        Assert.Equal({"JOHN DOE", "315-555-0100"}, {fire("Name"), fire("Phone")})
        Assert.Equal("STRUCTURE FIRE", fire("IncidentDescription"))
        Assert.Equal("Building fire", fire("IncidentTypeNFIRS"))
        Assert.Equal("E1 RESPOND 12 MAIN ST SMOKE SHOWING", fire("RipAndRun"))
        ' The two inserted incidents carry the same FDID and state, which the log rows do not
        ' hold.
        Assert.Equal({"12345", "NY"}, {fire("MyFDIDNumber"), fire("MyState")})

        ' A number ending in 00000 takes the counter, after the one it gave before; a zip code gives
        ' the town; a missing close date leaves close and on-scene at the dispatch date; no
        ' rip-and-run text leaves it empty.
        Dim mva = rows.Rows(3)
        ' The seeded counter-issued incident has IncidentNFIRS 1, so this one gets 2.
        Assert.Equal(2, mva("IncidentNFIRS"))
        Assert.Equal("26-000102", mva("LocalIncidentNumber"))
        Assert.Equal({"LIVERPOOL", "NY", "13090"}, {mva("City"), mva("State"), mva("ZipCode")})
        ' With no close date, both close and on-scene fall back to the dispatch date 2024-03-04.
        ' The log's on-scene date 2024-03-09 is dropped.
        Assert.Equal(#2024-03-04#, mva("CloseDateNFIRS"))
        Assert.Equal(#2024-03-04#, mva("OnSceneDateNFIRS"))
        Assert.Equal("MVA with injuries", mva("IncidentTypeNFIRS"))
        Assert.Equal("", mva("RipAndRun"))
        Assert.Equal({"12345", "NY"}, {mva("MyFDIDNumber"), mva("MyState")})
        ' A town with no lookup row takes no state or zip code from the incident before.
        Assert.Equal({"NOWHERE", "", ""}, {rows.Rows(4)("City"), rows.Rows(4)("State"), rows.Rows(4)("ZipCode")})

        ' The inserted rows and the duplicate are now flagged 1, and the already processed row
        ' stays 1. The six-character row stays 0.
        Assert.Equal({1L, 1L, 1L, 1L, 0L}, {LogProcessed("26-000101"), LogProcessed("26-000102"), LogProcessed("26-000050"), LogProcessed("26-000090"), LogProcessed("26-000103")})
    End Sub

    ''' <summary>A wrong path: the import shows the setup hint, the test fails without saving, and the form stays open.</summary>
    <Fact>
    Public Sub WrongPathShowsHintAndKeepsRunning()
        Db.Reset("ADI")
        ' This file sits in a folder that does not exist. MakeLog is never called here, so Dispose
        ' has nothing to delete.
        Dim missing = Path.Combine(Path.GetTempPath(), "no-such-folder", "adilog17.mdb")
        Ui.Run(Sub()
                   Ui.Forms().MainMenu.Show()
                   RegisterComputer(missing)
                   Dim adi = Ui.Forms().frmIncidentImporter_ADI
                   adi.Show()
                   adi.GetMailButton.PerformClick()
                   Assert.Equal({"Connection Test: ADI Connection Failed.... Open setup tab and check the ADI Path"}, Ui.Messages)
                   ' A failed import leaves the form open, whereas a successful import closes it.
                   Assert.True(adi.Visible)

                   Ui.Messages.Clear()
                   adi.TabControl1.SelectedTab = adi.TabPage2
                   adi.ADI_PathComboBox.Focus()
                   ' The typed path is wrong too, so the failed test must not save it. The stored
                   ' path is still the original missing one afterwards.
                   adi.ADI_PathComboBox.Text = missing & "x"
                   adi.TestConnectionButton.Focus()
                   adi.TestConnectionButton.PerformClick()
                   Assert.Single(Ui.Messages)
                   Assert.StartsWith("Connection Test: ADI Connection Failed", Ui.Messages(0))
                   ' Nothing is previewed after a failed connection.
                   Assert.Equal(0, adi.ImportIncidentDataGridView.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                   Assert.True(adi.Visible)
               End Sub)
        Assert.Equal(missing, Db.Scalar("SELECT AdiPath FROM RegisteredComputers"))
        ' Neither failure inserted an incident.
        Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM Incidents")))
    End Sub
End Class
