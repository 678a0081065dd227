' Copies unprocessed incident rows from an ADI database file, read through the ACE OLE DB
' provider, into the MySQL Incidents table for the current customer. Loading the form fills the
' registered-computer row that holds the saved ADI path, checks the MySQL connection and reads the
' station's FDID and State. GetMailButton builds ADI_ConnectionString and then calls
' ImportIncident. ImportIncident loads each source row into the shared "2" fields, then runs
' LookupTown, LookupIncidentType, PopulateRipAndRun, PopulateIncidentListBox, CheckForDuplicates
' and UpdateDatabase in that order. UpdateDatabase always ends by flagging the source row as
' processed, so a later run skips it.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Public Class frmIncidentImporter_ADI
    ''' <summary>
    ''' Both values are copied from MainMenu once, when the form is created; a later change in
    ''' MainMenu does not reach this form.
    ''' </summary>
    Friend MySqlDatabaseConnectionString As String = MainMenu.MySqlDatabaseConnectionString
    Friend GlobalCustomerID As String = MainMenu.GlobalCustomerID
    ''' <summary>
    ''' Set by TestConnectionButton_Click and GetMailButton_Click. ImportIncident, PopulateRipAndRun
    ''' and MarkIncidentsAsImported all open new connections with it, so it must be built before
    ''' ImportIncident runs.
    ''' </summary>
    Friend ADI_ConnectionString As String = String.Empty

    ''' <summary>
    ''' The fields ending in 2 hold the source row being processed. ImportIncident overwrites them
    ''' for each row, and the helper methods read and change them in turn. A field that no step
    ''' assigns for a row keeps its value from the earlier row.
    ''' </summary>
    Friend IncidentNumber2 As String = String.Empty
    Friend LocalIncidentNumber2 As String = String.Empty

    ''' <summary>
    ''' The four date fields are later sent to the insert as MySqlDbType.Date, so only the date part
    ''' is stored; the times travel separately as strings.
    ''' </summary>
    Friend DispatchDate2 As DateTime
    Friend DispatchTime2 As String = String.Empty
    Friend EnrouteDate2 As DateTime = DateTime.MinValue
    Friend EnrouteTime2 As String = String.Empty
    Friend OnsceneDate2 As DateTime = DateTime.MinValue
    Friend OnsceneTime2 As String = String.Empty
    Friend CloseDate2 As DateTime = DateTime.MinValue
    Friend CloseTime2 As String = String.Empty

    Friend Municipality2 As String = String.Empty
    Friend State2 As String = String.Empty
    Friend ZipCode2 As String = String.Empty
    Friend LocationName2 As String = String.Empty

    Friend StreetPrefix2 As String = String.Empty
    Friend StreetNumber2 As String = String.Empty
    Friend StreetName2 As String = String.Empty
    Friend StreetSuffix2 As String = String.Empty
    Friend StreetType2 As String = String.Empty

    Friend Apt2 As String = String.Empty
    Friend Description2 As String = String.Empty
    Friend CrossStreet2 As String = String.Empty
    Friend CallerName2 As String = String.Empty
    Friend CallerPhone2 As String = String.Empty
    Friend Naritive2 As String = String.Empty
    Friend Direction2 As String = String.Empty

    ''' <summary>
    ''' Loaded once per import from the highest stored number below 1000000. It is then raised by
    ''' one for each row that gets a generated number.
    ''' </summary>
    Friend MaxIncidentNumber As Integer = 0
    ''' <summary>
    ''' Filled by LoadStation. It stays empty if the customer has no FireStation row, and then
    ''' neither FDID test in ImportIncident matches.
    ''' </summary>
    Friend MyFDIDNumber As String = String.Empty
    Friend MyState As String = String.Empty
    ''' <summary>
    ''' Holds the type number from the source row. LookupIncidentType turns it into a description,
    ''' and the insert stores that description in the IncidentTypeNFIRS column.
    ''' </summary>
    Friend NfirsIncidentTypeNumber As String = String.Empty
    Friend NfirsIncidentTypeDescription As String = String.Empty

    Friend IncidentSeries As String = String.Empty

    ''' <summary>
    ''' Written by CheckForDuplicates and read by UpdateDatabase for the same row.
    ''' </summary>
    Friend DuplicateIncident As Boolean = False

    ''' <summary>
    ''' The grid header colours only take effect because header visual styles are switched off
    ''' first. A failure in any of the three setup steps stops the ones after it.
    ''' </summary>
    Private Sub frmIncidentImporter_ADI_Load(sender As Object, e As EventArgs) _
    Handles MyBase.Load
        Try
            ImportIncidentDataGridView.EnableHeadersVisualStyles = False
            ImportIncidentDataGridView.ColumnHeadersDefaultCellStyle.BackColor = Color.Orange
            ImportIncidentDataGridView.RowHeadersDefaultCellStyle.BackColor = Color.LightBlue

            ' Fills only the RegisteredComputers row for this customer, CPU ids and machine name.
            ' The ADI path boxes are bound to that row through RegisteredComputersBindingSource.
            RegisteredComputersTableAdapter.Fill(DataDemonDataSet.RegisteredComputers, GlobalCustomerID, MainMenu.cpu_ids, MainMenu.myMachineName)
            TestDatabaseConnection()
            LoadStation()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens and closes a MySQL connection only as a check. GetMailButton is disabled first and
    ''' enabled again only when the open succeeds, so an import cannot start against an unreachable
    ''' server.
    ''' </summary>
    Private Sub TestDatabaseConnection()
        Try
            GetMailButton.Enabled = False
            Dim conn As MySqlConnection
            conn = New MySqlConnection(MySqlDatabaseConnectionString)
            conn.Open()
            conn.Close()
            conn.Dispose()
            LogListBox.Items.Add("Database Connection Successful")
            GetMailButton.Enabled = True
            Refresh()
        Catch ex As Exception
            LogListBox.Items.Add("Database Connection Failed")
            MessageBox.Show(ex.Message, "Database Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BrowseADIButton_Click(sender As Object, e As EventArgs) Handles BrowseADIButton.Click
        Try
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                ADI_PathComboBox.Text = OpenFileDialog.FileName
                System.IO.File.Exists(ADI_PathComboBox.Text)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Uses the path typed or browsed in the combo box. It lists every row of tblIncidents in the
    ''' grid, with no processed filter, and then saves the path back to the registered-computer row.
    ''' </summary>
    Private Sub TestConnectionButton_Click(sender As Object, e As EventArgs) _
    Handles TestConnectionButton.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ImportIncidentDataGridView.Rows.Clear()
            Dim x As Integer = 0

            Dim ADI_Path As String = ADI_PathComboBox.Text
            ' The path is pasted straight into the connection string, so a path that contains a
            ' semicolon would break the string apart.
            ADI_ConnectionString = "Provider=Microsoft.Ace.OleDb.12.0; Data Source = " & ADI_Path & "; Jet OLEDB:Database Password=<ADI_DATABASE_PASSWORD>;"
            Dim AdiConnection As OleDbConnection = New OleDbConnection()
            AdiConnection.ConnectionString = ADI_ConnectionString
            AdiConnection.Open()
            ' The column names read below must exist in tblIncidents. A missing one throws inside
            ' the per-row Try, which shows an error for that row and goes on to the next row.
            Dim SelectQuery As String = "SELECT* FROM tblIncidents"
            Dim Command As New OleDbCommand(SelectQuery, AdiConnection)
            Dim AdiReader As OleDbDataReader = Command.ExecuteReader(CommandBehavior.CloseConnection)
            If AdiReader.HasRows = True Then
                While AdiReader.Read
                    Try
                        ImportIncidentDataGridView.Rows.Add()
                        ' The new row is always the last one, because the grid is cleared at the
                        ' start and rows are only appended. Columns 0 to 19 are filled by
                        ' position, so the grid's column order must match this list.
                        x = ImportIncidentDataGridView.Rows.Count - 1
                        ImportIncidentDataGridView.Item(0, x).Value = AdiReader("IncidentNFIRS").ToString 'IncidentNumber1
                        ImportIncidentDataGridView.Item(1, x).Value = AdiReader("FinalTypeText").ToString 'Incident Description1
                        ImportIncidentDataGridView.Item(2, x).Value = AdiReader("LocNumberPost").ToString ' Post1
                        ImportIncidentDataGridView.Item(3, x).Value = AdiReader("LocPrefix").ToString 'StreetPrefix1
                        ImportIncidentDataGridView.Item(4, x).Value = AdiReader("LocStreetName").ToString 'StreetName1
                        ImportIncidentDataGridView.Item(5, x).Value = AdiReader("LocStreetType").ToString 'StreetType1
                        ImportIncidentDataGridView.Item(6, x).Value = AdiReader("LocSuffix").ToString  'StreetSuffix1
                        ImportIncidentDataGridView.Item(7, x).Value = AdiReader("LocApt").ToString 'Apt1
                        ImportIncidentDataGridView.Item(8, x).Value = AdiReader("Municipality").ToString 'Town1
                        ' The date columns are stored as raw values without ToString, so a DBNull
                        ' goes into the cell as it stands.
                        ImportIncidentDataGridView.Item(9, x).Value = AdiReader("DispatchDateNFIRS") 'DispatchDate
                        ImportIncidentDataGridView.Item(10, x).Value = AdiReader("DispatchTimeNFIRS").ToString 'DispatchTime1
                        ImportIncidentDataGridView.Item(11, x).Value = AdiReader("DispatchDateNFIRS") 'EnrouteDate1
                        ImportIncidentDataGridView.Item(12, x).Value = AdiReader("EnrouteTimeNFIRS").ToString 'EnrouteTime1
                        ImportIncidentDataGridView.Item(13, x).Value = AdiReader("OnSceneDateNFIRS") 'OnsceneDate1
                        ImportIncidentDataGridView.Item(14, x).Value = AdiReader("OnSceneTimeNFIRS").ToString 'OnsceneTime1
                        ImportIncidentDataGridView.Item(15, x).Value = AdiReader("CloseDateNFIRS") 'CloseDate1
                        ImportIncidentDataGridView.Item(16, x).Value = AdiReader("CloseTimeNFIRS").ToString 'CloseTime1
                        ImportIncidentDataGridView.Item(17, x).Value = AdiReader("Incident").ToString 'LocalIncidentNumber1
                        ImportIncidentDataGridView.Item(18, x).Value = AdiReader("Name").ToString 'CallersName1
                        ImportIncidentDataGridView.Item(19, x).Value = AdiReader("Phone").ToString 'CallersNumber1
                    Catch ex As Exception
                        MessageBox.Show("ADI Connection Failed " & " " & ex.Message, "Connection Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Cursor = Cursors.Default
                    End Try
                End While
            End If
            ' The reader was opened with CloseConnection, so closing it already closes
            ' AdiConnection; the Close call after it does nothing more.
            AdiReader.Close()
            AdiConnection.Close()
            Command.Dispose()
            AdiConnection.Dispose()
            Me.Cursor = Cursors.Default
            MessageBox.Show("ADI Connection Successful", "Connection Test", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Validate and EndEdit push the edited path into the dataset row, and UpdateAll then
            ' writes it to the RegisteredComputers table. Without EndEdit the pending edit would
            ' not be saved.
            Validate()
            RegisteredComputersBindingSource.EndEdit()
            TableAdapterManager.UpdateAll(DataDemonDataSet)
            ' Under Mono the other bound box (AdiPathTextBox, read by the import) is not told of
            ' the new value; this shows the saved path in both.
            RegisteredComputersBindingSource.ResetBindings(False)


        Catch ex As Exception
            MessageBox.Show("ADI Connection Failed " & " " & ex.Message, "Connection Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reads the customer's FireStation rows. If there are several, the last row read sets both
    ''' MyFDIDNumber and MyState.
    ''' </summary>
    Sub LoadStation()
        Try
            Dim conn As MySqlConnection
            conn = New MySqlConnection(MySqlDatabaseConnectionString)
            conn.Open()
            Dim sql As String = "SELECT " _
                                    & "FDID, State" _
                                    & " FROM FireStation" _
                                    & " WHERE Customers_CustomerID = @CustomerID"
            Dim command As MySqlCommand = New MySqlCommand(sql, conn)
            command.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            Dim reader As MySqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
            If reader.HasRows Then
                While reader.Read()
                    MyFDIDNumber = reader("FDID").ToString
                    MyState = reader("State").ToString
                End While
            End If
            reader.Close()
            conn.Close()
            command.Dispose()
            conn.Dispose()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error Loading Station", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the path from AdiPathTextBox, the bound box, and not from the combo box. The
    ''' open-and-close is only a reachability check before the import.
    ''' </summary>
    Private Sub GetMailButton_Click(sender As Object, e As EventArgs) _
     Handles GetMailButton.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            LogListBox.Items.Clear()
            IncidentListBox.Items.Clear()
            Dim ADI_Path As String = AdiPathTextBox.Text
            ADI_ConnectionString = "Provider=Microsoft.Ace.OleDb.12.0; Data Source = " & ADI_Path & "; Jet OLEDB:Database Password=<ADI_DATABASE_PASSWORD>;"
            Dim AdiConnection As OleDbConnection = New OleDbConnection()
            AdiConnection.ConnectionString = ADI_ConnectionString
            AdiConnection.Open()
            AdiConnection.Close()
            AdiConnection.Dispose()
            ' ImportIncident catches its own errors, so the ADI path message below appears only
            ' when building or opening the test connection fails.
            ImportIncident()
        Catch ex As Exception
            MessageBox.Show("ADI Connection Failed.... Open setup tab and check the ADI Path", "Connection Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Keeps one ADI reader open for the whole loop. Each row then runs through the helper steps,
    ''' and each step opens its own MySQL or OLE DB connection.
    ''' </summary>
    Private Sub ImportIncident()
        Try
            Dim AdiConnection As OleDbConnection = New OleDbConnection()
            AdiConnection.ConnectionString = ADI_ConnectionString
            AdiConnection.Open()
            ' Only rows not yet flagged and whose IncidentNFIRS is exactly seven characters long
            ' are imported. MarkIncidentsAsImported sets the flag, so a row is taken at most once.
            Dim SelectQuery As String = "SELECT* FROM tblIncidents WHERE ProcessedByNFIRS = false AND Incident <> NULL  AND LEN(IncidentNFIRS) = 7"
            Dim Command As New OleDbCommand(SelectQuery, AdiConnection)
            Dim AdiReader As OleDbDataReader = Command.ExecuteReader(CommandBehavior.CloseConnection)
            ' The counter goes on from the highest number it gave before (below the 7 digits of a
            ' real number), so it does not repeat a stored one.
            Dim connMax As New MySqlConnection(MySqlDatabaseConnectionString)
            connMax.Open()
            ' Example: stored numbers 37 and 2300150 for this customer give a maximum of 37,
            ' because 2300150 is not below 1000000. The first generated number is then 38. With no
            ' rows at all, IFNULL returns 0 and the first number is 1.
            Dim cmdMax As New MySqlCommand("SELECT IFNULL(MAX(IncidentNFIRS), 0) FROM Incidents WHERE Customers_CustomerID = @CustomerID AND IncidentNFIRS < 1000000", connMax)
            cmdMax.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            ' connMax is opened while the ADI reader is still open. The two are separate
            ' connections to different databases, so they do not interfere.
            MaxIncidentNumber = CInt(cmdMax.ExecuteScalar())
            connMax.Close()
            ' Each row has two Try blocks. The first loads the fields, and the second runs the
            ' processing chain. An error in either block is swallowed, and the loop moves on to
            ' the next row.
            If AdiReader.HasRows = True Then
                While AdiReader.Read

                    Try
                        IncidentNumber2 = AdiReader("IncidentNFIRS").ToString
                        IncidentSeries = AdiReader("IncidentSeries").ToString
                        Description2 = AdiReader("FinalTypeText").ToString
                        StreetNumber2 = AdiReader("LocNumberPost").ToString
                        StreetPrefix2 = AdiReader("LocPrefix").ToString
                        StreetName2 = AdiReader("LocStreetName").ToString
                        StreetType2 = AdiReader("LocStreetType").ToString
                        StreetSuffix2 = AdiReader("LocSuffix").ToString
                        Apt2 = AdiReader("LocApt").ToString
                        Municipality2 = AdiReader("Municipality").ToString

                        NfirsIncidentTypeNumber = AdiReader("IncidentTypeNFIRS").ToString
                        DispatchTime2 = AdiReader("DispatchTimeNFIRS").ToString
                        EnrouteTime2 = AdiReader("EnrouteTimeNFIRS").ToString
                        OnsceneTime2 = AdiReader("OnSceneTimeNFIRS").ToString
                        CloseTime2 = AdiReader("CloseTimeNFIRS").ToString
                        LocalIncidentNumber2 = AdiReader("Incident").ToString
                        CallerName2 = AdiReader("Name").ToString
                        CallerPhone2 = AdiReader("Phone").ToString
                        Naritive2 = AdiReader("SupplementalEntry").ToString
                        ' DispatchDate is parsed from the reader value. If it fails, the rest of
                        ' the first block is skipped.
                        DispatchDate2 = DateTime.Parse(AdiReader("DispatchDate"))
                        ' The other three dates start as the dispatch date. If the CloseDate or
                        ' OnSceneDate parse throws, the dates not yet parsed keep this value.
                        EnrouteDate2 = DispatchDate2
                        OnsceneDate2 = DispatchDate2
                        CloseDate2 = DispatchDate2

                        ' CloseDate is parsed before OnSceneDate, so a bad CloseDate also leaves
                        ' OnsceneDate2 at the dispatch date.
                        CloseDate2 = DateTime.Parse(AdiReader("CloseDate"))
                        OnsceneDate2 = DateTime.Parse(AdiReader("OnSceneDate"))
                    Catch ex As Exception
                    End Try

                    Try
                        ' For FDID 34053, rows whose local incident number contains "TUE" skip the
                        ' whole chain. They are never inserted and never flagged as processed.
                        If MyFDIDNumber = "34053" And LocalIncidentNumber2.Contains("TUE") Then
                            'Incident is on automatic aid, skip it.
                        Else
                            ' Mid takes five characters from position 3. Example: "2300000" gives
                            ' "00000", so with MaxIncidentNumber at 37 the row becomes incident
                            ' "38". "2300150" gives "00150" and keeps its number, unless the FDID
                            ' starts with "59"; then every row is renumbered.
                            If Mid(IncidentNumber2, 3, 5) = "00000" Or Mid(MyFDIDNumber, 1, 2) = "59" Then
                                MaxIncidentNumber = MaxIncidentNumber + 1
                                IncidentNumber2 = MaxIncidentNumber
                            End If

                            ' Direction2 is "1" when no cross street is held and "2" otherwise.
                            ' CrossStreet2 is not read from the source row in this loop.
                            If CrossStreet2 = "" Then
                                Direction2 = "1"
                            Else
                                Direction2 = "2"
                            End If

                            ' The order matters. The lookups must fill the fields before the list
                            ' box shows them. CheckForDuplicates must set DuplicateIncident before
                            ' UpdateDatabase reads it, and it checks the number as changed at step
                            ' 266.
                            LookupTown()
                            LookupIncidentType()
                            PopulateRipAndRun()
                            PopulateIncidentListBox()
                            CheckForDuplicates()
                            UpdateDatabase()
                        End If
                    Catch ex As Exception
                    End Try
                End While
            End If
            AdiReader.Close()
            AdiConnection.Close()
            Command.Dispose()
            AdiConnection.Dispose()
            Me.Cursor = Cursors.Default
            LogListBox.Items.Add("Incident Import Complete")
            MessageBox.Show("Incident Import Complete", "Data Demon", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows the current row's fields as a block of lines, ending with a blank separator line. It
    ''' runs before the duplicate check, so duplicates are listed too.
    ''' </summary>
    Private Sub PopulateIncidentListBox()
        Try

            IncidentListBox.Items.Add("Incident Number: " & IncidentNumber2)
            IncidentListBox.Items.Add("Local Incident Number: " & LocalIncidentNumber2)
            IncidentListBox.Items.Add("Dispatch Description: " & Description2)
            IncidentListBox.Items.Add("Street Number: " & StreetNumber2)
            IncidentListBox.Items.Add("Street PreFix: " & StreetPrefix2)
            IncidentListBox.Items.Add("Street Name: " & StreetName2)
            IncidentListBox.Items.Add("Street Type: " & StreetType2)
            IncidentListBox.Items.Add("Street Suffix: " & StreetSuffix2)
            IncidentListBox.Items.Add("CrossStreet: " & CrossStreet2)
            IncidentListBox.Items.Add("Municipality: " & Municipality2)
            IncidentListBox.Items.Add("State: " & State2)
            IncidentListBox.Items.Add("Zip Code: " & ZipCode2)
            IncidentListBox.Items.Add("Caller Name: " & CallerName2)
            IncidentListBox.Items.Add("Caller Phone Number: " & CallerPhone2)
            IncidentListBox.Items.Add("Dispatch: " & DispatchDate2 & "  " & DispatchTime2)
            IncidentListBox.Items.Add("Enroute: " & EnrouteDate2 & "  " & EnrouteTime2)
            IncidentListBox.Items.Add("Onscene: " & OnsceneDate2 & "  " & OnsceneTime2)
            IncidentListBox.Items.Add("Close: " & CloseDate2 & "  " & CloseTime2)
            IncidentListBox.Items.Add("")
            ' The log line says the row was imported even when UpdateDatabase later skips it as a
            ' duplicate or fails to write it.
            LogListBox.Items.Add(Now & "    Incident " & LocalIncidentNumber2 & " Imported")
            Refresh()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Both State2 and ZipCode2 are cleared first, so a row that matches nothing does not carry
    ''' over the previous row's state or zip code.
    ''' </summary>
    Private Sub LookupTown()
        Try
            State2 = String.Empty
            ZipCode2 = String.Empty
            ' A numeric Municipality is treated as a zip code. Example: "12345" becomes ZipCode2
            ' "12345". If a City_ZipCodeList row matches, Municipality2 is replaced by that city's
            ' name and State2 by its state.
            If IsNumeric(Municipality2) Then
                ' ZipCode2 takes the numeric value even when no row matches. State2 is only set
                ' on a match.
                ZipCode2 = Municipality2
                ' A numeric value shorter than five digits, such as "123", is kept as the zip code
                ' with no lookup, and State2 stays empty.
                If ZipCode2.Length >= 5 Then
                    Dim conn As MySqlConnection
                    conn = New MySqlConnection(MySqlDatabaseConnectionString)
                    conn.Open()
                    Dim sql As String = "SELECT " _
                                        & "State, City" _
                                        & " FROM City_ZipCodeList" _
                                        & " WHERE Customers_CustomerID = @CustomerID AND City_ZipCodeList.ZipCode = @ZipCode"
                    Dim command As MySqlCommand = New MySqlCommand(sql, conn)
                    command.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
                    command.Parameters.AddWithValue("@ZipCode", ZipCode2)
                    Dim reader As MySqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
                    If reader.HasRows Then
                        While reader.Read()
                            State2 = reader("State").ToString
                            Municipality2 = reader("City").ToString
                        End While
                    End If
                    reader.Close()
                    conn.Close()
                    command.Dispose()
                    conn.Dispose()
                End If
            ElseIf Municipality2.Length >= 2 Then
                Dim conn2 As MySqlConnection
                conn2 = New MySqlConnection(MySqlDatabaseConnectionString)
                conn2.Open()
                Dim sql As String = "SELECT " _
                                    & "State, ZipCode" _
                                    & " FROM City_ZipCodeList" _
                                    & " WHERE Customers_CustomerID = @CustomerID AND City_ZipCodeList.City = @City"
                Dim command As MySqlCommand = New MySqlCommand(sql, conn2)
                command.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
                command.Parameters.AddWithValue("@City", Municipality2)
                Dim reader As MySqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
                If reader.HasRows Then
                    While reader.Read()
                        State2 = reader("State").ToString
                        ZipCode2 = reader("ZipCode").ToString
                    End While
                End If
                reader.Close()
                conn2.Close()
                command.Dispose()
                conn2.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Flags the row as a duplicate if this customer already has an incident with the same local
    ''' number or with the same IncidentNFIRS value.
    ''' </summary>
    Private Sub CheckForDuplicates()
        Try
            ' When this branch is taken, or when the query throws, DuplicateIncident keeps the
            ' value it had for the previous row.
            If LocalIncidentNumber2.Length < 2 Then
                'Nothing to check with zero length Number, This condition should never apply.
            Else
                Dim connAdd14 As MySqlConnection
                connAdd14 = New MySqlConnection(MySqlDatabaseConnectionString)
                connAdd14.Open()
                Dim sql As String = "SELECT " _
                                         & "LocalIncidentNumber, IncidentNFIRS " _
                                         & " FROM Incidents" _
                                         & " WHERE (LocalIncidentNumber = @LocalIncidentNumber OR IncidentNFIRS = @IncidentNFIRS) AND Customers_CustomerID = @CustomerID"
                Dim cmdAdd14 As MySqlCommand = New MySqlCommand(sql, connAdd14)
                cmdAdd14.Parameters.AddWithValue("@LocalIncidentNumber", LocalIncidentNumber2)
                cmdAdd14.Parameters.AddWithValue("@IncidentNFIRS", IncidentNumber2)
                cmdAdd14.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
                Dim readerAdd14 As MySqlDataReader = cmdAdd14.ExecuteReader(CommandBehavior.CloseConnection)
                ' Only whether any row exists matters; the columns selected are not read.
                If readerAdd14.HasRows Then
                    DuplicateIncident = True
                Else
                    DuplicateIncident = False
                End If
                connAdd14.Close()
                cmdAdd14.Dispose()
                connAdd14.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Checking for Duplicate Incidents", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The description is cleared first, so a type number shorter than three characters, or one
    ''' with no match, is stored as an empty string. If several rows match, the last one read wins.
    ''' </summary>
    Private Sub LookupIncidentType()
        Try
            NfirsIncidentTypeDescription = ""
            If NfirsIncidentTypeNumber.Length >= 3 Then
                Dim conn As MySqlConnection
                conn = New MySqlConnection(MySqlDatabaseConnectionString)
                conn.Open()
                Dim sql As String = "SELECT IncidentTypeDescription FROM IncidentTypeListNFIRS WHERE IncidentTypeNumber = @IncidentTypeNumber"
                Dim command As MySqlCommand = New MySqlCommand(sql, conn)
                command.Parameters.AddWithValue("@IncidentTypeNumber", NfirsIncidentTypeNumber)
                Dim reader As MySqlDataReader = command.ExecuteReader(CommandBehavior.CloseConnection)
                If reader.HasRows Then
                    While reader.Read()
                        NfirsIncidentTypeDescription = reader("IncidentTypeDescription").ToString
                    End While
                End If
                reader.Close()
                conn.Close()
                command.Dispose()
                conn.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Looking up Incident Type", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the narrative from tblXmissionText in the ADI file, matched on the local incident
    ''' number.
    ''' </summary>
    Private Sub PopulateRipAndRun()
        Try
            ' Clearing Naritive2 here means the SupplementalEntry value read in ImportIncident is
            ' always replaced. The result is the CompleteText of the last matching row, or empty
            ' if there is none or the read fails.
            Naritive2 = ""
            Dim AdiConnection As OleDbConnection = New OleDbConnection()
            AdiConnection.ConnectionString = ADI_ConnectionString
            AdiConnection.Open()

            ' OLE DB binds ? placeholders by position, so the name given to the parameter below
            ' has no effect on matching.
            Dim SelectQuery As String = "SELECT CompleteText FROM tblXmissionText WHERE Incident = ?"
            Dim Command As New OleDbCommand(SelectQuery, AdiConnection)
            Command.Parameters.AddWithValue("@Incident", LocalIncidentNumber2)
            Dim AdiReader As OleDbDataReader = Command.ExecuteReader(CommandBehavior.CloseConnection)
            If AdiReader.HasRows = True Then
                While AdiReader.Read
                    Naritive2 = AdiReader("CompleteText")
                End While
                LogListBox.Items.Add("Rip and Run Complete")
            End If

            AdiReader.Close()
            AdiConnection.Close()
            Command.Dispose()
            AdiConnection.Dispose()
        Catch ex As Exception
            LogListBox.Items.Add("Error Adding Rip and Run" & vbCr & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one Incidents row from the shared fields. The Finally block means
    ''' MarkIncidentsAsImported runs on every path: after a successful insert, after a failed one,
    ''' and after the duplicate Exit Sub.
    ''' </summary>
    Private Sub UpdateDatabase()
        Try
            ' Because of the Finally block, a duplicate is still flagged as processed in the ADI
            ' file and will not be offered again.
            If DuplicateIncident = True Then
                LogListBox.Items.Add("Duplicate Incident NOT imported")
                LogListBox.Items.Add("")
                Exit Sub
            End If

            Dim conn As New MySqlConnection(MySqlDatabaseConnectionString)
            ' The column list and the VALUES list pair up by position: 29 columns and 29
            ' parameters. Adding or moving a column needs the same change in both lists and a
            ' matching Parameters.Add.
            Dim StrSqlInsert As String = "INSERT INTO Incidents (Customers_CustomerID, IncidentNFIRS, LocalIncidentNumber, DispatchDateNFIRS, DispatchTimeNFIRS, EnrouteDateNFIRS, EnrouteTimeNFIRS, OnSceneDateNFIRS, OnsceneTimeNFIRS, CloseDateNFIRS, CloseTimeNFIRS, LocNumberPost, LocPrefix, LocStreetName, LocSuffix, LocStreetType, LocCrossStreet, IncidentDescription, Name, Phone, City, State, ZipCode, Appartment, RipAndRun, Direction, MyFDIDNumber, MyState, IncidentTypeNFIRS)VALUES  (@Customers_CustomerID, @IncidentNFIRS, @LocalIncidentNumber, @DispatchDate, @DispatchTime, @EnrouteDate, @EnrouteTime , @OnSceneDate, @OnsceneTime, @CloseDate, @CloseTime, @StreetNumber, @StreetPrefix, @StreetName, @StreetSuffix, @StreetType, @CrossStreet, @IncidentDescription, @CallerName, @CallerPhoneNumber, @City, @State, @ZipCode, @Appartment, @RipAndRun, @Direction, @MyFDIDNumber, @MyState, @IncidentTypeNFIRS)"
            Dim cmdInsert As New MySqlCommand(StrSqlInsert, conn)
            cmdInsert.Parameters.Add("@Customers_CustomerID", MySqlDbType.VarChar).Value = GlobalCustomerID
            cmdInsert.Parameters.Add("@IncidentNFIRS", MySqlDbType.VarChar).Value = IncidentNumber2
            cmdInsert.Parameters.Add("@LocalIncidentNumber", MySqlDbType.VarChar).Value = LocalIncidentNumber2
            cmdInsert.Parameters.Add("@DispatchDate", MySqlDbType.Date).Value = DispatchDate2
            cmdInsert.Parameters.Add("@DispatchTime", MySqlDbType.VarChar).Value = DispatchTime2
            cmdInsert.Parameters.Add("@EnrouteDate", MySqlDbType.Date).Value = EnrouteDate2
            cmdInsert.Parameters.Add("@EnrouteTime", MySqlDbType.VarChar).Value = EnrouteTime2
            cmdInsert.Parameters.Add("@OnsceneDate", MySqlDbType.Date).Value = OnsceneDate2
            cmdInsert.Parameters.Add("@OnsceneTime", MySqlDbType.VarChar).Value = OnsceneTime2
            cmdInsert.Parameters.Add("@CloseDate", MySqlDbType.Date).Value = CloseDate2
            cmdInsert.Parameters.Add("@CloseTime", MySqlDbType.VarChar).Value = CloseTime2
            cmdInsert.Parameters.Add("@StreetNumber", MySqlDbType.VarChar).Value = StreetNumber2
            cmdInsert.Parameters.Add("@StreetPrefix", MySqlDbType.VarChar).Value = StreetPrefix2
            cmdInsert.Parameters.Add("@StreetName", MySqlDbType.VarChar).Value = StreetName2
            cmdInsert.Parameters.Add("@StreetSuffix", MySqlDbType.VarChar).Value = StreetSuffix2
            cmdInsert.Parameters.Add("@StreetType", MySqlDbType.VarChar).Value = StreetType2
            cmdInsert.Parameters.Add("@CrossStreet", MySqlDbType.VarChar).Value = CrossStreet2
            cmdInsert.Parameters.Add("@IncidentDescription", MySqlDbType.VarChar).Value = Description2
            cmdInsert.Parameters.Add("@CallerName", MySqlDbType.VarChar).Value = CallerName2
            cmdInsert.Parameters.Add("@CallerPhoneNumber", MySqlDbType.VarChar).Value = CallerPhone2
            cmdInsert.Parameters.Add("@City", MySqlDbType.VarChar).Value = Municipality2
            cmdInsert.Parameters.Add("@State", MySqlDbType.VarChar).Value = State2
            cmdInsert.Parameters.Add("@ZipCode", MySqlDbType.VarChar).Value = ZipCode2
            cmdInsert.Parameters.Add("@Appartment", MySqlDbType.VarChar).Value = Apt2
            cmdInsert.Parameters.Add("@RipAndRun", MySqlDbType.LongText).Value = Naritive2
            cmdInsert.Parameters.Add("@Direction", MySqlDbType.VarChar).Value = Direction2
            cmdInsert.Parameters.Add("@MyFDIDNumber", MySqlDbType.VarChar).Value = MyFDIDNumber
            cmdInsert.Parameters.Add("@MyState", MySqlDbType.VarChar).Value = MyState
            ' The IncidentTypeNFIRS column receives the description found by LookupIncidentType,
            ' not the type number read from the source row.
            cmdInsert.Parameters.Add("@IncidentTypeNFIRS", MySqlDbType.VarChar).Value = NfirsIncidentTypeDescription
            conn.Open()
            cmdInsert.ExecuteNonQuery()
            conn.Close()
            LogListBox.Items.Add("Database updated successfully")
        Catch ex As Exception
            ' A failed insert is only logged. The Finally block still flags the source row, so the
            ' row is not retried on a later import.
            LogListBox.Items.Add("DATABASE WRITE ERROR" & vbCr & ex.Message)
            LogListBox.Items.Add("")
        Finally
            MarkIncidentsAsImported()
        End Try
    End Sub
    ''' <summary>
    ''' Flags every tblIncidents row with the current local incident number as processed, which
    ''' removes them from ImportIncident's query. It is called only from UpdateDatabase's Finally
    ''' block, once per row that reaches the chain.
    ''' </summary>
    Private Sub MarkIncidentsAsImported()
        Try
            Dim AdiConnection As OleDbConnection = New OleDbConnection()
            AdiConnection.ConnectionString = ADI_ConnectionString
            ' The filter is on Incident, not IncidentNFIRS, so renumbering at step 266 does not
            ' change which source row is flagged.
            Dim UpdateCommand As String = "Update tblIncidents  SET ProcessedByNFIRS = true WHERE Incident = ?"
            Dim Command = New OleDbCommand(UpdateCommand, AdiConnection)
            Command.Parameters.AddWithValue("@Incident", LocalIncidentNumber2)
            AdiConnection.Open()
            Command.ExecuteNonQuery()
            AdiConnection.Close()
            LogListBox.Items.Add("Marked Incident as proccessed")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Update ADI Incident Proccessed Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The cursor is reset after each row. ImportIncident resets it again once the whole
            ' loop ends.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' When the importer closes, the open attendance form's incident list is refreshed, so it shows
    ''' the new rows. The handle check skips the refresh when that form was never shown, and any
    ''' error from it is ignored.
    ''' </summary>
    Private Sub frmIncidentImporter_ADI_Closing(sender As Object, e As EventArgs) _
    Handles Me.Closing

        Try
            If frmAddIncidentAttendanceProxReader.IsHandleCreated Then
                frmAddIncidentAttendanceProxReader.RefreshIncidentList()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Releases the form after it closes, so a later import needs a new instance.
    ''' </summary>
    Private Sub frm_Close(sender As Object, e As EventArgs) _
    Handles Me.FormClosed

        Dispose()
    End Sub

End Class
