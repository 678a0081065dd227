<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIncidentImporter_ADI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ADI_PathLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIncidentImporter_ADI))
        Dim AdiPathLabel As System.Windows.Forms.Label
        Me.OnsceneTime1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CloseTime1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocalIncidentNumber1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CallersName1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CallersNumber1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LogListBox = New System.Windows.Forms.ListBox()
        Me.GetMailButton = New System.Windows.Forms.Button()
        Me.IncidentListBox = New System.Windows.Forms.ListBox()
        Me.CloseDate1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TestConnectionButton = New System.Windows.Forms.Button()
        Me.ImportIncidentDataGridView = New System.Windows.Forms.DataGridView()
        Me.IncidentNumber1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IncidentDescription1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Post1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StreetPrefix1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StreetName1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StreetType1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StreetSuffix1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Apt1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Town1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DispatchDate1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DispatchTime1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EnrouteDate1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EnrouteTime1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OnsceneDate1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BrowseADIButton = New System.Windows.Forms.Button()
        Me.ADI_PathComboBox = New System.Windows.Forms.ComboBox()
        Me.RegisteredComputersBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataDemonDataSet = New Attendance_Demon.DataDemonDataSet()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.RegisteredComputersTableAdapter = New Attendance_Demon.DataDemonDataSetTableAdapters.RegisteredComputersTableAdapter()
        Me.TableAdapterManager = New Attendance_Demon.DataDemonDataSetTableAdapters.TableAdapterManager()
        Me.AdiPathTextBox = New System.Windows.Forms.TextBox()
        ADI_PathLabel = New System.Windows.Forms.Label()
        AdiPathLabel = New System.Windows.Forms.Label()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.ImportIncidentDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RegisteredComputersBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataDemonDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ADI_PathLabel
        '
        ADI_PathLabel.AutoSize = True
        ADI_PathLabel.Location = New System.Drawing.Point(32, 532)
        ADI_PathLabel.Name = "ADI_PathLabel"
        ADI_PathLabel.Size = New System.Drawing.Size(54, 13)
        ADI_PathLabel.TabIndex = 3
        ADI_PathLabel.Text = "ADI Path:"
        '
        'OnsceneTime1
        '
        Me.OnsceneTime1.HeaderText = "Onscene Time"
        Me.OnsceneTime1.Name = "OnsceneTime1"
        Me.OnsceneTime1.ReadOnly = True
        '
        'CloseTime1
        '
        Me.CloseTime1.HeaderText = "Close Time"
        Me.CloseTime1.Name = "CloseTime1"
        Me.CloseTime1.ReadOnly = True
        '
        'LocalIncidentNumber1
        '
        Me.LocalIncidentNumber1.HeaderText = "Local Incident"
        Me.LocalIncidentNumber1.Name = "LocalIncidentNumber1"
        Me.LocalIncidentNumber1.ReadOnly = True
        Me.LocalIncidentNumber1.Width = 150
        '
        'CallersName1
        '
        Me.CallersName1.HeaderText = "Callers Name"
        Me.CallersName1.Name = "CallersName1"
        Me.CallersName1.ReadOnly = True
        Me.CallersName1.Width = 150
        '
        'CallersNumber1
        '
        Me.CallersNumber1.HeaderText = "Callers Number"
        Me.CallersNumber1.Name = "CallersNumber1"
        Me.CallersNumber1.ReadOnly = True
        Me.CallersNumber1.Width = 150
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage1.Controls.Add(Me.IncidentListBox)
        Me.TabPage1.Controls.Add(AdiPathLabel)
        Me.TabPage1.Controls.Add(Me.AdiPathTextBox)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.LogListBox)
        Me.TabPage1.Controls.Add(Me.GetMailButton)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1201, 572)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Import Incidents"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(438, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 15)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Incident Import Log"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 15)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Progress Log"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(955, 91)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(222, 121)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 33
        Me.PictureBox1.TabStop = False
        '
        'LogListBox
        '
        Me.LogListBox.FormattingEnabled = True
        Me.LogListBox.HorizontalScrollbar = True
        Me.LogListBox.Location = New System.Drawing.Point(23, 39)
        Me.LogListBox.Name = "LogListBox"
        Me.LogListBox.Size = New System.Drawing.Size(393, 498)
        Me.LogListBox.TabIndex = 15
        Me.LogListBox.TabStop = False
        '
        'GetMailButton
        '
        Me.GetMailButton.BackColor = System.Drawing.Color.Lime
        Me.GetMailButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetMailButton.Location = New System.Drawing.Point(955, 39)
        Me.GetMailButton.Name = "GetMailButton"
        Me.GetMailButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetMailButton.Size = New System.Drawing.Size(222, 32)
        Me.GetMailButton.TabIndex = 0
        Me.GetMailButton.Text = "&Import Incidents"
        Me.ToolTip1.SetToolTip(Me.GetMailButton, "Import Incidents from ADI")
        Me.GetMailButton.UseVisualStyleBackColor = False
        '
        'IncidentListBox
        '
        Me.IncidentListBox.FormattingEnabled = True
        Me.IncidentListBox.HorizontalScrollbar = True
        Me.IncidentListBox.Location = New System.Drawing.Point(441, 39)
        Me.IncidentListBox.Name = "IncidentListBox"
        Me.IncidentListBox.Size = New System.Drawing.Size(491, 498)
        Me.IncidentListBox.TabIndex = 13
        Me.IncidentListBox.TabStop = False
        '
        'CloseDate1
        '
        Me.CloseDate1.HeaderText = "Close Date"
        Me.CloseDate1.Name = "CloseDate1"
        Me.CloseDate1.ReadOnly = True
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.TestConnectionButton)
        Me.TabPage2.Controls.Add(Me.ImportIncidentDataGridView)
        Me.TabPage2.Controls.Add(Me.BrowseADIButton)
        Me.TabPage2.Controls.Add(Me.ADI_PathComboBox)
        Me.TabPage2.Controls.Add(ADI_PathLabel)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1201, 572)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Setup"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TestConnectionButton
        '
        Me.TestConnectionButton.Location = New System.Drawing.Point(787, 529)
        Me.TestConnectionButton.Name = "TestConnectionButton"
        Me.TestConnectionButton.Size = New System.Drawing.Size(133, 23)
        Me.TestConnectionButton.TabIndex = 7
        Me.TestConnectionButton.TabStop = False
        Me.TestConnectionButton.Text = "Test ADI Connection"
        Me.TestConnectionButton.UseVisualStyleBackColor = True
        '
        'ImportIncidentDataGridView
        '
        Me.ImportIncidentDataGridView.AllowUserToAddRows = False
        Me.ImportIncidentDataGridView.AllowUserToDeleteRows = False
        Me.ImportIncidentDataGridView.ColumnHeadersHeight = 25
        Me.ImportIncidentDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ImportIncidentDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IncidentNumber1, Me.IncidentDescription1, Me.Post1, Me.StreetPrefix1, Me.StreetName1, Me.StreetType1, Me.StreetSuffix1, Me.Apt1, Me.Town1, Me.DispatchDate1, Me.DispatchTime1, Me.EnrouteDate1, Me.EnrouteTime1, Me.OnsceneDate1, Me.OnsceneTime1, Me.CloseDate1, Me.CloseTime1, Me.LocalIncidentNumber1, Me.CallersName1, Me.CallersNumber1})
        Me.ImportIncidentDataGridView.Location = New System.Drawing.Point(6, 19)
        Me.ImportIncidentDataGridView.Name = "ImportIncidentDataGridView"
        Me.ImportIncidentDataGridView.ReadOnly = True
        Me.ImportIncidentDataGridView.RowHeadersWidth = 25
        Me.ImportIncidentDataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.ImportIncidentDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ImportIncidentDataGridView.Size = New System.Drawing.Size(1189, 492)
        Me.ImportIncidentDataGridView.TabIndex = 6
        '
        'IncidentNumber1
        '
        Me.IncidentNumber1.HeaderText = "Incident"
        Me.IncidentNumber1.Name = "IncidentNumber1"
        Me.IncidentNumber1.ReadOnly = True
        '
        'IncidentDescription1
        '
        Me.IncidentDescription1.HeaderText = "Description"
        Me.IncidentDescription1.Name = "IncidentDescription1"
        Me.IncidentDescription1.ReadOnly = True
        Me.IncidentDescription1.Width = 300
        '
        'Post1
        '
        Me.Post1.HeaderText = "Post"
        Me.Post1.Name = "Post1"
        Me.Post1.ReadOnly = True
        '
        'StreetPrefix1
        '
        Me.StreetPrefix1.HeaderText = "Prefix"
        Me.StreetPrefix1.Name = "StreetPrefix1"
        Me.StreetPrefix1.ReadOnly = True
        '
        'StreetName1
        '
        Me.StreetName1.HeaderText = "Street Name"
        Me.StreetName1.Name = "StreetName1"
        Me.StreetName1.ReadOnly = True
        Me.StreetName1.Width = 150
        '
        'StreetType1
        '
        Me.StreetType1.HeaderText = "Type"
        Me.StreetType1.Name = "StreetType1"
        Me.StreetType1.ReadOnly = True
        '
        'StreetSuffix1
        '
        Me.StreetSuffix1.HeaderText = "Suffix"
        Me.StreetSuffix1.Name = "StreetSuffix1"
        Me.StreetSuffix1.ReadOnly = True
        '
        'Apt1
        '
        Me.Apt1.HeaderText = "Apt."
        Me.Apt1.Name = "Apt1"
        Me.Apt1.ReadOnly = True
        '
        'Town1
        '
        Me.Town1.HeaderText = "Municipality"
        Me.Town1.Name = "Town1"
        Me.Town1.ReadOnly = True
        '
        'DispatchDate1
        '
        Me.DispatchDate1.HeaderText = "Dispatch Date"
        Me.DispatchDate1.Name = "DispatchDate1"
        Me.DispatchDate1.ReadOnly = True
        '
        'DispatchTime1
        '
        Me.DispatchTime1.HeaderText = "Dispatch Time"
        Me.DispatchTime1.Name = "DispatchTime1"
        Me.DispatchTime1.ReadOnly = True
        '
        'EnrouteDate1
        '
        Me.EnrouteDate1.HeaderText = "Enroute Date"
        Me.EnrouteDate1.Name = "EnrouteDate1"
        Me.EnrouteDate1.ReadOnly = True
        '
        'EnrouteTime1
        '
        Me.EnrouteTime1.HeaderText = "Enroute Time"
        Me.EnrouteTime1.Name = "EnrouteTime1"
        Me.EnrouteTime1.ReadOnly = True
        '
        'OnsceneDate1
        '
        Me.OnsceneDate1.HeaderText = "Onscene Date"
        Me.OnsceneDate1.Name = "OnsceneDate1"
        Me.OnsceneDate1.ReadOnly = True
        '
        'BrowseADIButton
        '
        Me.BrowseADIButton.Location = New System.Drawing.Point(599, 529)
        Me.BrowseADIButton.Name = "BrowseADIButton"
        Me.BrowseADIButton.Size = New System.Drawing.Size(75, 23)
        Me.BrowseADIButton.TabIndex = 5
        Me.BrowseADIButton.TabStop = False
        Me.BrowseADIButton.Text = "Browse"
        Me.BrowseADIButton.UseVisualStyleBackColor = True
        '
        'ADI_PathComboBox
        '
        Me.ADI_PathComboBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.RegisteredComputersBindingSource, "AdiPath", True))
        Me.ADI_PathComboBox.FormattingEnabled = True
        Me.ADI_PathComboBox.Items.AddRange(New Object() {"C:\FDCMS\Logs\adilog16.mdb", "C:\FDCMS\Logs\adilog17.mdb", "Z:\adilog16.mdb", "Z:\adilog17.mdb", "C:\FDCMS\Alarm Data Interface Wayne\Logs\adilog17.mdb", "C:\FDCMS\Alarm Data Interface Cayuga\Logs\adilog17.mdb"})
        Me.ADI_PathComboBox.Location = New System.Drawing.Point(100, 529)
        Me.ADI_PathComboBox.Name = "ADI_PathComboBox"
        Me.ADI_PathComboBox.Size = New System.Drawing.Size(493, 21)
        Me.ADI_PathComboBox.TabIndex = 4
        '
        'RegisteredComputersBindingSource
        '
        Me.RegisteredComputersBindingSource.DataMember = "RegisteredComputers"
        Me.RegisteredComputersBindingSource.DataSource = Me.DataDemonDataSet
        '
        'DataDemonDataSet
        '
        Me.DataDemonDataSet.DataSetName = "DataDemonDataSet"
        Me.DataDemonDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1209, 598)
        Me.TabControl1.TabIndex = 8
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "adilog (*.mdb) | *.mdb"
        Me.OpenFileDialog.InitialDirectory = "C:\FDCMS"
        Me.OpenFileDialog.ShowReadOnly = True
        Me.OpenFileDialog.Title = "Link to ADI"
        '
        'RegisteredComputersTableAdapter
        '
        Me.RegisteredComputersTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.AttendanceTableAdapter = Nothing
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.FireStationTableAdapter = Nothing
        Me.TableAdapterManager.IncidentAttendanceTableAdapter = Nothing
        Me.TableAdapterManager.IncidentsTableAdapter = Nothing
        Me.TableAdapterManager.RegisteredComputersTableAdapter = Me.RegisteredComputersTableAdapter
        Me.TableAdapterManager.UpdateOrder = Attendance_Demon.DataDemonDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'AdiPathLabel
        '
        AdiPathLabel.AutoSize = True
        AdiPathLabel.Location = New System.Drawing.Point(504, 479)
        AdiPathLabel.Name = "AdiPathLabel"
        AdiPathLabel.Size = New System.Drawing.Size(51, 13)
        AdiPathLabel.TabIndex = 37
        AdiPathLabel.Text = "Adi Path:"
        '
        'AdiPathTextBox
        '
        Me.AdiPathTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.RegisteredComputersBindingSource, "AdiPath", True))
        Me.AdiPathTextBox.Location = New System.Drawing.Point(561, 476)
        Me.AdiPathTextBox.Name = "AdiPathTextBox"
        Me.AdiPathTextBox.Size = New System.Drawing.Size(252, 21)
        Me.AdiPathTextBox.TabIndex = 38
        '
        'frmIncidentImporter_ADI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1233, 610)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmIncidentImporter_ADI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmIncident_Importer_ADI"
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.ImportIncidentDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RegisteredComputersBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataDemonDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OnsceneTime1 As DataGridViewTextBoxColumn
    Friend WithEvents CloseTime1 As DataGridViewTextBoxColumn
    Friend WithEvents LocalIncidentNumber1 As DataGridViewTextBoxColumn
    Friend WithEvents CallersName1 As DataGridViewTextBoxColumn
    Friend WithEvents CallersNumber1 As DataGridViewTextBoxColumn
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LogListBox As ListBox
    Friend WithEvents GetMailButton As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents IncidentListBox As ListBox
    Friend WithEvents CloseDate1 As DataGridViewTextBoxColumn
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TestConnectionButton As Button
    Friend WithEvents ImportIncidentDataGridView As DataGridView
    Friend WithEvents IncidentNumber1 As DataGridViewTextBoxColumn
    Friend WithEvents IncidentDescription1 As DataGridViewTextBoxColumn
    Friend WithEvents Post1 As DataGridViewTextBoxColumn
    Friend WithEvents StreetPrefix1 As DataGridViewTextBoxColumn
    Friend WithEvents StreetName1 As DataGridViewTextBoxColumn
    Friend WithEvents StreetType1 As DataGridViewTextBoxColumn
    Friend WithEvents StreetSuffix1 As DataGridViewTextBoxColumn
    Friend WithEvents Apt1 As DataGridViewTextBoxColumn
    Friend WithEvents Town1 As DataGridViewTextBoxColumn
    Friend WithEvents DispatchDate1 As DataGridViewTextBoxColumn
    Friend WithEvents DispatchTime1 As DataGridViewTextBoxColumn
    Friend WithEvents EnrouteDate1 As DataGridViewTextBoxColumn
    Friend WithEvents EnrouteTime1 As DataGridViewTextBoxColumn
    Friend WithEvents OnsceneDate1 As DataGridViewTextBoxColumn
    Friend WithEvents BrowseADIButton As Button
    Friend WithEvents ADI_PathComboBox As ComboBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents OpenFileDialog As OpenFileDialog
    Friend WithEvents DataDemonDataSet As DataDemonDataSet
    Friend WithEvents RegisteredComputersBindingSource As BindingSource
    Friend WithEvents RegisteredComputersTableAdapter As DataDemonDataSetTableAdapters.RegisteredComputersTableAdapter
    Friend WithEvents TableAdapterManager As DataDemonDataSetTableAdapters.TableAdapterManager
    Friend WithEvents AdiPathTextBox As TextBox
End Class
