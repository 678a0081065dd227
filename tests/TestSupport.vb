Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports MySql.Data.MySqlClient

''' <summary>
''' The test database (TEST_DATABASE, made by tests/run) and the program's settings pointed at it.
''' </summary>
Public Module Db
    Public ReadOnly ConnectionString As String = "server=127.0.0.1;port=3306;user id=datademon;password=datademon;database=" & If(Environment.GetEnvironmentVariable("TEST_DATABASE"), "datademon_test") & ";SslMode=None"

    Private ReadOnly Tables() As String = {"Customers", "FireStation", "RegisteredComputers", "MemberInformation", "ApparatusList", "PossitionList", "City_ZipCodeList", "IncidentTypeListNFIRS", "Incidents", "IncidentAttendance", "AttendanceLink"}

    ''' <summary>Empties every table, adds customer 1 with the importer name given, and points the program at the test database.</summary>
    Public Sub Reset(Optional importerName As String = "")
        Attendance_Demon.My.MySettings.Default("DataDemonDatabaseConnectionString") = ConnectionString
        RefuseIncidents(False)
        For Each table In Tables
            Exec("DELETE FROM " & table)
        Next
        Exec("INSERT INTO Customers (CustomerID, ImporterName) VALUES (1, @p0)", importerName)
        Exec("INSERT INTO FireStation (Customers_CustomerID, FDID, State) VALUES (1, '12345', 'NY')")
    End Sub

    ''' <summary>Makes the database refuse every new Incidents row (or take them again), as a failing server does.</summary>
    Public Sub RefuseIncidents(refuse As Boolean)
        Exec("DROP TRIGGER IF EXISTS RefuseIncident")
        If refuse Then Exec("CREATE TRIGGER RefuseIncident BEFORE INSERT ON Incidents FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'refused'")
    End Sub

    Private Function Command(connection As MySqlConnection, sql As String, values() As Object) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, connection)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    Public Sub Exec(sql As String, ParamArray values() As Object)
        Using connection As New MySqlConnection(ConnectionString)
            connection.Open()
            Command(connection, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    Public Function Rows(sql As String, ParamArray values() As Object) As DataTable
        Using connection As New MySqlConnection(ConnectionString)
            connection.Open()
            Dim table As New DataTable()
            table.Load(Command(connection, sql, values).ExecuteReader())
            Return table
        End Using
    End Function

    Public Function Scalar(sql As String, ParamArray values() As Object) As Object
        Return Rows(sql, values).Rows(0)(0)
    End Function
End Module

''' <summary>
''' Runs form code on one thread, as the program does, and answers the message boxes it shows.
''' </summary>
Public Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)()
    Private ReadOnly Worker As Thread = StartWorker()

    ''' <summary>Caption and text of every message box closed by the test, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each action In Work.GetConsumingEnumerable()
                                    action()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Runs the action on the form thread with a timer that closes each message box and notes it,
    ''' then closes every form left open.
    ''' </summary>
    Public Sub Run(action As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Messages.Clear()
                     Dim closer As New Windows.Forms.Timer With {.Interval = 50}
                     AddHandler closer.Tick, Sub() CloseMessageBoxes()
                     closer.Start()
                     Try
                         action()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     closer.Stop()
                     For Each form In Application.OpenForms.Cast(Of Form).ToList()
                         form.Dispose()
                     Next
                     done.Set()
                 End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("form thread did not finish")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub CloseMessageBoxes()
        For Each form In Application.OpenForms.Cast(Of Form).ToList()
            If form.GetType().Name = "MessageBoxForm" Then
                Dim text = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
                Messages.Add(form.Text & ": " & CStr(text))
                form.Close()
            End If
        Next
    End Sub

    ''' <summary>Pumps the form thread's messages until the condition holds or the time is up.</summary>
    Public Function WaitUntil(condition As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        Loop While Date.Now < deadline
        Return False
    End Function

    ''' <summary>Runs the action on the first form of the given name once it is open (inside a ShowDialog).</summary>
    Public Sub WhenOpen(name As String, action As Action(Of Form))
        Dim watcher As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler watcher.Tick, Sub()
                                     Dim form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = name AndAlso f.Visible)
                                     If form IsNot Nothing Then
                                         watcher.Stop()
                                         action(form)
                                     End If
                                 End Sub
        watcher.Start()
    End Sub

    ''' <summary>The program's default form instances (My.Forms).</summary>
    Friend Function Forms() As Attendance_Demon.My.MyProject.MyForms
        Return Attendance_Demon.My.MyProject.Forms
    End Function
End Module

''' <summary>
''' The mail server that tests/run starts: user fire, password secret, messages put straight into
''' its maildir.
''' </summary>
Public Module Mail
    Public ReadOnly PopPort As Integer = CInt(If(Environment.GetEnvironmentVariable("TEST_POP_PORT"), "9110"))
    Public ReadOnly ImapPort As Integer = CInt(If(Environment.GetEnvironmentVariable("TEST_IMAP_PORT"), "9143"))
    Private ReadOnly Maildir As String = Environment.GetEnvironmentVariable("TEST_MAILDIR")

    ''' <summary>Empties the mailbox.</summary>
    Public Sub Clear()
        For Each folder In {"new", "cur"}
            For Each file In Directory.GetFiles(Path.Combine(Maildir, folder))
                IO.File.Delete(file)
            Next
        Next
    End Sub

    ''' <summary>Delivers one message (headers, blank line, body).</summary>
    Public Sub Deliver(message As String)
        Dim name = Guid.NewGuid().ToString("N") & ".test"
        IO.File.WriteAllText(Path.Combine(Maildir, "tmp", name), message.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
        IO.File.Move(Path.Combine(Maildir, "tmp", name), Path.Combine(Maildir, "new", name))
    End Sub

    ''' <summary>Number of messages in the mailbox.</summary>
    Public Function Count() As Integer
        Return Directory.GetFiles(Path.Combine(Maildir, "new")).Length + Directory.GetFiles(Path.Combine(Maildir, "cur")).Length
    End Function
End Module
