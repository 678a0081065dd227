<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOnondaga_Importer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Label14 As System.Windows.Forms.Label
        Dim Label15 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOnondaga_Importer))
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PasswordTextBox2 = New System.Windows.Forms.TextBox()
        Me.TblFireStationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UserextBox = New System.Windows.Forms.TextBox()
        Me.PortNumber = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PopServerNameTextBox = New System.Windows.Forms.TextBox()
        Me.ApparatusTextBox2 = New System.Windows.Forms.TextBox()
        Me.FireOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.FromTextBox = New System.Windows.Forms.TextBox()
        Me.SubjectFilterTextBox = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.RawIncidentListBox = New System.Windows.Forms.ListBox()
        Me.Fire_OffsetNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.UserNameTextBox = New System.Windows.Forms.TextBox()
        Me.popPortNumber = New System.Windows.Forms.NumericUpDown()
        Me.EMS_OffsetNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.IncidentListBox = New System.Windows.Forms.ListBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PopHostTextBox = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ApparatusTextBox = New System.Windows.Forms.TextBox()
        Me.AcceptEmailFromTextBox = New System.Windows.Forms.TextBox()
        Me.SubjectLineFilterTextBox = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LogListBox = New System.Windows.Forms.ListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.InboxCountTextBox = New System.Windows.Forms.TextBox()
        Me.UnknowSenderCountTextBox = New System.Windows.Forms.TextBox()
        Me.GetMailButton = New System.Windows.Forms.Button()
        Me.NumberOfProcessedTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.FireStationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataDemonDataSet = New Attendance_Demon.DataDemonDataSet()
        Me.FireStationTableAdapter = New Attendance_Demon.DataDemonDataSetTableAdapters.FireStationTableAdapter()
        Label14 = New System.Windows.Forms.Label()
        Label15 = New System.Windows.Forms.Label()
        Me.TabPage2.SuspendLayout()
        CType(Me.TblFireStationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PortNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FireOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fire_OffsetNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popPortNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EMS_OffsetNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        CType(Me.FireStationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Location = New System.Drawing.Point(703, 492)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(94, 16)
        Label14.TabIndex = 131
        Label14.Text = "Apparatus List:"
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Location = New System.Drawing.Point(874, 415)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(96, 16)
        Label15.TabIndex = 129
        Label15.Text = "Incident Offset:"
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.PasswordTextBox2)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.UserextBox)
        Me.TabPage2.Controls.Add(Me.PortNumber)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.PopServerNameTextBox)
        Me.TabPage2.Controls.Add(Label14)
        Me.TabPage2.Controls.Add(Me.ApparatusTextBox2)
        Me.TabPage2.Controls.Add(Label15)
        Me.TabPage2.Controls.Add(Me.FireOffset)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.FromTextBox)
        Me.TabPage2.Controls.Add(Me.SubjectFilterTextBox)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.RawIncidentListBox)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Size = New System.Drawing.Size(1295, 574)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Setup"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(902, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 141
        Me.Label6.Text = "Password :"
        '
        'PasswordTextBox2
        '
        Me.PasswordTextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopPassword", True))
        Me.PasswordTextBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordTextBox2.Location = New System.Drawing.Point(993, 102)
        Me.PasswordTextBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PasswordTextBox2.Name = "PasswordTextBox2"
        Me.PasswordTextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox2.ReadOnly = True
        Me.PasswordTextBox2.Size = New System.Drawing.Size(262, 23)
        Me.PasswordTextBox2.TabIndex = 140
        '
        'TblFireStationBindingSource
        '
        Me.TblFireStationBindingSource.DataMember = "tblFireStation"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(866, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 16)
        Me.Label7.TabIndex = 142
        Me.Label7.Text = "E-mail Address :"
        '
        'UserextBox
        '
        Me.UserextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopEmailAddress", True))
        Me.UserextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserextBox.Location = New System.Drawing.Point(993, 66)
        Me.UserextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UserextBox.Name = "UserextBox"
        Me.UserextBox.ReadOnly = True
        Me.UserextBox.Size = New System.Drawing.Size(262, 23)
        Me.UserextBox.TabIndex = 139
        '
        'PortNumber
        '
        Me.PortNumber.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "popPortNumber", True))
        Me.PortNumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PortNumber.Location = New System.Drawing.Point(993, 139)
        Me.PortNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PortNumber.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.PortNumber.Name = "PortNumber"
        Me.PortNumber.ReadOnly = True
        Me.PortNumber.Size = New System.Drawing.Size(59, 23)
        Me.PortNumber.TabIndex = 134
        Me.PortNumber.Value = New Decimal(New Integer() {110, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(1059, 142)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(158, 16)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Default = 110   TSL = 995"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(842, 142)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(123, 16)
        Me.Label12.TabIndex = 137
        Me.Label12.Text = "POP Incoming Port :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(798, 34)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(161, 16)
        Me.Label13.TabIndex = 135
        Me.Label13.Text = "POP Incoming Mail Server:"
        '
        'PopServerNameTextBox
        '
        Me.PopServerNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopServerName", True))
        Me.PopServerNameTextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PopServerNameTextBox.Location = New System.Drawing.Point(993, 31)
        Me.PopServerNameTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PopServerNameTextBox.Name = "PopServerNameTextBox"
        Me.PopServerNameTextBox.ReadOnly = True
        Me.PopServerNameTextBox.Size = New System.Drawing.Size(262, 23)
        Me.PopServerNameTextBox.TabIndex = 133
        '
        'ApparatusTextBox2
        '
        Me.ApparatusTextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "ApparatusList", True))
        Me.ApparatusTextBox2.Location = New System.Drawing.Point(820, 489)
        Me.ApparatusTextBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ApparatusTextBox2.Name = "ApparatusTextBox2"
        Me.ApparatusTextBox2.Size = New System.Drawing.Size(434, 23)
        Me.ApparatusTextBox2.TabIndex = 132
        '
        'FireOffset
        '
        Me.FireOffset.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "Fire Offset", True))
        Me.FireOffset.Location = New System.Drawing.Point(993, 412)
        Me.FireOffset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FireOffset.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.FireOffset.Minimum = New Decimal(New Integer() {99, 0, 0, -2147483648})
        Me.FireOffset.Name = "FireOffset"
        Me.FireOffset.ReadOnly = True
        Me.FireOffset.Size = New System.Drawing.Size(90, 23)
        Me.FireOffset.TabIndex = 130
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(821, 521)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(141, 12)
        Me.Label16.TabIndex = 128
        Me.Label16.Text = "Example:  46T5,46E1,46E2,46R7"
        '
        'FromTextBox
        '
        Me.FromTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "popEmailFilter", True))
        Me.FromTextBox.Location = New System.Drawing.Point(993, 337)
        Me.FromTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FromTextBox.Name = "FromTextBox"
        Me.FromTextBox.ReadOnly = True
        Me.FromTextBox.Size = New System.Drawing.Size(262, 23)
        Me.FromTextBox.TabIndex = 124
        '
        'SubjectFilterTextBox
        '
        Me.SubjectFilterTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "popSubjectFilter", True))
        Me.SubjectFilterTextBox.Location = New System.Drawing.Point(993, 377)
        Me.SubjectFilterTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SubjectFilterTextBox.Name = "SubjectFilterTextBox"
        Me.SubjectFilterTextBox.ReadOnly = True
        Me.SubjectFilterTextBox.Size = New System.Drawing.Size(262, 23)
        Me.SubjectFilterTextBox.TabIndex = 125
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(817, 341)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(145, 16)
        Me.Label17.TabIndex = 126
        Me.Label17.Text = "Only accept email from:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(857, 380)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 16)
        Me.Label18.TabIndex = 127
        Me.Label18.Text = "Subject line filter:"
        '
        'RawIncidentListBox
        '
        Me.RawIncidentListBox.FormattingEnabled = True
        Me.RawIncidentListBox.HorizontalScrollbar = True
        Me.RawIncidentListBox.ItemHeight = 16
        Me.RawIncidentListBox.Location = New System.Drawing.Point(17, 70)
        Me.RawIncidentListBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RawIncidentListBox.Name = "RawIncidentListBox"
        Me.RawIncidentListBox.Size = New System.Drawing.Size(642, 468)
        Me.RawIncidentListBox.TabIndex = 37
        Me.RawIncidentListBox.TabStop = False
        '
        'Fire_OffsetNumericUpDown
        '
        Me.Fire_OffsetNumericUpDown.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "Fire Offset", True))
        Me.Fire_OffsetNumericUpDown.Location = New System.Drawing.Point(577, 287)
        Me.Fire_OffsetNumericUpDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Fire_OffsetNumericUpDown.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.Fire_OffsetNumericUpDown.Name = "Fire_OffsetNumericUpDown"
        Me.Fire_OffsetNumericUpDown.Size = New System.Drawing.Size(78, 23)
        Me.Fire_OffsetNumericUpDown.TabIndex = 124
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(476, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 15)
        Me.Label2.TabIndex = 123
        Me.Label2.Text = "Incident Import Log"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 15)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "Progress Log"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopPassword", True))
        Me.PasswordTextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordTextBox.Location = New System.Drawing.Point(577, 139)
        Me.PasswordTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.ReadOnly = True
        Me.PasswordTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PasswordTextBox.Size = New System.Drawing.Size(262, 23)
        Me.PasswordTextBox.TabIndex = 121
        '
        'UserNameTextBox
        '
        Me.UserNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopEmailAddress", True))
        Me.UserNameTextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNameTextBox.Location = New System.Drawing.Point(577, 103)
        Me.UserNameTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UserNameTextBox.Name = "UserNameTextBox"
        Me.UserNameTextBox.ReadOnly = True
        Me.UserNameTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UserNameTextBox.Size = New System.Drawing.Size(262, 23)
        Me.UserNameTextBox.TabIndex = 120
        '
        'popPortNumber
        '
        Me.popPortNumber.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "popPortNumber", True))
        Me.popPortNumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.popPortNumber.Location = New System.Drawing.Point(577, 176)
        Me.popPortNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.popPortNumber.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.popPortNumber.Name = "popPortNumber"
        Me.popPortNumber.ReadOnly = True
        Me.popPortNumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.popPortNumber.Size = New System.Drawing.Size(78, 23)
        Me.popPortNumber.TabIndex = 115
        Me.popPortNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.popPortNumber.Value = New Decimal(New Integer() {110, 0, 0, 0})
        '
        'EMS_OffsetNumericUpDown
        '
        Me.EMS_OffsetNumericUpDown.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "EMS Offset", True))
        Me.EMS_OffsetNumericUpDown.Location = New System.Drawing.Point(577, 324)
        Me.EMS_OffsetNumericUpDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.EMS_OffsetNumericUpDown.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.EMS_OffsetNumericUpDown.Name = "EMS_OffsetNumericUpDown"
        Me.EMS_OffsetNumericUpDown.Size = New System.Drawing.Size(78, 23)
        Me.EMS_OffsetNumericUpDown.TabIndex = 125
        '
        'IncidentListBox
        '
        Me.IncidentListBox.FormattingEnabled = True
        Me.IncidentListBox.HorizontalScrollbar = True
        Me.IncidentListBox.ItemHeight = 16
        Me.IncidentListBox.Location = New System.Drawing.Point(479, 41)
        Me.IncidentListBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.IncidentListBox.Name = "IncidentListBox"
        Me.IncidentListBox.Size = New System.Drawing.Size(462, 484)
        Me.IncidentListBox.TabIndex = 14
        Me.IncidentListBox.TabStop = False
        '
        'PopHostTextBox
        '
        Me.PopHostTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopServerName", True))
        Me.PopHostTextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PopHostTextBox.Location = New System.Drawing.Point(577, 68)
        Me.PopHostTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PopHostTextBox.Name = "PopHostTextBox"
        Me.PopHostTextBox.ReadOnly = True
        Me.PopHostTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PopHostTextBox.Size = New System.Drawing.Size(262, 23)
        Me.PopHostTextBox.TabIndex = 114
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage1.Controls.Add(Me.IncidentListBox)
        Me.TabPage1.Controls.Add(Me.EMS_OffsetNumericUpDown)
        Me.TabPage1.Controls.Add(Me.Fire_OffsetNumericUpDown)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.PasswordTextBox)
        Me.TabPage1.Controls.Add(Me.UserNameTextBox)
        Me.TabPage1.Controls.Add(Me.popPortNumber)
        Me.TabPage1.Controls.Add(Me.PopHostTextBox)
        Me.TabPage1.Controls.Add(Me.ApparatusTextBox)
        Me.TabPage1.Controls.Add(Me.AcceptEmailFromTextBox)
        Me.TabPage1.Controls.Add(Me.SubjectLineFilterTextBox)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.LogListBox)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.InboxCountTextBox)
        Me.TabPage1.Controls.Add(Me.UnknowSenderCountTextBox)
        Me.TabPage1.Controls.Add(Me.GetMailButton)
        Me.TabPage1.Controls.Add(Me.NumberOfProcessedTextBox)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Size = New System.Drawing.Size(1295, 574)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Inport Incidents"
        '
        'ApparatusTextBox
        '
        Me.ApparatusTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "ApparatusList", True))
        Me.ApparatusTextBox.Location = New System.Drawing.Point(577, 359)
        Me.ApparatusTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ApparatusTextBox.Name = "ApparatusTextBox"
        Me.ApparatusTextBox.ReadOnly = True
        Me.ApparatusTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ApparatusTextBox.Size = New System.Drawing.Size(262, 23)
        Me.ApparatusTextBox.TabIndex = 113
        '
        'AcceptEmailFromTextBox
        '
        Me.AcceptEmailFromTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "popEmailFilter", True))
        Me.AcceptEmailFromTextBox.Location = New System.Drawing.Point(577, 212)
        Me.AcceptEmailFromTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AcceptEmailFromTextBox.Name = "AcceptEmailFromTextBox"
        Me.AcceptEmailFromTextBox.ReadOnly = True
        Me.AcceptEmailFromTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.AcceptEmailFromTextBox.Size = New System.Drawing.Size(262, 23)
        Me.AcceptEmailFromTextBox.TabIndex = 105
        '
        'SubjectLineFilterTextBox
        '
        Me.SubjectLineFilterTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "popSubjectFilter", True))
        Me.SubjectLineFilterTextBox.Location = New System.Drawing.Point(577, 251)
        Me.SubjectLineFilterTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SubjectLineFilterTextBox.Name = "SubjectLineFilterTextBox"
        Me.SubjectLineFilterTextBox.ReadOnly = True
        Me.SubjectLineFilterTextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SubjectLineFilterTextBox.Size = New System.Drawing.Size(262, 23)
        Me.SubjectLineFilterTextBox.TabIndex = 106
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(1016, 314)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(259, 149)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 82
        Me.PictureBox2.TabStop = False
        '
        'LogListBox
        '
        Me.LogListBox.FormattingEnabled = True
        Me.LogListBox.HorizontalScrollbar = True
        Me.LogListBox.ItemHeight = 16
        Me.LogListBox.Location = New System.Drawing.Point(20, 41)
        Me.LogListBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LogListBox.Name = "LogListBox"
        Me.LogListBox.Size = New System.Drawing.Size(438, 484)
        Me.LogListBox.TabIndex = 13
        Me.LogListBox.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1013, 223)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(154, 16)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Number of deleted email:"
        '
        'InboxCountTextBox
        '
        Me.InboxCountTextBox.Location = New System.Drawing.Point(1196, 155)
        Me.InboxCountTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.InboxCountTextBox.Name = "InboxCountTextBox"
        Me.InboxCountTextBox.Size = New System.Drawing.Size(79, 23)
        Me.InboxCountTextBox.TabIndex = 30
        Me.InboxCountTextBox.TabStop = False
        Me.InboxCountTextBox.Text = "0"
        '
        'UnknowSenderCountTextBox
        '
        Me.UnknowSenderCountTextBox.Location = New System.Drawing.Point(1196, 219)
        Me.UnknowSenderCountTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UnknowSenderCountTextBox.Name = "UnknowSenderCountTextBox"
        Me.UnknowSenderCountTextBox.Size = New System.Drawing.Size(79, 23)
        Me.UnknowSenderCountTextBox.TabIndex = 34
        Me.UnknowSenderCountTextBox.TabStop = False
        Me.UnknowSenderCountTextBox.Text = "0"
        '
        'GetMailButton
        '
        Me.GetMailButton.BackColor = System.Drawing.Color.Lime
        Me.GetMailButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetMailButton.Location = New System.Drawing.Point(1016, 41)
        Me.GetMailButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GetMailButton.Name = "GetMailButton"
        Me.GetMailButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetMailButton.Size = New System.Drawing.Size(259, 32)
        Me.GetMailButton.TabIndex = 15
        Me.GetMailButton.Text = "&Import Incidents"
        Me.GetMailButton.UseVisualStyleBackColor = False
        '
        'NumberOfProcessedTextBox
        '
        Me.NumberOfProcessedTextBox.Location = New System.Drawing.Point(1196, 187)
        Me.NumberOfProcessedTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NumberOfProcessedTextBox.Name = "NumberOfProcessedTextBox"
        Me.NumberOfProcessedTextBox.Size = New System.Drawing.Size(79, 23)
        Me.NumberOfProcessedTextBox.TabIndex = 31
        Me.NumberOfProcessedTextBox.TabStop = False
        Me.NumberOfProcessedTextBox.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(978, 159)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 16)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Number of unproccesed email:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1013, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(155, 16)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Number proccesed email:"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(-3, 23)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1303, 603)
        Me.TabControl1.TabIndex = 39
        '
        'FireStationBindingSource
        '
        Me.FireStationBindingSource.DataMember = "FireStation"
        Me.FireStationBindingSource.DataSource = Me.DataDemonDataSet
        '
        'frmOnondaga_Importer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1300, 651)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmOnondaga_Importer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Onondaga Importer"
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.TblFireStationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PortNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FireOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fire_OffsetNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popPortNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EMS_OffsetNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        CType(Me.FireStationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Label6 As Label
    Friend WithEvents PasswordTextBox2 As TextBox
    Friend WithEvents TblFireStationBindingSource As BindingSource
    Friend WithEvents Label7 As Label
    Friend WithEvents UserextBox As TextBox
    Friend WithEvents PortNumber As NumericUpDown
    Friend WithEvents Label9 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents PopServerNameTextBox As TextBox
    Friend WithEvents ApparatusTextBox2 As TextBox
    Friend WithEvents FireOffset As NumericUpDown
    Friend WithEvents Label16 As Label
    Friend WithEvents FromTextBox As TextBox
    Friend WithEvents SubjectFilterTextBox As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents RawIncidentListBox As ListBox
    Friend WithEvents Fire_OffsetNumericUpDown As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents PasswordTextBox As TextBox
    Friend WithEvents UserNameTextBox As TextBox
    Friend WithEvents popPortNumber As NumericUpDown
    Friend WithEvents EMS_OffsetNumericUpDown As NumericUpDown
    Friend WithEvents IncidentListBox As ListBox
    Friend WithEvents PopHostTextBox As TextBox
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents ApparatusTextBox As TextBox
    Friend WithEvents AcceptEmailFromTextBox As TextBox
    Friend WithEvents SubjectLineFilterTextBox As TextBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents LogListBox As ListBox
    Friend WithEvents Label8 As Label
    Friend WithEvents InboxCountTextBox As TextBox
    Friend WithEvents UnknowSenderCountTextBox As TextBox
    Friend WithEvents GetMailButton As Button
    Friend WithEvents NumberOfProcessedTextBox As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents FireStationBindingSource As BindingSource
    Friend WithEvents DataDemonDataSet As Attendance_Demon.DataDemonDataSet
    Friend WithEvents FireStationTableAdapter As Attendance_Demon.DataDemonDataSetTableAdapters.FireStationTableAdapter
End Class
