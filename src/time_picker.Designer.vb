<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class time_picker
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
        Me.tp1 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tp2 = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmb_device = New System.Windows.Forms.ComboBox()
        Me.lb_device = New System.Windows.Forms.Label()
        Me.lb_avg = New System.Windows.Forms.Label()
        Me.lb_used = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'tp1
        '
        Me.tp1.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.875!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tp1.CalendarTitleBackColor = System.Drawing.Color.LightGreen
        Me.tp1.CalendarTitleForeColor = System.Drawing.Color.Black
        Me.tp1.CalendarTrailingForeColor = System.Drawing.SystemColors.Highlight
        Me.tp1.Location = New System.Drawing.Point(58, 23)
        Me.tp1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tp1.Name = "tp1"
        Me.tp1.Size = New System.Drawing.Size(233, 23)
        Me.tp1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "From"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "To"
        '
        'tp2
        '
        Me.tp2.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.875!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tp2.CalendarTitleBackColor = System.Drawing.Color.LightGreen
        Me.tp2.CalendarTitleForeColor = System.Drawing.SystemColors.Desktop
        Me.tp2.CalendarTrailingForeColor = System.Drawing.SystemColors.HotTrack
        Me.tp2.Location = New System.Drawing.Point(58, 78)
        Me.tp2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tp2.Name = "tp2"
        Me.tp2.Size = New System.Drawing.Size(233, 23)
        Me.tp2.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(200, 158)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(87, 32)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Calucate"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmb_device
        '
        Me.cmb_device.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_device.FormattingEnabled = True
        Me.cmb_device.Location = New System.Drawing.Point(81, 161)
        Me.cmb_device.Name = "cmb_device"
        Me.cmb_device.Size = New System.Drawing.Size(99, 25)
        Me.cmb_device.TabIndex = 5
        '
        'lb_device
        '
        Me.lb_device.AutoSize = True
        Me.lb_device.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_device.Location = New System.Drawing.Point(9, 165)
        Me.lb_device.Name = "lb_device"
        Me.lb_device.Size = New System.Drawing.Size(55, 17)
        Me.lb_device.TabIndex = 6
        Me.lb_device.Text = "Device:"
        '
        'lb_avg
        '
        Me.lb_avg.AutoSize = True
        Me.lb_avg.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_avg.Location = New System.Drawing.Point(12, 251)
        Me.lb_avg.Name = "lb_avg"
        Me.lb_avg.Size = New System.Drawing.Size(70, 20)
        Me.lb_avg.TabIndex = 7
        Me.lb_avg.Text = "average:"
        '
        'lb_used
        '
        Me.lb_used.AutoSize = True
        Me.lb_used.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_used.Location = New System.Drawing.Point(12, 221)
        Me.lb_used.Name = "lb_used"
        Me.lb_used.Size = New System.Drawing.Size(86, 20)
        Me.lb_used.TabIndex = 8
        Me.lb_used.Text = "used time :"
        '
        'time_picker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(311, 294)
        Me.Controls.Add(Me.lb_used)
        Me.Controls.Add(Me.lb_avg)
        Me.Controls.Add(Me.lb_device)
        Me.Controls.Add(Me.cmb_device)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tp2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tp1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.125!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "time_picker"
        Me.Text = "Custom Average"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tp1 As DateTimePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents tp2 As DateTimePicker
    Friend WithEvents Button1 As Button
    Friend WithEvents cmb_device As ComboBox
    Friend WithEvents lb_device As Label
    Friend WithEvents lb_avg As Label
    Friend WithEvents lb_used As Label
End Class
