Option Strict Off
Option Explicit On

Namespace DataDemonDataSetTableAdapters
    
    '''<summary>
    '''Saves the changes of a DataDemonDataSet through the table adapters it is given.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapterManager")>  _
    Partial Public Class TableAdapterManager
        Inherits Global.System.ComponentModel.Component
        
        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
        End Enum
        
        Public Property UpdateOrder() As UpdateOrderOption
        
        Public Property BackupDataSetBeforeUpdate() As Boolean
        
        '''<summary>Set only to Nothing by the forms: no table of this DataSet is saved through it.</summary>
        Public Property AttendanceTableAdapter() As Object
        
        '''<summary>FireStation is read only: its adapter has no Update, so UpdateAll leaves it out.</summary>
        Public Property FireStationTableAdapter() As FireStationTableAdapter
        
        Public Property IncidentAttendanceTableAdapter() As IncidentAttendanceTableAdapter
        
        Public Property IncidentsTableAdapter() As IncidentsTableAdapter
        
        Public Property RegisteredComputersTableAdapter() As RegisteredComputersTableAdapter
        
        '''<summary>
        '''Writes the added, changed and deleted rows of each table whose adapter is set, and
        '''returns the number of rows written.
        '''</summary>
        Public Overridable Function UpdateAll(ByVal dataSet As DataDemonDataSet) As Integer
            If (dataSet Is Nothing) Then
                Throw New Global.System.ArgumentNullException("dataSet")
            End If
            Dim result As Integer = 0
            If (Not (Me.IncidentsTableAdapter) Is Nothing) Then
                result = (result + Me.IncidentsTableAdapter.Update(dataSet))
            End If
            If (Not (Me.IncidentAttendanceTableAdapter) Is Nothing) Then
                result = (result + Me.IncidentAttendanceTableAdapter.Update(dataSet))
            End If
            If (Not (Me.RegisteredComputersTableAdapter) Is Nothing) Then
                result = (result + Me.RegisteredComputersTableAdapter.Update(dataSet))
            End If
            Return result
        End Function
    End Class
End Namespace
