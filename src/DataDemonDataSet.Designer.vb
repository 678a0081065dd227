Option Strict Off
Option Explicit On

'''<summary>
'''Typed DataSet of the tables the forms bind to and the table adapters fill. Each table holds
'''the columns its adapter selects, so bindings resolve before the first Fill.
'''</summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true)>  _
Partial Public Class DataDemonDataSet
    Inherits Global.System.Data.DataSet
    
    Private tableIncidents As IncidentsDataTable
    
    Private tableIncidentAttendance As IncidentAttendanceDataTable
    
    Private tableRegisteredComputers As RegisteredComputersDataTable
    
    Private tableFireStation As FireStationDataTable
    
    Public Sub New()
        MyBase.New
        Me.DataSetName = "DataDemonDataSet"
        Me.tableIncidents = New IncidentsDataTable()
        Me.tableIncidentAttendance = New IncidentAttendanceDataTable()
        Me.tableRegisteredComputers = New RegisteredComputersDataTable()
        Me.tableFireStation = New FireStationDataTable()
        Me.Tables.Add(Me.tableIncidents)
        Me.Tables.Add(Me.tableIncidentAttendance)
        Me.Tables.Add(Me.tableRegisteredComputers)
        Me.Tables.Add(Me.tableFireStation)
    End Sub
    
    Public ReadOnly Property Incidents() As IncidentsDataTable
        Get
            Return Me.tableIncidents
        End Get
    End Property
    
    Public ReadOnly Property IncidentAttendance() As IncidentAttendanceDataTable
        Get
            Return Me.tableIncidentAttendance
        End Get
    End Property
    
    Public ReadOnly Property RegisteredComputers() As RegisteredComputersDataTable
        Get
            Return Me.tableRegisteredComputers
        End Get
    End Property
    
    Public ReadOnly Property FireStation() As FireStationDataTable
        Get
            Return Me.tableFireStation
        End Get
    End Property
    
    '''<summary>
    '''Adds the columns given as name and type pairs and sets the key, if one is named.
    '''</summary>
    Private Shared Sub AddColumns(ByVal table As Global.System.Data.DataTable, ByVal key As String, ByVal ParamArray columns() As Object)
        Dim i As Integer = 0
        Do While (i < columns.Length)
            table.Columns.Add(CType(columns(i),String), CType(columns((i + 1)),Global.System.Type))
            i = (i + 2)
        Loop
        If (Not (key) Is Nothing) Then
            table.Columns(key).AutoIncrement = true
            table.Columns(key).AutoIncrementSeed = -1
            table.Columns(key).AutoIncrementStep = -1
            table.PrimaryKey = New Global.System.Data.DataColumn() {table.Columns(key)}
        End If
    End Sub
    
    Public Class IncidentsDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New("Incidents")
            AddColumns(Me, "IncidentID", "IncidentID", GetType(Integer), "Customers_CustomerID", GetType(Integer), "IncidentDescription", GetType(String), "DispatchDateNFIRS", GetType(Date), "DispatchTimeNFIRS", GetType(String), "CloseDateNFIRS", GetType(Date), "CloseTimeNFIRS", GetType(String), "Address", GetType(String), "IncidentNFIRS", GetType(Integer))
        End Sub
    End Class
    
    Public Class IncidentAttendanceDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New("IncidentAttendance")
            AddColumns(Me, "IncidentAttendanceID", "IncidentAttendanceID", GetType(Integer), "Customers_CustomerID", GetType(Integer), "Incidents_IncidentID", GetType(Integer), "MemberInformation_MemberID", GetType(Integer), "IncidentNumber", GetType(String), "IdNumber", GetType(String), "ApparatusName", GetType(String), "Position", GetType(String), "TimeStamp", GetType(Date), "UserName", GetType(String), "OmitFromLosap", GetType(ULong))
        End Sub
    End Class
    
    Public Class AttendanceLinkDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New("AttendanceLink")
            AddColumns(Me, Nothing, "Attendance_EventID", GetType(Integer), "Customers_CustomerID", GetType(Integer), "MemberInformation_MemberID", GetType(Integer), "IDNumber", GetType(String), "CreditHours", GetType(Decimal), "TimeStamp", GetType(Date), "UserName", GetType(String))
        End Sub
    End Class
    
    Public Class RegisteredComputersDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New("RegisteredComputers")
            AddColumns(Me, "idRegisteredComputers", "idRegisteredComputers", GetType(Integer), "Customers_CustomerID", GetType(Integer), "RegisteredComputers", GetType(String), "FDID", GetType(String), "StationPhotoPath", GetType(String), "AdiPath", GetType(String), "LastConnection", GetType(Date), "MachineName", GetType(String), "MachineUser", GetType(String), "AuthorizedBy", GetType(String), "AuthorizationDate", GetType(Date), "Active", GetType(ULong), "RFIDinstalled", GetType(ULong))
        End Sub
    End Class
    
    Public Class FireStationDataTable
        Inherits Global.System.Data.DataTable
        
        Public Sub New()
            MyBase.New("FireStation")
            AddColumns(Me, Nothing, "Customers_CustomerID", GetType(Integer), "PopServerName", GetType(String), "popPortNumber", GetType(Integer), "PopEmailAddress", GetType(String), "PopPassword", GetType(String), "popEmailFilter", GetType(String), "popSubjectFilter", GetType(String), "ApparatusList", GetType(String), "ApparatusList_2", GetType(String), "EmsApparatus", GetType(String), "CountyID", GetType(String), "EmsID", GetType(String), "Fire Offset", GetType(Integer), "EMS Offset", GetType(Integer))
        End Sub
    End Class
End Class
