' Records which members attended an incident, keeping at most one attendance row per member per
' incident. Load fills the apparatus and duty lists and the incident grid, and Start begins a
' countdown. After Start, a card number arrives either by polling the proximity reader every 250
' ms or as four characters typed into the card number box. LookupMember turns that number into a
' member held in GlobalMemberID and IDNumber and locks the incident grid. addAttendance then saves
' the member against the incident in IncidentIDTextBox and reopens the grid and the reader, and
' when the countdown reaches zero any pending member is saved before the form closes.
Imports MySql.Data.MySqlClient
Public Class frmAddIncidentAttendanceProxReader
    ''' <summary>
    ''' Read from MainMenu once, when the form instance is created; several database calls below
    ''' convert it with CInt, so a non-numeric value makes them fail into their Catch blocks.
    ''' </summary>
    Friend GlobalCustomerID As String = MainMenu.GlobalCustomerID
    Friend MysqlDatabaseConnectionString As String = MainMenu.MySqlDatabaseConnectionString
    ''' <summary>
    ''' Written only by LookupMember and read by addAttendance, so a save always uses the member
    ''' from the most recent lookup.
    ''' </summary>
    Friend GlobalMemberID As String = String.Empty
    Friend IDNumber As String = String.Empty
    ''' <summary>
    ''' Seconds left on the countdown, set by Start and lowered by one on each CountdownTimer tick.
    ''' </summary>
    Friend TimeRemaining As Integer = 0
    Friend SelectedIncidentNumber As String = String.Empty
    ''' <summary>
    ''' Starts as the MainMenu value but is replaced by the Customers importer name in
    ''' LoadIncidentImporterName, and ImportButton_Click chooses its dialog from it.
    ''' </summary>
    Friend PriDispatchCounty As String = MainMenu.PriDispatchCounty
    ''' <summary>
    ''' Passed with CloseDateFilter to the incident fill; moved back one day in the small hours by
    ''' the form's Load handler.
    ''' </summary>
    Friend DispatchDateFilter As Date = Date.Today
    Friend CloseDateFilter As Date = Date.Today
    ''' <summary>
    ''' Stored as the creator on every attendance row inserted from this form.
    ''' </summary>
    Friend UserName As String = "Card Reader"
    Friend UsePinPad As Boolean = MainMenu.UsePinPad

    Private Sub frmAddIncidentAttendanceProxReader_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The "HH" hour is 00 to 23, so from 00:00 to 02:59 (for example at 01:30) the
            ' dispatch filter becomes yesterday and incidents from the previous evening are still
            ' listed.
            If CInt(Date.Now.ToString("HH")) <= 2 Then
                DispatchDateFilter = Date.Today.AddDays(-1)
            End If
        Catch
        End Try

        Try
            ApparatusComboBox.Text = String.Empty
            PossitionComboBox.Text = String.Empty

            ApparatusComboBox.Enabled = True
            PossitionComboBox.Enabled = True

            ImportButton.Visible = False

            ' Both loaders clear their combo box before refilling it, so calling them again does
            ' not duplicate entries.
            LoadApparatus()

            LoadPossitions()

            MainMenu.lblIncident.Text = "Incidents"
            MainMenu.Cursor = Cursors.Default
            Me.Cursor = Cursors.WaitCursor
            StartButton.Visible = False
            lblCardReader.Text = String.Empty

            tblAlarmsDataGridView.Enabled = True
            ' The countdown stays off until Start, so the form cannot close itself before
            ' attendance taking begins.
            CountdownTimer.Enabled = False
            CountdownTimer.Interval = 1000
            TimeRemaining = 0
            lblTimeRenaining.Text = "00:00"

            ' Format incidents grid
            tblAlarmsDataGridView.EnableHeadersVisualStyles = False
            tblAlarmsDataGridView.ColumnHeadersDefaultCellStyle.BackColor = Color.Orange
            ' Shows the first column as a short date.
            tblAlarmsDataGridView.Columns(0).DefaultCellStyle.Format = "d"

            ' Load incidents grid
            Me.IncidentsTableAdapter1.Fill(Me.DataDemonDataSet.Incidents, CInt(GlobalCustomerID), DispatchDateFilter, CloseDateFilter)

            Me.Cursor = Cursors.Default

            ' Start is offered only when the fill returned at least one incident, and the
            ' attendance total is counted for the incident now bound to IncidentIDTextBox.
            If tblAlarmsDataGridView.RowCount >= 1 Then
                StartButton.Text = "Start"
                StartButton.Visible = True
                CountAttendance()
            End If

            ' Runs last, so its result decides whether the ImportButton hidden above reappears.
            LoadIncidentImporterName()
        Catch
            ' A failure anywhere in loading only restores the cursor; the controls keep whatever
            ' state was reached before it.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Repeats the grid part of Load with the same date filters, without touching the combo boxes
    ''' or the importer button.
    ''' </summary>
    Public Sub RefreshIncidentList()
        ' Load incidents grid
        Me.IncidentsTableAdapter1.Fill(Me.DataDemonDataSet.Incidents, CInt(GlobalCustomerID), DispatchDateFilter, CloseDateFilter)

        Me.Cursor = Cursors.Default

        If tblAlarmsDataGridView.RowCount >= 1 Then
            StartButton.Text = "Start"
            StartButton.Visible = True
            CountAttendance()
        End If

    End Sub
    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        Try
            StartButton.Visible = False
            ' AutologoutTime is taken as minutes, e.g. 5 gives 300 seconds, shown as "05:00" and
            ' counted down one second per 1000 ms tick.
            TimeRemaining = MainMenu.AutologoutTime * 60
            CountdownTimer.Enabled = True

            ' Set focus to the card number for reading RFIDs
            CardNumberTextBox.Select()
            CardNumberTextBox.Visible = True
            MemberTextBox.Visible = True
            lblCardNumber.Visible = True
            lblMember.Visible = True
            CardNumberTextBox.Focus()
            ' In PIN mode the reader timer is never started here; a lookup comes only from four
            ' characters typed into CardNumberTextBox.
            If UsePinPad = True Then
                ApparatusComboBox.Visible = True
                PossitionComboBox.Visible = True
                lblApparatus.Visible = True
                lblDuty.Visible = True
                lblCardReader.Visible = False
                lblPIN.Visible = True
                AddMoreButton.Visible = False
                lblPIN.Text = "Enter PIN now"
            Else
                ApparatusComboBox.Visible = True
                PossitionComboBox.Visible = True
                lblApparatus.Visible = True
                lblDuty.Visible = True
                lblCardReader.Visible = True
                lblPIN.Visible = False
                AddMoreButton.Visible = True
                ' Polls the reader four times a second until a card is read.
                RFIDreadTimer.Enabled = True
                RFIDreadTimer.Interval = 250
                CardNumberTextBox.Text = String.Empty
                MemberTextBox.Text = String.Empty
                lblCardReader.Text = "Swipe card or fob now"
            End If
            CountAttendance()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Start Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            lblCardReader.Text = "Swipe card or fob now"
        End Try
    End Sub

    ''' <summary>
    ''' Any change to the bound incident ID refreshes the total shown for that incident.
    ''' </summary>
    Private Sub IncidentIDTextBox_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncidentIDTextBox.TextChanged
        CountAttendance()
    End Sub

    Private Sub RFIDreadTimer_Tick(sender As Object, e As EventArgs) Handles RFIDreadTimer.Tick
        Try
            Dim buff(7) As Byte
            ' A positive return from getActiveID(8) is taken as a card being present, and then all
            ' eight bytes are read.
            If pcProxDLLAPI.getActiveID(8) > 0 Then
                Dim ownerID As String = String.Empty
                For n As Int16 = 0 To 7 Step 1
                    buff(n) = pcProxDLLAPI.getActiveID_byte(n)
                    ' Each byte is appended in decimal with no padding, e.g. bytes
                    ' 0,0,0,0,0,0,1,200 give "0000001200", and LookupMember looks for that exact
                    ' text as the card number.
                    ownerID &= buff(n)
                Next

                ' Do not use the RFID reader until it has been released from the last swipe
                If lblCardReader.Text = "Swipe card or fob now" Then
                    lblCardReader.Text = "Reading Card......"
                    CardNumberTextBox.Text = ownerID

                    ' The timer stays off until addAttendance, or LookupMember after an unknown
                    ' card, turns it back on, so one held card is not read again.
                    RFIDreadTimer.Enabled = False

                    LookupMember()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "RFID Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            lblCardReader.Text = "Swipe card or fob now"
        End Try
    End Sub

    Private Sub CardNumberTextBox_TextChanged(sender As Object, e As EventArgs) Handles CardNumberTextBox.TextChanged
        Try
            ' Only an entry of exactly four characters triggers a lookup; the longer text set by
            ' the reader timer does not, because that path calls LookupMember itself.
            If CardNumberTextBox.Text.Length = 4 Then
                LookupMember()
            End If
        Catch
        End Try
    End Sub

    Private Sub LookupMember()
        Try
            ' The grid stays locked from lookup until save, so the bound incident ID cannot change
            ' under a member. It is unlocked again on a failed match or lookup and after a save.
            tblAlarmsDataGridView.Enabled = False
            Dim FirstName As String = String.Empty
            Dim LastName As String = String.Empty
            ' Cleared first so that an unmatched card leaves no earlier member for addAttendance
            ' to save.
            IDNumber = String.Empty
            GlobalMemberID = String.Empty
            Dim MySQLconnection1 As New MySqlConnection(MysqlDatabaseConnectionString)
            MySQLconnection1.Open()
            Dim MySQLstring1 As String = "SELECT MemberID, IDNumber, FirstName, LastName FROM MemberInformation WHERE Customers_CustomerID = @CustomerID AND CardNumber = @CardNumber"
            Dim MySQLcommand1 As MySqlCommand = New MySqlCommand(MySQLstring1, MySQLconnection1)
            MySQLcommand1.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            MySQLcommand1.Parameters.AddWithValue("@CardNumber", CardNumberTextBox.Text)
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' it.
            Dim MySQLreader1 As MySqlDataReader = MySQLcommand1.ExecuteReader(CommandBehavior.CloseConnection)
            If MySQLreader1.HasRows Then
                ' If several members share a card number, the fields keep the values of the last
                ' row read.
                While MySQLreader1.Read()
                    GlobalMemberID = MySQLreader1("MemberID").ToString
                    IDNumber = MySQLreader1("IDNumber").ToString
                    FirstName = MySQLreader1("FirstName").ToString
                    LastName = MySQLreader1("LastName").ToString
                End While
                MemberTextBox.Text = IDNumber & "  " & FirstName & " " & LastName
                Me.Refresh()
                ApparatusComboBox.Enabled = True
                PossitionComboBox.Enabled = True
                ' Under Mono a tap on the item still selected from the member before does not fill the box.
                ApparatusComboBox.SelectedIndex = -1
                PossitionComboBox.SelectedIndex = -1
                ApparatusComboBox.Text = String.Empty
                PossitionComboBox.Text = String.Empty
                lblCardReader.Text = "Select Apparatus and Duty"
            Else
                ' An unmatched card reopens the grid and restarts the reader so the next card can
                ' be swiped.
                MessageBox.Show("Card is not assigned to any member", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                CardNumberTextBox.Text = String.Empty
                MemberTextBox.Text = String.Empty
                lblCardReader.Text = "Swipe card or fob now"
                tblAlarmsDataGridView.Enabled = True
                RFIDreadTimer.Enabled = True
            End If
            MySQLreader1.Close()
            MySQLconnection1.Close()
            MySQLcommand1.Dispose()
            MySQLconnection1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Member Lookup Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            lblCardReader.Text = "Swipe card or fob now"
            tblAlarmsDataGridView.Enabled = True
            RFIDreadTimer.Enabled = True
        End Try
    End Sub

    Private Sub AddMoreButton_Click(sender As Object, e As EventArgs) Handles AddMoreButton.Click
        ' Saves the member currently looked up; this button is shown only in card reader mode.
        addAttendance()
    End Sub

    Private Sub addAttendance()
        Try
            ' Without a looked-up member there is nothing to save; Exit Sub also skips the
            ' re-enabling block below, so the grid and the reader timer keep their current state.
            If MemberTextBox.Text = String.Empty Then
                lblCardReader.Text = "Swipe card or fob now"
                CardNumberTextBox.Text = String.Empty
                MemberTextBox.Text = String.Empty
                ApparatusComboBox.Text = String.Empty
                PossitionComboBox.Text = String.Empty

                Exit Sub
            End If
            lblCardReader.Text = "Saving Attendance......"
            Me.Refresh()

            Dim CreationDate As Date = Now
            Dim IncidentID As String = IncidentIDTextBox.Text
            Dim IncidentNFIRS As String = IncidentNFIRSTextBox.Text
            Dim Apparatus As String = ApparatusComboBox.Text
            Dim Possition As String = PossitionComboBox.Text
            Dim Maintenance As Boolean = False
            ' The insert runs only when CheckRecordExists returns 0, so a second swipe by the same
            ' member for the same incident adds no row and shows no message. A non-numeric ID
            ' makes CInt throw, and the error is shown in a message box.
            If CInt(IncidentAttendanceTableAdapter1.CheckRecordExists(CInt(IncidentID), CInt(GlobalCustomerID), CInt(GlobalMemberID)).Value) = 0 Then
                IncidentAttendanceTableAdapter1.InsertAttendance(CInt(GlobalCustomerID), CInt(IncidentID), CInt(GlobalMemberID), IncidentNFIRS, IDNumber, Apparatus, Possition, CreationDate, UserName, Maintenance)
                ' Refreshes the total only after a new row was actually inserted.
                CountAttendance()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Adding Attendance", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after a save, after a duplicate and after a failed save alike, so the form is
        ' always ready for the next swipe.
        Try
            ' Re-enable the incidents grid
            tblAlarmsDataGridView.Enabled = True
            RFIDreadTimer.Enabled = True

            ' Renew focus to the RFID reader
            lblCardReader.Text = "Swipe card or fob now"
            CardNumberTextBox.Text = String.Empty
            MemberTextBox.Text = String.Empty
            CardNumberTextBox.Select()
            ApparatusComboBox.Text = String.Empty
            PossitionComboBox.Text = String.Empty
            ApparatusComboBox.Enabled = True
            PossitionComboBox.Enabled = True

        Catch
        End Try

    End Sub

    Private Sub CountAttendance()
        Try
            Dim IncidentID As String = IncidentIDTextBox.Text
            ' An empty or non-numeric incident ID makes CInt throw; the empty Catch then leaves
            ' the previous total on screen.
            Dim ReportString As String = CStr(IncidentAttendanceTableAdapter1.CountAttendance(CInt(IncidentID), CInt(GlobalCustomerID)).Value)
            lblTotalAttendance.Text = "Total Attendance:  " & ReportString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the apparatus choices for the current customer, sorted by name.
    ''' </summary>
    Public Sub LoadApparatus()
        Try
            ApparatusComboBox.Items.Clear()
            Dim MySQLconnection1 As New MySqlConnection(MysqlDatabaseConnectionString)
            MySQLconnection1.Open()
            Dim MySQLstring1 As String = "SELECT Apparatus FROM ApparatusList WHERE Customers_CustomerID = @CustomerID ORDER BY Apparatus"
            Dim MySQLcommand1 As MySqlCommand = New MySqlCommand(MySQLstring1, MySQLconnection1)
            MySQLcommand1.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            Dim MySQLreader1 As MySqlDataReader = MySQLcommand1.ExecuteReader(CommandBehavior.CloseConnection)
            If MySQLreader1.HasRows Then
                While MySQLreader1.Read()
                    ApparatusComboBox.Items.Add(MySQLreader1("Apparatus").ToString)
                End While
            End If
            MySQLreader1.Close()
            MySQLconnection1.Close()
            MySQLcommand1.Dispose()
            MySQLconnection1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error loading apparatus", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the duty choices for the current customer, sorted by name.
    ''' </summary>
    Public Sub LoadPossitions()
        Try
            PossitionComboBox.Items.Clear()
            Dim MySQLconnection1 As New MySqlConnection(MysqlDatabaseConnectionString)
            MySQLconnection1.Open()
            Dim MySQLstring1 As String = "SELECT Possition FROM PossitionList WHERE Customers_CustomerID = @CustomerID ORDER BY Possition"
            Dim MySQLcommand1 As MySqlCommand = New MySqlCommand(MySQLstring1, MySQLconnection1)
            MySQLcommand1.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            Dim MySQLreader1 As MySqlDataReader = MySQLcommand1.ExecuteReader(CommandBehavior.CloseConnection)
            If MySQLreader1.HasRows Then
                While MySQLreader1.Read()
                    PossitionComboBox.Items.Add(MySQLreader1("Possition").ToString)
                End While
            End If
            MySQLreader1.Close()
            MySQLconnection1.Close()
            MySQLcommand1.Dispose()
            MySQLconnection1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error loading possitions", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub LoadIncidentImporterName()
        ' Check if dispatch center has an incident importer
        Try
            Dim MySQLconnection1 As New MySqlConnection(MysqlDatabaseConnectionString)
            MySQLconnection1.Open()
            Dim MySQLstring1 As String = "SELECT ImporterName FROM Customers WHERE CustomerID = @CustomerID"
            Dim MySQLcommand1 As MySqlCommand = New MySqlCommand(MySQLstring1, MySQLconnection1)
            MySQLcommand1.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            Dim MySQLreader1 As MySqlDataReader = MySQLcommand1.ExecuteReader(CommandBehavior.CloseConnection)
            If MySQLreader1.HasRows Then
                While MySQLreader1.Read()
                    ' With several rows the last ImporterName wins; with no row the MainMenu value
                    ' is kept.
                    PriDispatchCounty = MySQLreader1("ImporterName").ToString
                End While
            End If
            MySQLreader1.Close()
            MySQLconnection1.Close()
            MySQLcommand1.Dispose()
            MySQLconnection1.Dispose()


            ' A substring match on any of the three words shows the button, e.g.
            ' "Erie_CHARMS_Importer" contains "Importer". Or evaluates all three tests.
            If PriDispatchCounty.Contains("Importer") Or
                    PriDispatchCounty.Contains("ADI") Or
                    PriDispatchCounty.Contains("EMS") Then
                ImportButton.Visible = True
            Else
                ImportButton.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Loading Station Info", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub ImportButton_Click(sender As Object, e As EventArgs) Handles ImportButton.Click
        Try
            ' Remove incident grid filter
            IncidentsBindingSource.RemoveFilter()

            Me.Cursor = Cursors.WaitCursor
            ' Names are compared whole and case-sensitively, so at most one branch below can
            ' match.
            If PriDispatchCounty = "Onondaga_Importer" Then
                frmOnondaga_Importer.ShowDialog()
            End If

            Me.Cursor = Cursors.WaitCursor
            If PriDispatchCounty = "Oswego_Importer" Then
                frmOswego_Importer.ShowDialog()
            End If

            Me.Cursor = Cursors.WaitCursor
            If PriDispatchCounty = "Onondaga_Oswego_Importer" Then
            End If

            Me.Cursor = Cursors.WaitCursor
            If PriDispatchCounty = "Jefferson_Importer" Then
            End If

            Me.Cursor = Cursors.WaitCursor
            If PriDispatchCounty = "Madison_Importer" Then
            End If

            Me.Cursor = Cursors.WaitCursor
            If PriDispatchCounty = "Tompkins_Importer" Then
                frmTompkins_Importer.ShowDialog()
            End If

            Me.Cursor = Cursors.WaitCursor
            If PriDispatchCounty = "Wayne_Importer" Then
            End If

            If PriDispatchCounty = "ADI" Then
                frmIncidentImporter_ADI.ShowDialog()
            End If

            Me.Cursor = Cursors.WaitCursor
            If PriDispatchCounty = "Erie_Importer" Then
                frmErie_Importer.ShowDialog()
            End If

            Me.Cursor = Cursors.WaitCursor
            If PriDispatchCounty = "Erie_CHARMS_Importer" Then
                frmErie_CHARMS_Importer.ShowDialog()
            End If

            If PriDispatchCounty = "Livingston_Importer" Then
            End If

            If PriDispatchCounty = "StLawrence_Importer" Then
            End If

            If PriDispatchCounty = "Oneida_Importer" Then
            End If

            If PriDispatchCounty = "Cortland_Importer" Then
            End If
            Me.Cursor = Cursors.Default
            ' After the import, an empty grid means there is nothing to record, and the form
            ' closes.
            If tblAlarmsDataGridView.RowCount >= 1 Then
                StartButton.Text = "Start"
                StartButton.Visible = True
            Else
                MessageBox.Show("There are no incidents today", "Attendance", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Close()
            End If
        Catch
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub CountdownTimer_Tick(sender As Object, e As EventArgs) Handles CountdownTimer.Tick
        Try
            TimeRemaining = TimeRemaining - 1
            ' TimeSpan splits the remaining seconds, e.g. 125 becomes Minutes 2 and Seconds 5,
            ' shown as "02:05".
            Dim TimeRemainingTimeStamp As TimeSpan = TimeSpan.FromSeconds(TimeRemaining)
            lblTimeRenaining.Text = TimeRemainingTimeStamp.Minutes.ToString("00") & ":" & TimeRemainingTimeStamp.Seconds.ToString("00")
            ' At zero, a member already looked up but not yet saved is saved before the form
            ' closes; with no member shown, Close is called first.
            If TimeRemaining <= 0 Then
                Try
                    If MemberTextBox.Text = String.Empty Then Close()
                    lblCardReader.Text = "Saving Attendance......"
                    Me.Refresh()
                    addAttendance()
                Catch ex As Exception
                    Close()
                End Try
                Close()
            End If
        Catch
        End Try
    End Sub

    Private Sub ApparatusComboBox_Click(sender As Object, e As EventArgs) Handles ApparatusComboBox.Click
        ' Opens the list on a single click or tap instead of needing the arrow.
        ApparatusComboBox.DroppedDown = True
    End Sub

    Private Sub PossitionComboBox_Click(sender As Object, e As EventArgs) Handles PossitionComboBox.Click
        ' Opens the duty list on a single click or tap, matching the apparatus box.
        PossitionComboBox.DroppedDown = True
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' Closing raises the Closed handler below, which disposes the form.
        Close()
    End Sub

    Private Sub frmAddIncidentAttendanceProxReader_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Disposing on close releases the form's controls and adapters; a later opening builds a
        ' new instance, which reads its fields from MainMenu again.
        Me.Dispose()
    End Sub
End Class
