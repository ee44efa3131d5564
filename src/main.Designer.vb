<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class main
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.calender = New System.Windows.Forms.DateTimePicker()
        Me.ni = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cm = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cm_close = New System.Windows.Forms.ToolStripMenuItem()
        Me.cm_show = New System.Windows.Forms.ToolStripMenuItem()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.l = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lb_loc = New System.Windows.Forms.Label()
        Me.lb_timeStart = New System.Windows.Forms.Label()
        Me.fsd = New System.Windows.Forms.SaveFileDialog()
        Me.cmb_device = New System.Windows.Forms.ComboBox()
        Me.lb_sort = New System.Windows.Forms.Label()
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.sync_database = New System.Windows.Forms.Timer(Me.components)
        Me.lb_tup = New System.Windows.Forms.Label()
        Me.ms = New System.Windows.Forms.MenuStrip()
        Me.SettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ms_previewdb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ms_exportdb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ms_resetdb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ms_exportexcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ms_changedbL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ms_usage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ms_runStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ms_help = New System.Windows.Forms.ToolStripMenuItem()
        Me.roof_Help = New System.Windows.Forms.HelpProvider()
        Me.lb_version = New System.Windows.Forms.Label()
        Me.lb_dvice = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lb_ttoday = New System.Windows.Forms.Label()
        Me.cm.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ms.SuspendLayout()
        Me.SuspendLayout()
        '
        'calender
        '
        Me.calender.CalendarFont = New System.Drawing.Font("Microsoft Tai Le", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calender.CalendarTitleBackColor = System.Drawing.Color.LightSeaGreen
        Me.calender.CalendarTrailingForeColor = System.Drawing.Color.SandyBrown
        Me.calender.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calender.Location = New System.Drawing.Point(437, 61)
        Me.calender.Margin = New System.Windows.Forms.Padding(4)
        Me.calender.Name = "calender"
        Me.calender.Size = New System.Drawing.Size(266, 26)
        Me.calender.TabIndex = 0
        '
        'ni
        '
        Me.ni.ContextMenuStrip = Me.cm
        Me.ni.Icon = CType(resources.GetObject("ni.Icon"), System.Drawing.Icon)
        Me.ni.Text = "Report on off"
        Me.ni.Visible = True
        '
        'cm
        '
        Me.cm.Font = New System.Drawing.Font("Segoe UI", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cm.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cm_close, Me.cm_show})
        Me.cm.Name = "ContextMenuStrip1"
        Me.cm.Size = New System.Drawing.Size(123, 64)
        '
        'cm_close
        '
        Me.cm_close.Image = My.Resources.Resources.delete
        Me.cm_close.Name = "cm_close"
        Me.cm_close.Size = New System.Drawing.Size(122, 30)
        Me.cm_close.Text = "Close"
        '
        'cm_show
        '
        Me.cm_show.Image = My.Resources.Resources.show
        Me.cm_show.Name = "cm_show"
        Me.cm_show.Size = New System.Drawing.Size(122, 30)
        Me.cm_show.Text = "Show"
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(237, Byte), Integer))
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Black
        Me.dg.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dg.BackgroundColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.ActiveBorder
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Georgia", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dg.ColumnHeadersHeight = 29
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.dg.Location = New System.Drawing.Point(6, 40)
        Me.dg.Margin = New System.Windows.Forms.Padding(4)
        Me.dg.Name = "dg"
        Me.dg.ReadOnly = True
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Georgia", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dg.RowHeadersWidth = 51
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dg.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dg.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.dg.RowTemplate.ReadOnly = True
        Me.dg.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg.Size = New System.Drawing.Size(424, 527)
        Me.dg.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.MinimumWidth = 6
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 43
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.MinimumWidth = 6
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 95
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column3.HeaderText = "Column3"
        Me.Column3.MinimumWidth = 6
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 95
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle16
        Me.Column4.HeaderText = "Column4"
        Me.Column4.MinimumWidth = 6
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 95
        '
        'Column5
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle17
        Me.Column5.HeaderText = "Column5"
        Me.Column5.MinimumWidth = 6
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 43
        '
        'l
        '
        Me.l.AutoSize = True
        Me.l.Font = New System.Drawing.Font("Georgia", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l.ForeColor = System.Drawing.Color.Fuchsia
        Me.l.Location = New System.Drawing.Point(513, 40)
        Me.l.Name = "l"
        Me.l.Size = New System.Drawing.Size(95, 17)
        Me.l.TabIndex = 5
        Me.l.Text = "Search date"
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'lb_loc
        '
        Me.lb_loc.AutoSize = True
        Me.lb_loc.Font = New System.Drawing.Font("Georgia", 10.125!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_loc.Location = New System.Drawing.Point(10, 576)
        Me.lb_loc.Name = "lb_loc"
        Me.lb_loc.Size = New System.Drawing.Size(105, 17)
        Me.lb_loc.TabIndex = 11
        Me.lb_loc.Text = "Location data>"
        Me.lb_loc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_timeStart
        '
        Me.lb_timeStart.AutoSize = True
        Me.lb_timeStart.Font = New System.Drawing.Font("Georgia", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_timeStart.Location = New System.Drawing.Point(434, 464)
        Me.lb_timeStart.Name = "lb_timeStart"
        Me.lb_timeStart.Size = New System.Drawing.Size(119, 23)
        Me.lb_timeStart.TabIndex = 12
        Me.lb_timeStart.Text = "Time start:"
        '
        'cmb_device
        '
        Me.cmb_device.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_device.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_device.FormattingEnabled = True
        Me.cmb_device.Location = New System.Drawing.Point(548, 365)
        Me.cmb_device.Name = "cmb_device"
        Me.cmb_device.Size = New System.Drawing.Size(121, 26)
        Me.cmb_device.TabIndex = 18
        Me.tt.SetToolTip(Me.cmb_device, "The 5 first charecter of Windows device name")
        '
        'lb_sort
        '
        Me.lb_sort.AutoSize = True
        Me.lb_sort.Location = New System.Drawing.Point(437, 369)
        Me.lb_sort.Name = "lb_sort"
        Me.lb_sort.Size = New System.Drawing.Size(105, 18)
        Me.lb_sort.TabIndex = 21
        Me.lb_sort.Text = "Sort by Device"
        '
        'sync_database
        '
        '
        'lb_tup
        '
        Me.lb_tup.AutoSize = True
        Me.lb_tup.Font = New System.Drawing.Font("Cambria", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_tup.ForeColor = System.Drawing.Color.LimeGreen
        Me.lb_tup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb_tup.Location = New System.Drawing.Point(518, 497)
        Me.lb_tup.Name = "lb_tup"
        Me.lb_tup.Size = New System.Drawing.Size(120, 37)
        Me.lb_tup.TabIndex = 13
        Me.lb_tup.Text = "hh:mm"
        '
        'ms
        '
        Me.ms.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ms.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ms.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingToolStripMenuItem})
        Me.ms.Location = New System.Drawing.Point(0, 0)
        Me.ms.Name = "ms"
        Me.ms.Size = New System.Drawing.Size(704, 32)
        Me.ms.TabIndex = 24
        Me.ms.Text = "MenuStrip1"
        '
        'SettingToolStripMenuItem
        '
        Me.SettingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ms_previewdb, Me.ms_exportdb, Me.ms_resetdb, Me.ms_exportexcel, Me.ms_changedbL, Me.ms_usage, Me.ms_runStart, Me.ms_help})
        Me.SettingToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingToolStripMenuItem.Image = My.Resources.Resources.setting_64_symbol
        Me.SettingToolStripMenuItem.Name = "SettingToolStripMenuItem"
        Me.SettingToolStripMenuItem.Size = New System.Drawing.Size(94, 28)
        Me.SettingToolStripMenuItem.Text = "Setting"
        '
        'ms_previewdb
        '
        Me.ms_previewdb.Image = My.Resources.Resources._2530839_document_general_letter_note_office_icon
        Me.ms_previewdb.Name = "ms_previewdb"
        Me.ms_previewdb.Size = New System.Drawing.Size(224, 26)
        Me.ms_previewdb.Text = "Preview && Import db"
        '
        'ms_exportdb
        '
        Me.ms_exportdb.Image = My.Resources.Resources._9044383_export_icon
        Me.ms_exportdb.Name = "ms_exportdb"
        Me.ms_exportdb.Size = New System.Drawing.Size(224, 26)
        Me.ms_exportdb.Text = "Export Database"
        '
        'ms_resetdb
        '
        Me.ms_resetdb.Image = My.Resources.Resources._79699_panel_restart_system_icon__1_
        Me.ms_resetdb.Name = "ms_resetdb"
        Me.ms_resetdb.Size = New System.Drawing.Size(224, 26)
        Me.ms_resetdb.Text = "Reset Database"
        '
        'ms_exportexcel
        '
        Me.ms_exportexcel.Image = My.Resources.Resources._4202106_excel_logo_microsoft_ms_icon
        Me.ms_exportexcel.Name = "ms_exportexcel"
        Me.ms_exportexcel.Size = New System.Drawing.Size(224, 26)
        Me.ms_exportexcel.Text = "Export to Excel"
        '
        'ms_changedbL
        '
        Me.ms_changedbL.Image = My.Resources.Resources.folder_64
        Me.ms_changedbL.Name = "ms_changedbL"
        Me.ms_changedbL.Size = New System.Drawing.Size(224, 26)
        Me.ms_changedbL.Text = "Change db Location"
        Me.ms_changedbL.ToolTipText = "change data base location"
        '
        'ms_usage
        '
        Me.ms_usage.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ms_usage.Image = My.Resources.Resources._1553055_letter_red_u_alphabet_letters_icon
        Me.ms_usage.Name = "ms_usage"
        Me.ms_usage.Size = New System.Drawing.Size(224, 26)
        Me.ms_usage.Text = "Usage"
        '
        'ms_runStart
        '
        Me.ms_runStart.CheckOnClick = True
        Me.ms_runStart.Name = "ms_runStart"
        Me.ms_runStart.Size = New System.Drawing.Size(224, 26)
        Me.ms_runStart.Text = "Run at start"
        '
        'ms_help
        '
        Me.ms_help.Image = My.Resources.Resources._3669466_help_live_ic_icon
        Me.ms_help.Name = "ms_help"
        Me.ms_help.Size = New System.Drawing.Size(224, 26)
        Me.ms_help.Text = "Help"
        '
        'roof_Help
        '
        '
        'lb_version
        '
        Me.lb_version.AutoSize = True
        Me.lb_version.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lb_version.Location = New System.Drawing.Point(575, 9)
        Me.lb_version.Name = "lb_version"
        Me.lb_version.Size = New System.Drawing.Size(59, 18)
        Me.lb_version.TabIndex = 25
        Me.lb_version.Text = "Version"
        '
        'lb_dvice
        '
        Me.lb_dvice.AutoSize = True
        Me.lb_dvice.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_dvice.Location = New System.Drawing.Point(437, 334)
        Me.lb_dvice.Name = "lb_dvice"
        Me.lb_dvice.Size = New System.Drawing.Size(97, 18)
        Me.lb_dvice.TabIndex = 26
        Me.lb_dvice.Text = "This device: "
        Me.tt.SetToolTip(Me.lb_dvice, "It includes 2 characters first and 2 last characters of PC name windows")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Georgia", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(435, 504)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 23)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Until :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Georgia", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(432, 545)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 23)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Today :"
        '
        'lb_ttoday
        '
        Me.lb_ttoday.AutoSize = True
        Me.lb_ttoday.Font = New System.Drawing.Font("Cambria", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ttoday.ForeColor = System.Drawing.Color.LimeGreen
        Me.lb_ttoday.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lb_ttoday.Location = New System.Drawing.Point(518, 538)
        Me.lb_ttoday.Name = "lb_ttoday"
        Me.lb_ttoday.Size = New System.Drawing.Size(120, 37)
        Me.lb_ttoday.TabIndex = 29
        Me.lb_ttoday.Text = "hh:mm"
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 603)
        Me.ContextMenuStrip = Me.cm
        Me.Controls.Add(Me.lb_ttoday)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lb_dvice)
        Me.Controls.Add(Me.lb_version)
        Me.Controls.Add(Me.ms)
        Me.Controls.Add(Me.lb_sort)
        Me.Controls.Add(Me.cmb_device)
        Me.Controls.Add(Me.lb_tup)
        Me.Controls.Add(Me.lb_timeStart)
        Me.Controls.Add(Me.lb_loc)
        Me.Controls.Add(Me.l)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.calender)
        Me.Font = New System.Drawing.Font("Georgia", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.ms
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "main"
        Me.ShowInTaskbar = False
        Me.Text = "Report on  off PC"
        Me.cm.ResumeLayout(False)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ms.ResumeLayout(False)
        Me.ms.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents calender As DateTimePicker
    Friend WithEvents ni As NotifyIcon
    Friend WithEvents cm As ContextMenuStrip
    Friend WithEvents cm_close As ToolStripMenuItem
    Friend WithEvents dg As DataGridView
    Friend WithEvents l As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents cm_show As ToolStripMenuItem
    Friend WithEvents lb_loc As Label
    Friend WithEvents lb_timeStart As Label
    Friend WithEvents lb_tup As Label
    Friend WithEvents fsd As SaveFileDialog
    Friend WithEvents cmb_device As ComboBox
    Friend WithEvents lb_sort As Label
    Friend WithEvents tt As ToolTip
    Friend WithEvents sync_database As Timer
    Friend WithEvents ms As MenuStrip
    Friend WithEvents SettingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ms_exportdb As ToolStripMenuItem
    Friend WithEvents ms_resetdb As ToolStripMenuItem
    Friend WithEvents ms_exportexcel As ToolStripMenuItem
    Friend WithEvents ms_changedbL As ToolStripMenuItem
    Friend WithEvents ms_previewdb As ToolStripMenuItem
    Friend WithEvents ms_runStart As ToolStripMenuItem
    Friend WithEvents ms_usage As ToolStripMenuItem
    Friend WithEvents ms_help As ToolStripMenuItem
    Friend WithEvents roof_Help As HelpProvider
    Friend WithEvents lb_version As Label
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents lb_dvice As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lb_ttoday As Label
End Class
