<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainMenu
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AttendanceButton = New System.Windows.Forms.Button()
        Me.lblIncident = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'AttendanceButton
        '
        Me.AttendanceButton.BackColor = System.Drawing.Color.Orange
        Me.AttendanceButton.Location = New System.Drawing.Point(40, 30)
        Me.AttendanceButton.Name = "AttendanceButton"
        Me.AttendanceButton.Size = New System.Drawing.Size(300, 60)
        Me.AttendanceButton.TabIndex = 0
        Me.AttendanceButton.Text = "Incident Attendance"
        Me.AttendanceButton.UseVisualStyleBackColor = False
        '
        'lblIncident
        '
        Me.lblIncident.AutoSize = True
        Me.lblIncident.Location = New System.Drawing.Point(40, 110)
        Me.lblIncident.Name = "lblIncident"
        Me.lblIncident.Size = New System.Drawing.Size(96, 23)
        Me.lblIncident.TabIndex = 1
        Me.lblIncident.Text = "Incidents"
        '
        'MainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 23.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 160)
        Me.Controls.Add(Me.lblIncident)
        Me.Controls.Add(Me.AttendanceButton)
        Me.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "MainMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Main Menu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AttendanceButton As System.Windows.Forms.Button
    Friend WithEvents lblIncident As System.Windows.Forms.Label
End Class
