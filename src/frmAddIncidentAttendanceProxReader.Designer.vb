<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddIncidentAttendanceProxReader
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
    Dim IncidentIDLabel1 As System.Windows.Forms.Label
    Dim IncidentNFIRSLabel1 As System.Windows.Forms.Label
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddIncidentAttendanceProxReader))
    Me.tblAlarmsDataGridView = New System.Windows.Forms.DataGridView()
    Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.AddressDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.IncidentsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.DataDemonDataSet = New Attendance_Demon.DataDemonDataSet()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.lblTimeRenaining = New System.Windows.Forms.Label()
    Me.StartButton = New System.Windows.Forms.Button()
    Me.RFIDreadTimer = New System.Windows.Forms.Timer(Me.components)
    Me.CountdownTimer = New System.Windows.Forms.Timer(Me.components)
    Me.AddMoreButton = New System.Windows.Forms.Button()
    Me.PossitionComboBox = New System.Windows.Forms.ComboBox()
    Me.ApparatusComboBox = New System.Windows.Forms.ComboBox()
    Me.lblMember = New System.Windows.Forms.Label()
    Me.MemberTextBox = New System.Windows.Forms.TextBox()
    Me.lblCardReader = New System.Windows.Forms.Label()
    Me.lblCardNumber = New System.Windows.Forms.Label()
    Me.CardNumberTextBox = New System.Windows.Forms.TextBox()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.lblTotalAttendance = New System.Windows.Forms.Label()
    Me.lblApparatus = New System.Windows.Forms.Label()
    Me.lblDuty = New System.Windows.Forms.Label()
    Me.CloseButton = New System.Windows.Forms.Button()
    Me.lblPIN = New System.Windows.Forms.Label()
    Me.IncidentIDTextBox = New System.Windows.Forms.TextBox()
    Me.IncidentNFIRSTextBox = New System.Windows.Forms.TextBox()
    Me.IncidentsTableAdapter1 = New Attendance_Demon.DataDemonDataSetTableAdapters.IncidentsTableAdapter()
    Me.TableAdapterManager1 = New Attendance_Demon.DataDemonDataSetTableAdapters.TableAdapterManager()
    Me.IncidentAttendanceBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.IncidentAttendanceTableAdapter1 = New Attendance_Demon.DataDemonDataSetTableAdapters.IncidentAttendanceTableAdapter()
    Me.ImportButton = New System.Windows.Forms.Button()
    IncidentIDLabel1 = New System.Windows.Forms.Label()
    IncidentNFIRSLabel1 = New System.Windows.Forms.Label()
    CType(Me.tblAlarmsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IncidentsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataDemonDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IncidentAttendanceBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'IncidentIDLabel1
    '
    IncidentIDLabel1.AutoSize = True
    IncidentIDLabel1.Location = New System.Drawing.Point(1062, 384)
    IncidentIDLabel1.Name = "IncidentIDLabel1"
    IncidentIDLabel1.Size = New System.Drawing.Size(112, 23)
    IncidentIDLabel1.TabIndex = 503
    IncidentIDLabel1.Text = "Incident ID:"
    '
    'IncidentNFIRSLabel1
    '
    IncidentNFIRSLabel1.AutoSize = True
    IncidentNFIRSLabel1.Location = New System.Drawing.Point(1029, 420)
    IncidentNFIRSLabel1.Name = "IncidentNFIRSLabel1"
    IncidentNFIRSLabel1.Size = New System.Drawing.Size(145, 23)
    IncidentNFIRSLabel1.TabIndex = 504
    IncidentNFIRSLabel1.Text = "Incident NFIRS:"
    '
    'tblAlarmsDataGridView
    '
    Me.tblAlarmsDataGridView.AllowUserToAddRows = False
    Me.tblAlarmsDataGridView.AllowUserToDeleteRows = False
    Me.tblAlarmsDataGridView.AllowUserToResizeColumns = False
    Me.tblAlarmsDataGridView.AllowUserToResizeRows = False
    Me.tblAlarmsDataGridView.AutoGenerateColumns = False
    Me.tblAlarmsDataGridView.BackgroundColor = System.Drawing.SystemColors.Window
    Me.tblAlarmsDataGridView.ColumnHeadersHeight = 30
    Me.tblAlarmsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    Me.tblAlarmsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.AddressDataGridViewTextBoxColumn, Me.DataGridViewTextBoxColumn1})
    Me.tblAlarmsDataGridView.DataSource = Me.IncidentsBindingSource
    Me.tblAlarmsDataGridView.Location = New System.Drawing.Point(21, 57)
    Me.tblAlarmsDataGridView.Margin = New System.Windows.Forms.Padding(4)
    Me.tblAlarmsDataGridView.MultiSelect = False
    Me.tblAlarmsDataGridView.Name = "tblAlarmsDataGridView"
    Me.tblAlarmsDataGridView.ReadOnly = True
    Me.tblAlarmsDataGridView.RowHeadersVisible = False
    Me.tblAlarmsDataGridView.RowHeadersWidth = 20
    Me.tblAlarmsDataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.tblAlarmsDataGridView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.tblAlarmsDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.tblAlarmsDataGridView.Size = New System.Drawing.Size(974, 280)
    Me.tblAlarmsDataGridView.TabIndex = 0
    '
    'DataGridViewTextBoxColumn2
    '
    Me.DataGridViewTextBoxColumn2.DataPropertyName = "DispatchDateNFIRS"
    Me.DataGridViewTextBoxColumn2.HeaderText = "Date"
    Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
    Me.DataGridViewTextBoxColumn2.ReadOnly = True
    Me.DataGridViewTextBoxColumn2.Width = 120
    '
    'DataGridViewTextBoxColumn3
    '
    Me.DataGridViewTextBoxColumn3.DataPropertyName = "DispatchTimeNFIRS"
    Me.DataGridViewTextBoxColumn3.HeaderText = "Time"
    Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
    Me.DataGridViewTextBoxColumn3.ReadOnly = True
    '
    'AddressDataGridViewTextBoxColumn
    '
    Me.AddressDataGridViewTextBoxColumn.DataPropertyName = "Address"
    Me.AddressDataGridViewTextBoxColumn.HeaderText = "Address"
    Me.AddressDataGridViewTextBoxColumn.Name = "AddressDataGridViewTextBoxColumn"
    Me.AddressDataGridViewTextBoxColumn.ReadOnly = True
    Me.AddressDataGridViewTextBoxColumn.Width = 300
    '
    'DataGridViewTextBoxColumn1
    '
    Me.DataGridViewTextBoxColumn1.DataPropertyName = "IncidentDescription"
    Me.DataGridViewTextBoxColumn1.HeaderText = "Description"
    Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
    Me.DataGridViewTextBoxColumn1.ReadOnly = True
    Me.DataGridViewTextBoxColumn1.Width = 450
    '
    'IncidentsBindingSource
    '
    Me.IncidentsBindingSource.DataMember = "Incidents"
    Me.IncidentsBindingSource.DataSource = Me.DataDemonDataSet
    '
    'DataDemonDataSet
    '
    Me.DataDemonDataSet.DataSetName = "DataDemonDataSet"
    Me.DataDemonDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(389, 20)
    Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(189, 33)
    Me.Label1.TabIndex = 465
    Me.Label1.Text = "Select Incident"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(1052, 158)
    Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(207, 33)
    Me.Label3.TabIndex = 467
    Me.Label3.Text = "Time Remaining"
    '
    'lblTimeRenaining
    '
    Me.lblTimeRenaining.AutoSize = True
    Me.lblTimeRenaining.Font = New System.Drawing.Font("Tahoma", 72.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTimeRenaining.Location = New System.Drawing.Point(1012, 42)
    Me.lblTimeRenaining.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblTimeRenaining.Name = "lblTimeRenaining"
    Me.lblTimeRenaining.Size = New System.Drawing.Size(292, 116)
    Me.lblTimeRenaining.TabIndex = 466
    Me.lblTimeRenaining.Text = "00:00"
    '
    'StartButton
    '
    Me.StartButton.BackColor = System.Drawing.Color.Lime
    Me.StartButton.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.StartButton.Location = New System.Drawing.Point(1058, 195)
    Me.StartButton.Margin = New System.Windows.Forms.Padding(4)
    Me.StartButton.Name = "StartButton"
    Me.StartButton.Size = New System.Drawing.Size(201, 47)
    Me.StartButton.TabIndex = 468
    Me.StartButton.Text = "Start"
    Me.StartButton.UseVisualStyleBackColor = False
    '
    'RFIDreadTimer
    '
    Me.RFIDreadTimer.Interval = 250
    '
    'CountdownTimer
    '
    Me.CountdownTimer.Interval = 1000
    '
    'AddMoreButton
    '
    Me.AddMoreButton.BackColor = System.Drawing.Color.Lime
    Me.AddMoreButton.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.AddMoreButton.Location = New System.Drawing.Point(290, 607)
    Me.AddMoreButton.Name = "AddMoreButton"
    Me.AddMoreButton.Size = New System.Drawing.Size(429, 47)
    Me.AddMoreButton.TabIndex = 3
    Me.AddMoreButton.Text = "Save  Member Attendance"
    Me.AddMoreButton.UseVisualStyleBackColor = False
    Me.AddMoreButton.Visible = False
    '
    'PossitionComboBox
    '
    Me.PossitionComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.PossitionComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.PossitionComboBox.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.PossitionComboBox.FormattingEnabled = True
    Me.PossitionComboBox.Location = New System.Drawing.Point(290, 560)
    Me.PossitionComboBox.Name = "PossitionComboBox"
    Me.PossitionComboBox.Size = New System.Drawing.Size(429, 41)
    Me.PossitionComboBox.TabIndex = 2
    Me.PossitionComboBox.Visible = False
    '
    'ApparatusComboBox
    '
    Me.ApparatusComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.ApparatusComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.ApparatusComboBox.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ApparatusComboBox.FormattingEnabled = True
    Me.ApparatusComboBox.Location = New System.Drawing.Point(290, 513)
    Me.ApparatusComboBox.Name = "ApparatusComboBox"
    Me.ApparatusComboBox.Size = New System.Drawing.Size(429, 41)
    Me.ApparatusComboBox.TabIndex = 1
    Me.ApparatusComboBox.Visible = False
    '
    'lblMember
    '
    Me.lblMember.AutoSize = True
    Me.lblMember.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMember.Location = New System.Drawing.Point(162, 470)
    Me.lblMember.Name = "lblMember"
    Me.lblMember.Size = New System.Drawing.Size(122, 33)
    Me.lblMember.TabIndex = 478
    Me.lblMember.Text = "Member:"
    Me.lblMember.Visible = False
    '
    'MemberTextBox
    '
    Me.MemberTextBox.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.MemberTextBox.Location = New System.Drawing.Point(290, 467)
    Me.MemberTextBox.Name = "MemberTextBox"
    Me.MemberTextBox.ReadOnly = True
    Me.MemberTextBox.Size = New System.Drawing.Size(429, 40)
    Me.MemberTextBox.TabIndex = 477
    Me.MemberTextBox.TabStop = False
    Me.MemberTextBox.Visible = False
    '
    'lblCardReader
    '
    Me.lblCardReader.AutoSize = True
    Me.lblCardReader.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCardReader.Location = New System.Drawing.Point(357, 375)
    Me.lblCardReader.Name = "lblCardReader"
    Me.lblCardReader.Size = New System.Drawing.Size(282, 33)
    Me.lblCardReader.TabIndex = 476
    Me.lblCardReader.Text = "Swipe card or fob now"
    Me.lblCardReader.Visible = False
    '
    'lblCardNumber
    '
    Me.lblCardNumber.AutoSize = True
    Me.lblCardNumber.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCardNumber.Location = New System.Drawing.Point(101, 424)
    Me.lblCardNumber.Name = "lblCardNumber"
    Me.lblCardNumber.Size = New System.Drawing.Size(183, 33)
    Me.lblCardNumber.TabIndex = 475
    Me.lblCardNumber.Text = "Card Number:"
    Me.lblCardNumber.Visible = False
    '
    'CardNumberTextBox
    '
    Me.CardNumberTextBox.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CardNumberTextBox.Location = New System.Drawing.Point(290, 421)
    Me.CardNumberTextBox.Name = "CardNumberTextBox"
    Me.CardNumberTextBox.Size = New System.Drawing.Size(429, 40)
    Me.CardNumberTextBox.TabIndex = 474
    Me.CardNumberTextBox.TabStop = False
    Me.CardNumberTextBox.Visible = False
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(1033, 357)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(247, 212)
    Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.PictureBox1.TabIndex = 490
    Me.PictureBox1.TabStop = False
    '
    'lblTotalAttendance
    '
    Me.lblTotalAttendance.AutoSize = True
    Me.lblTotalAttendance.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTotalAttendance.Location = New System.Drawing.Point(1023, 572)
    Me.lblTotalAttendance.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblTotalAttendance.Name = "lblTotalAttendance"
    Me.lblTotalAttendance.Size = New System.Drawing.Size(257, 33)
    Me.lblTotalAttendance.TabIndex = 495
    Me.lblTotalAttendance.Text = "Total Attendance:  0"
    '
    'lblApparatus
    '
    Me.lblApparatus.AutoSize = True
    Me.lblApparatus.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblApparatus.Location = New System.Drawing.Point(139, 516)
    Me.lblApparatus.Name = "lblApparatus"
    Me.lblApparatus.Size = New System.Drawing.Size(145, 33)
    Me.lblApparatus.TabIndex = 496
    Me.lblApparatus.Text = "Apparatus:"
    Me.lblApparatus.Visible = False
    '
    'lblDuty
    '
    Me.lblDuty.AutoSize = True
    Me.lblDuty.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblDuty.Location = New System.Drawing.Point(204, 563)
    Me.lblDuty.Name = "lblDuty"
    Me.lblDuty.Size = New System.Drawing.Size(80, 33)
    Me.lblDuty.TabIndex = 497
    Me.lblDuty.Text = "Duty:"
    Me.lblDuty.Visible = False
    '
    'CloseButton
    '
    Me.CloseButton.BackColor = System.Drawing.Color.Red
    Me.CloseButton.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CloseButton.ForeColor = System.Drawing.Color.White
    Me.CloseButton.Location = New System.Drawing.Point(1058, 609)
    Me.CloseButton.Margin = New System.Windows.Forms.Padding(4)
    Me.CloseButton.Name = "CloseButton"
    Me.CloseButton.Size = New System.Drawing.Size(211, 47)
    Me.CloseButton.TabIndex = 498
    Me.CloseButton.Text = "Close"
    Me.CloseButton.UseVisualStyleBackColor = False
    '
    'lblPIN
    '
    Me.lblPIN.AutoSize = True
    Me.lblPIN.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPIN.Location = New System.Drawing.Point(357, 375)
    Me.lblPIN.Name = "lblPIN"
    Me.lblPIN.Size = New System.Drawing.Size(187, 33)
    Me.lblPIN.TabIndex = 476
    Me.lblPIN.Text = "Enter PIN now"
    Me.lblPIN.Visible = False
    '
    'IncidentIDTextBox
    '
    Me.IncidentIDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IncidentsBindingSource, "IncidentID", True))
    Me.IncidentIDTextBox.Location = New System.Drawing.Point(1180, 381)
    Me.IncidentIDTextBox.Name = "IncidentIDTextBox"
    Me.IncidentIDTextBox.Size = New System.Drawing.Size(100, 30)
    Me.IncidentIDTextBox.TabIndex = 504
    '
    'IncidentNFIRSTextBox
    '
    Me.IncidentNFIRSTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IncidentsBindingSource, "IncidentNFIRS", True))
    Me.IncidentNFIRSTextBox.Location = New System.Drawing.Point(1180, 417)
    Me.IncidentNFIRSTextBox.Name = "IncidentNFIRSTextBox"
    Me.IncidentNFIRSTextBox.Size = New System.Drawing.Size(100, 30)
    Me.IncidentNFIRSTextBox.TabIndex = 505
    '
    'IncidentsTableAdapter1
    '
    Me.IncidentsTableAdapter1.ClearBeforeFill = True
    '
    'TableAdapterManager1
    '
    Me.TableAdapterManager1.AttendanceTableAdapter = Nothing
    Me.TableAdapterManager1.BackupDataSetBeforeUpdate = False
    Me.TableAdapterManager1.FireStationTableAdapter = Nothing
    Me.TableAdapterManager1.IncidentAttendanceTableAdapter = Nothing
    Me.TableAdapterManager1.IncidentsTableAdapter = Me.IncidentsTableAdapter1
    Me.TableAdapterManager1.RegisteredComputersTableAdapter = Nothing
    Me.TableAdapterManager1.UpdateOrder = Attendance_Demon.DataDemonDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
    '
    'IncidentAttendanceBindingSource
    '
    Me.IncidentAttendanceBindingSource.DataMember = "IncidentAttendance"
    Me.IncidentAttendanceBindingSource.DataSource = Me.DataDemonDataSet
    '
    'IncidentAttendanceTableAdapter1
    '
    Me.IncidentAttendanceTableAdapter1.ClearBeforeFill = True
    '
    'ImportButton
    '
    Me.ImportButton.BackColor = System.Drawing.Color.Lime
    Me.ImportButton.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ImportButton.Location = New System.Drawing.Point(1058, 266)
    Me.ImportButton.Margin = New System.Windows.Forms.Padding(4)
    Me.ImportButton.Name = "ImportButton"
    Me.ImportButton.Size = New System.Drawing.Size(201, 47)
    Me.ImportButton.TabIndex = 506
    Me.ImportButton.Text = "Import"
    Me.ImportButton.UseVisualStyleBackColor = False
    Me.ImportButton.Visible = False
    '
    'frmAddIncidentAttendanceProxReader
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 23.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoScroll = True
    Me.BackColor = System.Drawing.Color.SkyBlue
    Me.ClientSize = New System.Drawing.Size(1317, 694)
    Me.Controls.Add(Me.ImportButton)
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(IncidentNFIRSLabel1)
    Me.Controls.Add(Me.IncidentNFIRSTextBox)
    Me.Controls.Add(IncidentIDLabel1)
    Me.Controls.Add(Me.IncidentIDTextBox)
    Me.Controls.Add(Me.CloseButton)
    Me.Controls.Add(Me.lblDuty)
    Me.Controls.Add(Me.lblApparatus)
    Me.Controls.Add(Me.lblTotalAttendance)
    Me.Controls.Add(Me.AddMoreButton)
    Me.Controls.Add(Me.PossitionComboBox)
    Me.Controls.Add(Me.ApparatusComboBox)
    Me.Controls.Add(Me.lblMember)
    Me.Controls.Add(Me.MemberTextBox)
    Me.Controls.Add(Me.lblPIN)
    Me.Controls.Add(Me.lblCardReader)
    Me.Controls.Add(Me.lblCardNumber)
    Me.Controls.Add(Me.CardNumberTextBox)
    Me.Controls.Add(Me.StartButton)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.lblTimeRenaining)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.tblAlarmsDataGridView)
    Me.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
    Me.MinimizeBox = False
    Me.Name = "frmAddIncidentAttendanceProxReader"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Incident Attendance"
    CType(Me.tblAlarmsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.IncidentsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataDemonDataSet, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.IncidentAttendanceBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents tblAlarmsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTimeRenaining As System.Windows.Forms.Label
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents RFIDreadTimer As System.Windows.Forms.Timer
    Friend WithEvents CountdownTimer As System.Windows.Forms.Timer
    Friend WithEvents AddMoreButton As Button
    Friend WithEvents PossitionComboBox As ComboBox
    Friend WithEvents ApparatusComboBox As ComboBox
    Friend WithEvents lblMember As Label
    Friend WithEvents MemberTextBox As TextBox
    Friend WithEvents lblCardReader As Label
    Friend WithEvents lblCardNumber As Label
    Friend WithEvents CardNumberTextBox As TextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblTotalAttendance As Label
    Friend WithEvents lblApparatus As Label
    Friend WithEvents lblDuty As Label
    Friend WithEvents CloseButton As Button
    Friend WithEvents lblPIN As Label
    Friend WithEvents DispatchDateNFIRSDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DispatchTimeNFIRSDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents IncidentDescriptionDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents LocNumberPostDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents LocStreetNameDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents LocStreetTypeDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DataDemonDataSet As DataDemonDataSet
    Friend WithEvents IncidentsBindingSource As BindingSource
    Friend WithEvents IncidentsTableAdapter1 As DataDemonDataSetTableAdapters.IncidentsTableAdapter
    Friend WithEvents TableAdapterManager1 As DataDemonDataSetTableAdapters.TableAdapterManager
    Friend WithEvents IncidentIDTextBox As TextBox
    Friend WithEvents IncidentNFIRSTextBox As TextBox
    Friend WithEvents IncidentAttendanceBindingSource As BindingSource
    Friend WithEvents IncidentAttendanceTableAdapter1 As DataDemonDataSetTableAdapters.IncidentAttendanceTableAdapter
    Friend WithEvents ImportButton As Button
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents AddressDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
End Class
