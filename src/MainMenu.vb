Imports MySql.Data.MySqlClient
''' <summary>
''' The start form. It holds what the other forms copy from it when they are created: the
''' customer, the database connection, the department's FDID and importer name, the reader mode,
''' the countdown length and this computer's registration.
''' </summary>
Public Class MainMenu
    Friend GlobalCustomerID As String = My.Settings.CustomerID
    Friend MySqlDatabaseConnectionString As String = My.Settings.DataDemonDatabaseConnectionString
    Friend UsePinPad As Boolean = My.Settings.UsePinPad
    Friend AutologoutTime As Integer = My.Settings.AutologoutTime
    Friend cpu_ids As String = My.Settings.cpu_ids
    Friend myMachineName As String = Environment.MachineName
    Friend DepartmentFDID As String = String.Empty
    Friend PriDispatchCounty As String = String.Empty

    Private Sub MainMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim MySQLconnection1 As New MySqlConnection(MySqlDatabaseConnectionString)
            MySQLconnection1.Open()
            Dim MySQLstring1 As String = "SELECT (SELECT FDID FROM FireStation WHERE Customers_CustomerID = @CustomerID LIMIT 1) AS FDID, (SELECT ImporterName FROM Customers WHERE CustomerID = @CustomerID) AS ImporterName"
            Dim MySQLcommand1 As MySqlCommand = New MySqlCommand(MySQLstring1, MySQLconnection1)
            MySQLcommand1.Parameters.AddWithValue("@CustomerID", GlobalCustomerID)
            Dim MySQLreader1 As MySqlDataReader = MySQLcommand1.ExecuteReader(CommandBehavior.CloseConnection)
            While MySQLreader1.Read()
                DepartmentFDID = MySQLreader1("FDID").ToString
                PriDispatchCounty = MySQLreader1("ImporterName").ToString
            End While
            MySQLreader1.Close()
            MySQLcommand1.Dispose()
            MySQLconnection1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Loading Station Info", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub AttendanceButton_Click(sender As Object, e As EventArgs) Handles AttendanceButton.Click
        ' The attendance form puts the cursor back and resets the label when it has loaded.
        Me.Cursor = Cursors.WaitCursor
        lblIncident.Text = "Loading incidents......"
        frmAddIncidentAttendanceProxReader.Show()
    End Sub
End Class
