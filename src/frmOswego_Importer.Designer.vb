<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOswego_Importer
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
        Dim Label14 As System.Windows.Forms.Label
        Dim Label15 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOswego_Importer))
        Me.FireStationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataDemonDataSet = New Attendance_Demon.DataDemonDataSet()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.IncidentListBox = New System.Windows.Forms.ListBox()
        Me.ParseIncidentButton = New System.Windows.Forms.Button()
        Me.AgencyCodeTextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.UserNameTextBox = New System.Windows.Forms.TextBox()
        Me.popPortNumber = New System.Windows.Forms.NumericUpDown()
        Me.PopHostTextBox = New System.Windows.Forms.TextBox()
        Me.ApparatusTextBox = New System.Windows.Forms.TextBox()
        Me.NfirsIncidentNumberOffset = New System.Windows.Forms.NumericUpDown()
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
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.AgencyCodeTextBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PasswordTextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UserextBox2 = New System.Windows.Forms.TextBox()
        Me.PortNumber2 = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PopServerNameTextBox2 = New System.Windows.Forms.TextBox()
        Me.ApparatusTextBox1 = New System.Windows.Forms.TextBox()
        Me.NfirsIncidentNumberOffset1 = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.FromTextBox2 = New System.Windows.Forms.TextBox()
        Me.SubjectFilterTextBox2 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.RawIncidentListBox = New System.Windows.Forms.ListBox()
        Me.FireStationTableAdapter = New Attendance_Demon.DataDemonDataSetTableAdapters.FireStationTableAdapter()
        Label14 = New System.Windows.Forms.Label()
        Label15 = New System.Windows.Forms.Label()
        CType(Me.FireStationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataDemonDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.popPortNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NfirsIncidentNumberOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.PortNumber2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NfirsIncidentNumberOffset1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Location = New System.Drawing.Point(612, 346)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(94, 16)
        Label14.TabIndex = 131
        Label14.Text = "Apparatus List:"
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Location = New System.Drawing.Point(751, 278)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(94, 16)
        Label15.TabIndex = 129
        Label15.Text = "Incident offset:"
        '
        'FireStationBindingSource
        '
        Me.FireStationBindingSource.DataMember = "FireStation"
        Me.FireStationBindingSource.DataSource = Me.DataDemonDataSet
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
        Me.TabControl1.Location = New System.Drawing.Point(22, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1117, 490)
        Me.TabControl1.TabIndex = 40
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage1.Controls.Add(Me.IncidentListBox)
        Me.TabPage1.Controls.Add(Me.ParseIncidentButton)
        Me.TabPage1.Controls.Add(Me.AgencyCodeTextBox1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.PasswordTextBox)
        Me.TabPage1.Controls.Add(Me.UserNameTextBox)
        Me.TabPage1.Controls.Add(Me.popPortNumber)
        Me.TabPage1.Controls.Add(Me.PopHostTextBox)
        Me.TabPage1.Controls.Add(Me.ApparatusTextBox)
        Me.TabPage1.Controls.Add(Me.NfirsIncidentNumberOffset)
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
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1109, 461)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Inport Incidents"
        '
        'IncidentListBox
        '
        Me.IncidentListBox.FormattingEnabled = True
        Me.IncidentListBox.HorizontalScrollbar = True
        Me.IncidentListBox.ItemHeight = 16
        Me.IncidentListBox.Location = New System.Drawing.Point(399, 33)
        Me.IncidentListBox.Name = "IncidentListBox"
        Me.IncidentListBox.Size = New System.Drawing.Size(375, 404)
        Me.IncidentListBox.TabIndex = 14
        Me.IncidentListBox.TabStop = False
        '
        'ParseIncidentButton
        '
        Me.ParseIncidentButton.Location = New System.Drawing.Point(871, 65)
        Me.ParseIncidentButton.Name = "ParseIncidentButton"
        Me.ParseIncidentButton.Size = New System.Drawing.Size(222, 23)
        Me.ParseIncidentButton.TabIndex = 152
        Me.ParseIncidentButton.TabStop = False
        Me.ParseIncidentButton.Text = "&Parse Incident"
        Me.ParseIncidentButton.UseVisualStyleBackColor = True
        Me.ParseIncidentButton.Visible = False
        '
        'AgencyCodeTextBox1
        '
        Me.AgencyCodeTextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "CountyID", True))
        Me.AgencyCodeTextBox1.Location = New System.Drawing.Point(495, 262)
        Me.AgencyCodeTextBox1.Name = "AgencyCodeTextBox1"
        Me.AgencyCodeTextBox1.ReadOnly = True
        Me.AgencyCodeTextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AgencyCodeTextBox1.Size = New System.Drawing.Size(77, 23)
        Me.AgencyCodeTextBox1.TabIndex = 148
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(408, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 15)
        Me.Label2.TabIndex = 123
        Me.Label2.Text = "Incident Import Log"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 15)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "Progress Log"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopPassword", True))
        Me.PasswordTextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordTextBox.Location = New System.Drawing.Point(495, 143)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.ReadOnly = True
        Me.PasswordTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PasswordTextBox.Size = New System.Drawing.Size(225, 23)
        Me.PasswordTextBox.TabIndex = 121
        '
        'UserNameTextBox
        '
        Me.UserNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopEmailAddress", True))
        Me.UserNameTextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNameTextBox.Location = New System.Drawing.Point(495, 114)
        Me.UserNameTextBox.Name = "UserNameTextBox"
        Me.UserNameTextBox.ReadOnly = True
        Me.UserNameTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UserNameTextBox.Size = New System.Drawing.Size(225, 23)
        Me.UserNameTextBox.TabIndex = 120
        '
        'popPortNumber
        '
        Me.popPortNumber.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "popPortNumber", True))
        Me.popPortNumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.popPortNumber.Location = New System.Drawing.Point(495, 173)
        Me.popPortNumber.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.popPortNumber.Name = "popPortNumber"
        Me.popPortNumber.ReadOnly = True
        Me.popPortNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.popPortNumber.Size = New System.Drawing.Size(51, 23)
        Me.popPortNumber.TabIndex = 115
        Me.popPortNumber.Value = New Decimal(New Integer() {110, 0, 0, 0})
        '
        'PopHostTextBox
        '
        Me.PopHostTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopServerName", True))
        Me.PopHostTextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PopHostTextBox.Location = New System.Drawing.Point(495, 85)
        Me.PopHostTextBox.Name = "PopHostTextBox"
        Me.PopHostTextBox.ReadOnly = True
        Me.PopHostTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PopHostTextBox.Size = New System.Drawing.Size(225, 23)
        Me.PopHostTextBox.TabIndex = 114
        '
        'ApparatusTextBox
        '
        Me.ApparatusTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "ApparatusList", True))
        Me.ApparatusTextBox.Location = New System.Drawing.Point(495, 292)
        Me.ApparatusTextBox.Name = "ApparatusTextBox"
        Me.ApparatusTextBox.ReadOnly = True
        Me.ApparatusTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApparatusTextBox.Size = New System.Drawing.Size(225, 23)
        Me.ApparatusTextBox.TabIndex = 113
        '
        'NfirsIncidentNumberOffset
        '
        Me.NfirsIncidentNumberOffset.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "Fire Offset", True))
        Me.NfirsIncidentNumberOffset.Location = New System.Drawing.Point(643, 263)
        Me.NfirsIncidentNumberOffset.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NfirsIncidentNumberOffset.Minimum = New Decimal(New Integer() {99, 0, 0, -2147483648})
        Me.NfirsIncidentNumberOffset.Name = "NfirsIncidentNumberOffset"
        Me.NfirsIncidentNumberOffset.ReadOnly = True
        Me.NfirsIncidentNumberOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NfirsIncidentNumberOffset.Size = New System.Drawing.Size(77, 23)
        Me.NfirsIncidentNumberOffset.TabIndex = 111
        '
        'AcceptEmailFromTextBox
        '
        Me.AcceptEmailFromTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "popEmailFilter", True))
        Me.AcceptEmailFromTextBox.Location = New System.Drawing.Point(495, 202)
        Me.AcceptEmailFromTextBox.Name = "AcceptEmailFromTextBox"
        Me.AcceptEmailFromTextBox.ReadOnly = True
        Me.AcceptEmailFromTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AcceptEmailFromTextBox.Size = New System.Drawing.Size(225, 23)
        Me.AcceptEmailFromTextBox.TabIndex = 105
        '
        'SubjectLineFilterTextBox
        '
        Me.SubjectLineFilterTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "popSubjectFilter", True))
        Me.SubjectLineFilterTextBox.Location = New System.Drawing.Point(495, 234)
        Me.SubjectLineFilterTextBox.Name = "SubjectLineFilterTextBox"
        Me.SubjectLineFilterTextBox.ReadOnly = True
        Me.SubjectLineFilterTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubjectLineFilterTextBox.Size = New System.Drawing.Size(225, 23)
        Me.SubjectLineFilterTextBox.TabIndex = 106
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(871, 255)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(222, 121)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 82
        Me.PictureBox2.TabStop = False
        '
        'LogListBox
        '
        Me.LogListBox.FormattingEnabled = True
        Me.LogListBox.HorizontalScrollbar = True
        Me.LogListBox.ItemHeight = 16
        Me.LogListBox.Location = New System.Drawing.Point(17, 33)
        Me.LogListBox.Name = "LogListBox"
        Me.LogListBox.Size = New System.Drawing.Size(376, 404)
        Me.LogListBox.TabIndex = 13
        Me.LogListBox.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(868, 181)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(154, 16)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Number of deleted email:"
        '
        'InboxCountTextBox
        '
        Me.InboxCountTextBox.Location = New System.Drawing.Point(1025, 126)
        Me.InboxCountTextBox.Name = "InboxCountTextBox"
        Me.InboxCountTextBox.Size = New System.Drawing.Size(68, 23)
        Me.InboxCountTextBox.TabIndex = 30
        Me.InboxCountTextBox.TabStop = False
        Me.InboxCountTextBox.Text = "0"
        '
        'UnknowSenderCountTextBox
        '
        Me.UnknowSenderCountTextBox.Location = New System.Drawing.Point(1025, 178)
        Me.UnknowSenderCountTextBox.Name = "UnknowSenderCountTextBox"
        Me.UnknowSenderCountTextBox.Size = New System.Drawing.Size(68, 23)
        Me.UnknowSenderCountTextBox.TabIndex = 34
        Me.UnknowSenderCountTextBox.TabStop = False
        Me.UnknowSenderCountTextBox.Text = "0"
        '
        'GetMailButton
        '
        Me.GetMailButton.BackColor = System.Drawing.Color.Lime
        Me.GetMailButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetMailButton.Location = New System.Drawing.Point(871, 33)
        Me.GetMailButton.Name = "GetMailButton"
        Me.GetMailButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetMailButton.Size = New System.Drawing.Size(222, 26)
        Me.GetMailButton.TabIndex = 15
        Me.GetMailButton.Text = "&Import Incidents"
        Me.GetMailButton.UseVisualStyleBackColor = False
        '
        'NumberOfProcessedTextBox
        '
        Me.NumberOfProcessedTextBox.Location = New System.Drawing.Point(1025, 152)
        Me.NumberOfProcessedTextBox.Name = "NumberOfProcessedTextBox"
        Me.NumberOfProcessedTextBox.Size = New System.Drawing.Size(68, 23)
        Me.NumberOfProcessedTextBox.TabIndex = 31
        Me.NumberOfProcessedTextBox.TabStop = False
        Me.NumberOfProcessedTextBox.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(838, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 16)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Number of unproccesed email:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(868, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(155, 16)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Number proccesed email:"
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage2.Controls.Add(Me.AgencyCodeTextBox)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.PasswordTextBox2)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.UserextBox2)
        Me.TabPage2.Controls.Add(Me.PortNumber2)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.PopServerNameTextBox2)
        Me.TabPage2.Controls.Add(Label14)
        Me.TabPage2.Controls.Add(Me.ApparatusTextBox1)
        Me.TabPage2.Controls.Add(Label15)
        Me.TabPage2.Controls.Add(Me.NfirsIncidentNumberOffset1)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.FromTextBox2)
        Me.TabPage2.Controls.Add(Me.SubjectFilterTextBox2)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.RawIncidentListBox)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1109, 461)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Setup"
        '
        'AgencyCodeTextBox
        '
        Me.AgencyCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "CountyID", True))
        Me.AgencyCodeTextBox.Location = New System.Drawing.Point(851, 247)
        Me.AgencyCodeTextBox.Name = "AgencyCodeTextBox"
        Me.AgencyCodeTextBox.Size = New System.Drawing.Size(77, 23)
        Me.AgencyCodeTextBox.TabIndex = 147
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(716, 250)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 16)
        Me.Label5.TabIndex = 146
        Me.Label5.Text = "2 Digit Agency Code:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(771, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 141
        Me.Label6.Text = "Password :"
        '
        'PasswordTextBox2
        '
        Me.PasswordTextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopPassword", True))
        Me.PasswordTextBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordTextBox2.Location = New System.Drawing.Point(851, 83)
        Me.PasswordTextBox2.Name = "PasswordTextBox2"
        Me.PasswordTextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox2.ReadOnly = True
        Me.PasswordTextBox2.Size = New System.Drawing.Size(225, 23)
        Me.PasswordTextBox2.TabIndex = 140
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(742, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 16)
        Me.Label7.TabIndex = 142
        Me.Label7.Text = "E-mail Address :"
        '
        'UserextBox2
        '
        Me.UserextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopEmailAddress", True))
        Me.UserextBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserextBox2.Location = New System.Drawing.Point(851, 54)
        Me.UserextBox2.Name = "UserextBox2"
        Me.UserextBox2.ReadOnly = True
        Me.UserextBox2.Size = New System.Drawing.Size(225, 23)
        Me.UserextBox2.TabIndex = 139
        '
        'PortNumber2
        '
        Me.PortNumber2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "popPortNumber", True))
        Me.PortNumber2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PortNumber2.Location = New System.Drawing.Point(851, 113)
        Me.PortNumber2.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.PortNumber2.Name = "PortNumber2"
        Me.PortNumber2.ReadOnly = True
        Me.PortNumber2.Size = New System.Drawing.Size(51, 23)
        Me.PortNumber2.TabIndex = 134
        Me.PortNumber2.Value = New Decimal(New Integer() {110, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(908, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(158, 16)
        Me.Label9.TabIndex = 136
        Me.Label9.Text = "Default = 110   TSL = 995"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(722, 115)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(123, 16)
        Me.Label12.TabIndex = 137
        Me.Label12.Text = "POP Incoming Port :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(684, 28)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(161, 16)
        Me.Label13.TabIndex = 135
        Me.Label13.Text = "POP Incoming Mail Server:"
        '
        'PopServerNameTextBox2
        '
        Me.PopServerNameTextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "PopServerName", True))
        Me.PopServerNameTextBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PopServerNameTextBox2.Location = New System.Drawing.Point(851, 25)
        Me.PopServerNameTextBox2.Name = "PopServerNameTextBox2"
        Me.PopServerNameTextBox2.ReadOnly = True
        Me.PopServerNameTextBox2.Size = New System.Drawing.Size(225, 23)
        Me.PopServerNameTextBox2.TabIndex = 133
        '
        'ApparatusTextBox1
        '
        Me.ApparatusTextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "ApparatusList", True))
        Me.ApparatusTextBox1.Location = New System.Drawing.Point(712, 343)
        Me.ApparatusTextBox1.Multiline = True
        Me.ApparatusTextBox1.Name = "ApparatusTextBox1"
        Me.ApparatusTextBox1.Size = New System.Drawing.Size(373, 53)
        Me.ApparatusTextBox1.TabIndex = 132
        '
        'NfirsIncidentNumberOffset1
        '
        Me.NfirsIncidentNumberOffset1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FireStationBindingSource, "Fire Offset", True))
        Me.NfirsIncidentNumberOffset1.Location = New System.Drawing.Point(851, 276)
        Me.NfirsIncidentNumberOffset1.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NfirsIncidentNumberOffset1.Minimum = New Decimal(New Integer() {99, 0, 0, -2147483648})
        Me.NfirsIncidentNumberOffset1.Name = "NfirsIncidentNumberOffset1"
        Me.NfirsIncidentNumberOffset1.Size = New System.Drawing.Size(77, 23)
        Me.NfirsIncidentNumberOffset1.TabIndex = 130
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(710, 399)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(141, 12)
        Me.Label16.TabIndex = 128
        Me.Label16.Text = "Example:  46T5,46E1,46E2,46R7"
        '
        'FromTextBox2
        '
        Me.FromTextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "popEmailFilter", True))
        Me.FromTextBox2.Location = New System.Drawing.Point(851, 189)
        Me.FromTextBox2.Name = "FromTextBox2"
        Me.FromTextBox2.Size = New System.Drawing.Size(225, 23)
        Me.FromTextBox2.TabIndex = 124
        '
        'SubjectFilterTextBox2
        '
        Me.SubjectFilterTextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FireStationBindingSource, "popSubjectFilter", True))
        Me.SubjectFilterTextBox2.Location = New System.Drawing.Point(851, 218)
        Me.SubjectFilterTextBox2.Name = "SubjectFilterTextBox2"
        Me.SubjectFilterTextBox2.Size = New System.Drawing.Size(225, 23)
        Me.SubjectFilterTextBox2.TabIndex = 125
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(700, 192)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(145, 16)
        Me.Label17.TabIndex = 126
        Me.Label17.Text = "Only accept email from:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(735, 221)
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
        Me.RawIncidentListBox.Location = New System.Drawing.Point(15, 57)
        Me.RawIncidentListBox.Name = "RawIncidentListBox"
        Me.RawIncidentListBox.Size = New System.Drawing.Size(578, 388)
        Me.RawIncidentListBox.TabIndex = 37
        Me.RawIncidentListBox.TabStop = False
        '
        'FireStationTableAdapter
        '
        Me.FireStationTableAdapter.ClearBeforeFill = True
        '
        'frmOswego_Importer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1163, 543)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmOswego_Importer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Oswego Importer"
        CType(Me.FireStationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataDemonDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.popPortNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NfirsIncidentNumberOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PortNumber2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NfirsIncidentNumberOffset1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents IncidentListBox As System.Windows.Forms.ListBox
    Friend WithEvents AgencyCodeTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents popPortNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents PopHostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ApparatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NfirsIncidentNumberOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents AcceptEmailFromTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubjectLineFilterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LogListBox As System.Windows.Forms.ListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents InboxCountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnknowSenderCountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GetMailButton As System.Windows.Forms.Button
    Friend WithEvents NumberOfProcessedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents AgencyCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UserextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PortNumber2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PopServerNameTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ApparatusTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents NfirsIncidentNumberOffset1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents FromTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents SubjectFilterTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents RawIncidentListBox As System.Windows.Forms.ListBox
    Friend WithEvents ParseIncidentButton As System.Windows.Forms.Button
    Friend WithEvents FireStationBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DataDemonDataSet As Attendance_Demon.DataDemonDataSet
    Friend WithEvents FireStationTableAdapter As Attendance_Demon.DataDemonDataSetTableAdapters.FireStationTableAdapter
End Class
