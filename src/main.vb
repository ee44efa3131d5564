' Tracks how long this PC stays on and unlocked in each session, and keeps the history in an XML
' DataSet file. The path to that file is stored in a small text file under LocalApplicationData.
' Load reads or creates that file, starts the stopwatches, fills the device combo and the grid,
' then hides the form to the tray. FormClosed appends one row for the session and rewrites the
' whole file, while session lock and unlock pause and resume the stopwatches so locked time is
' left out. The grid, the weekday charts drawn on the chart form and the Excel export all read
' ds.Tables(0), and the export assumes the column order that Default_database creates.
Imports ClosedXML.Excel
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.Win32
Partial Public Class main
#Region "popctx"
#End Region

#Region "var"
    ''' <summary>
    ''' Set again in Load. FormClosed stores it as pc_on of the new row, and timer_check shows its
    ''' hour and minute.
    ''' </summary>
    Public Time_on As DateTime = Date.Now
    Public Time_off As DateTime
    Public id_record As Integer
    ''' <summary>
    ''' Only cm_close sets this to True. While it is False, FormClosing cancels every close and
    ''' hides the form, so FormClosed, which saves the session, runs only after that menu item.
    ''' </summary>
    Dim cform As Boolean = False
    ''' <summary>
    ''' Holds the whole database in memory. Tables(0) is the dt_timeup table read from db_loc, and
    ''' every view, chart and export reads it.
    ''' </summary>
    Public ds As New DataSet
    ''' <summary>
    ''' Full path of the database file, taken from the setting_db text file and changed by
    ''' ms_changedbL_Click.
    ''' </summary>
    Dim db_loc As String
    ''' <summary>
    ''' Measures the current session on non-ARM machines. It is paused while the session is locked
    ''' and is read by timer_check and FormClosed.
    ''' </summary>
    Public run As Stopwatch
    ''' <summary>
    ''' Measures only the current unlocked stretch. On lock its elapsed time is moved into
    ''' timeup_arm and it is reset, so timeup_arm plus run_arm.Elapsed is the session total used on
    ''' ARM.
    ''' </summary>
    Public run_arm As Stopwatch
    ''' <summary>
    ''' Paused and resumed together with run. timer_check shows it instead of run when OS contains
    ''' arm.
    ''' </summary>
    Public run_time As Stopwatch
    ''' <summary>
    ''' Sum of the unlocked stretches of this session that have already finished, used on the ARM
    ''' path. It grows on each lock.
    ''' </summary>
    Public timeup_arm As TimeSpan
    Public algorithme_crypto As String = "YOUR_CRYPTO_KEY"
    Public ready_sync As Integer = -1
    Private Shared WM_QUERYENDSESSION As Integer = &H11
    Private Shared ENDSESSION_LOGOFF As Integer = -2147483648
    Private Shared WM_ENDSESSION As Integer = &H16
    ''' <summary>
    ''' Last write time of the database file as it stood when last read. sync_database_Tick reloads
    ''' ds when the file's time differs from it.
    ''' </summary>
    Public date_loadfile As Date
    Public start_ticket As Integer
    ''' <summary>
    ''' Native processor architecture string set in Load. Any value containing arm, in any case,
    ''' selects the ARM timing path.
    ''' </summary>
    Public OS As String
    ''' <summary>
    ''' Appended directly to a folder path, so it must keep its leading backslash. For example,
    ''' folder C:\Data gives C:\Data\db_roof.onof.
    ''' </summary>
    Public db_file_name As String = "\db_roof.onof"
    ''' <summary>
    ''' Hours from stored rows that started today, without the running session. timer_check adds the
    ''' live session to it.
    ''' </summary>
    Public total_today As Double
    ''' <summary>
    ''' Path of a text file whose whole content, trimmed, is the database path.
    ''' </summary>
    Public setting_db As String
#End Region

#Region "Main form"
    ''' <summary>
    ''' Startup order: resolve the database path, detect the architecture, start the stopwatches,
    ''' make sure a database file exists, load it, then build the UI and hide to the tray. Any
    ''' exception shows a message and ends the process with exit code 1, so a database file that
    ''' fails to read stops the app instead of leaving it running with an empty ds.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Load data from database
        Dim pfolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                                   "ReportonoffPC")
        Dim default_db_loc As String = Path.Combine(pfolder, "db_roof.onof")

        ' The settings file sits in the same app folder as the default database. The folder is
        ' created before any write because StreamWriter does not create directories.
        setting_db = Path.Combine(pfolder, "setting_db.txt")
        If Not Directory.Exists(pfolder) Then
            Directory.CreateDirectory(pfolder)
        End If

        Try
            Dim fileinfo_setting = New FileInfo(setting_db)
            ' On first run the default path is written as the only line. Later runs read the whole
            ' file, and Trim removes the line break that WriteLine added.
            If Not fileinfo_setting.Exists Then
                Dim writer = New StreamWriter(setting_db)
                writer.WriteLine($"{default_db_loc}")
                writer.Close()
                db_loc = default_db_loc.Trim
            Else
                Dim reader As StreamReader
                reader = New StreamReader(setting_db)
                Dim text_setting_loc As String = reader.ReadToEnd()
                reader.Close()
                db_loc = text_setting_loc.Trim
            End If

            Dim os1 As String = Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
            Dim os2 As String = Environment.GetEnvironmentVariable("PROCESSOR_ARCHITEW6432")
            ' In a 32-bit process on 64-bit Windows, PROCESSOR_ARCHITECTURE reports the emulated
            ' architecture and PROCESSOR_ARCHITEW6432 the native one, so the latter wins when it
            ' is present.
            Dim pRuntimeArchitecture = If(String.IsNullOrEmpty(os2), os1, os2)
            OS = pRuntimeArchitecture
            ' Lock and unlock pause and resume the stopwatches. FormClosed removes this handler
            ' because SystemEvents is static and would otherwise keep a reference to the form.
            AddHandler SystemEvents.SessionSwitch, AddressOf OnSessionSwitch

            run_arm = New Stopwatch
            run_arm.Start()
            lb_version.Text = Application.ProductVersion + " © obdabex"

            start_ticket = Environment.TickCount
            run = New Stopwatch
            run.Start()

            run_time = New Stopwatch
            run_time.Start()

            ' The reload timer would poll once a minute (60000 ms), but it starts disabled here.
            ' Its tick compares the file's write time with date_loadfile.
            sync_database.Interval = 60000
            sync_database.Enabled = False
            sync_database.Stop()
            Dim fileInfo = New FileInfo(db_loc)
            ' A missing file gets a schema-only database from Default_database, so ReadXml below
            ' always finds a table definition.
            If Not fileInfo.Exists Then
                Default_database()
                MsgBox("Default data base created!", MsgBoxStyle.Information)
            End If
            ' A fresh FileInfo is needed because the earlier instance cached the file's state when
            ' Exists was read, before Default_database wrote the file.
            fileInfo = New FileInfo(db_loc)
            date_loadfile = fileInfo.LastWriteTime
            ' ReadSchema builds the table and its column types from the schema stored in the file,
            ' so pc_on comes back as DateTime and spent_time as Double.
            ds.ReadXml(db_loc, XmlReadMode.ReadSchema)

            ' Assigning Checked raises CheckedChanged only when the value actually changes.
            ' Startup_check is called anyway so the Run key matches the setting on every start.
            ms_runStart.Checked = My.Settings.Start
            Startup_check()

            ShowInTaskbar = False
            ' Must run before Refresh_dg, which adds rows of five values to dg.
            Dg_initial() 'Create column for datagridview
            Time_on = Date.Now
            lb_timeStart.Text = "Time start: " + Time_on.Hour.ToString + ":" + Time_on.Minute.ToString
            Timer1.Enabled = True
            Timer1.Start()
            tt.SetToolTip(lb_loc, "click to show")
            tt.SetToolTip(cmb_device, "First 5 charecter of Windows device name")
            tt.SetToolTip(lb_sort, "First 5 charecter of Windows device name")

            Dim help_path As String =
                $"{Application.StartupPath}\Report on off PC.chm"
            roof_Help.HelpNamespace = help_path
            ' load_device sets SelectedIndex, which raises SelectedIndexChanged and so already
            ' runs Refresh_dg and Today_spent. OS and the stopwatches must be set before this
            ' point because Refresh_dg calls timer_check.
            load_device()
            Refresh_dg()
            ' The device tag is the first two characters of the machine name plus the last two of
            ' the DNS host name; for example, OFFICE-PC01 for both gives OF01. Both names need at
            ' least two characters or Substring throws.
            Dim pname As String = $"{Environment.MachineName.Substring(0, 2)}{Dns.GetHostName().Substring(Dns.GetHostName().Length - 2)}"
            lb_dvice.Text = $"This Device: {pname}"
            total_today = Today_spent()
            ' The app starts hidden. The tray icon and its menu are the way to show the window.
            Me.Hide()
        Catch ex As Exception
            MessageBox.Show($"Error: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(1)
        End Try
    End Sub

    ''' <summary>
    ''' Locked time is left out of every measure. On lock all three stopwatches stop, and Stop keeps
    ''' their elapsed time; run_arm's stretch is first banked in timeup_arm and then reset. On
    ''' unlock all three resume. Other switch reasons fall through the Select and change nothing.
    ''' </summary>
    Private Sub OnSessionSwitch(ByVal sender As Object, ByVal e As SessionSwitchEventArgs)
        Select Case e.Reason
            Case SessionSwitchReason.SessionLock
                'VB.NET - SessionLock event raised.
                timeup_arm += run_arm.Elapsed
                run_arm.Stop()
                run_time.Stop()
                run.Stop()
                run_arm.Reset()
            Case SessionSwitchReason.SessionUnlock

                run_arm.Start()
                run.Start()
                run_time.Start()
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the device filter. Index 0 is All, followed by each distinct non-null device_name
    ''' in table order, so rows A1, B2, A1 give All, A1, B2. Refresh_dg, Today_spent and their
    ''' callers treat index 0 as all devices and any higher index as that one device.
    ''' </summary>
    Public Sub load_device()
        Dim listunica As New List(Of String)
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            If Not IsDBNull(ds.Tables(0).Rows(i)("device_name")) Then
                Dim str As String = CStr(ds.Tables(0).Rows(i)("device_name"))
                If Not listunica.Contains(str) Then
                    listunica.Add(str)
                End If
            End If
        Next
        cmb_device.Items.Clear()
        cmb_device.Items.Add("All")
        cmb_device.Items.AddRange(listunica.ToArray)
        ' Items.Clear leaves no selection, so this assignment is always a change and fires
        ' cmb_device_SelectedIndexChanged.
        cmb_device.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Appends the finished session and saves the whole DataSet with its schema; this is where a
    ''' normal session gets persisted. pc_record is the current row count plus one, so 41 rows give
    ''' 42. version is left to its column default.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Dim row_number As Integer
        Dim pc_name As String
        Dim pc_off As DateTime
        Dim total_time As Double
        Dim myrow As DataRow
        row_number = ds.Tables("dt_timeup").Rows.Count
        pc_name = $"{Environment.MachineName.Substring(0, 2)}{Dns.GetHostName().Substring(Dns.GetHostName().Length - 2)}"
        pc_off = Date.Now
        ' spent_time is unlocked time in hours, so it can be smaller than pc_off minus pc_on. On
        ' ARM the banked timeup_arm plus the current stretch is used; elsewhere run holds the
        ' total directly. For example, 2 h 15 min gives 2.25.
        If OS.ToLower.Contains("arm") Then
            timeup_arm += run_arm.Elapsed
            total_time = timeup_arm.TotalHours
            run_arm.Stop()
        Else
            total_time = run.Elapsed.TotalHours
            run.Stop()
        End If
        RemoveHandler SystemEvents.SessionSwitch, AddressOf OnSessionSwitch
        myrow = ds.Tables("dt_timeup").NewRow
        ' Time_on is the moment Load ran, so pc_on is the time the app started.
        myrow("pc_on") = Time_on
        myrow("pc_record") = row_number + 1
        myrow("device_name") = pc_name
        myrow("pc_off") = pc_off
        myrow("spent_time") = total_time
        ds.Tables("dt_timeup").Rows.Add(myrow)
        ds.WriteXml(db_loc, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Builds the dt_timeup schema, writes it to db_loc and saves the path in My.Settings. The
    ''' column order pc_on, pc_off, pc_record, device_name, version, spent_time is what
    ''' ExportDataSetToExcel relies on when it skips index 4 and formats index 5.
    ''' </summary>
    Private Sub Default_database()
        Dim column As DataColumn
        Dim dt As DataTable = New DataTable("dt_timeup")

        'Creat column (pc_on)
        column = New DataColumn()
        column.ColumnName = "pc_on"
        column.DataType = System.Type.GetType("System.DateTime")
        column.AllowDBNull = True
        dt.Columns.Add(column)

        'Create column (pc_off)
        column = New DataColumn()
        column.ColumnName = "pc_off"
        column.DataType = System.Type.GetType("System.DateTime")
        column.AllowDBNull = True
        dt.Columns.Add(column)

        'Creat column (pc_record)
        column = New DataColumn()
        column.ColumnName = "pc_record"
        column.DataType = System.Type.GetType("System.Int32")
        column.AllowDBNull = True
        dt.Columns.Add(column)

        'Creat column (pc_name)
        column = New DataColumn()
        column.ColumnName = "device_name"
        column.DataType = System.Type.GetType("System.String")
        column.AllowDBNull = True
        dt.Columns.Add(column)

        'Creat column (Version)
        column = New DataColumn()
        column.ColumnName = "version"
        column.DataType = System.Type.GetType("System.Int32")
        column.AllowDBNull = False
        ' version cannot be null, so rows that never set it, such as those from FormClosed, get 2.
        column.DefaultValue = 2
        dt.Columns.Add(column)

        'Creat column (spent_time)
        column = New DataColumn()
        column.ColumnName = "spent_time"
        column.DataType = System.Type.GetType("System.Double")
        column.AllowDBNull = True
        dt.Columns.Add(column)

        ds.Tables.Add(dt)
        ' WriteXmlSchema writes only the XSD, so the new file holds the table definition and no
        ' rows.
        ds.WriteXmlSchema(db_loc)
        ' Load's ReadXml adds the table from the file's schema, so it must not stay in ds here.
        ds.Tables.Remove(dt)
        ' Load reads the path from the setting_db text file, not from this setting.
        My.Settings.db_location = db_loc
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Sets up five unbound columns: row number, Time On, Time Off, Spent and Device. Sorting is
    ''' turned off so the user cannot move the day-total rows away from the sessions that Refresh_dg
    ''' places above them.
    ''' </summary>
    Private Sub Dg_initial()
        'Initial Data grid view
        dg.ColumnCount = 5
        dg.MultiSelect = False
        dg.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dg.RowHeadersWidth = 25
        dg.Columns(0).Width = 37
        dg.Columns(1).Width = 118
        dg.Columns(2).Width = 115
        dg.Columns(3).Width = 60
        dg.Columns(4).Width = 48
        dg.Columns(0).HeaderText = "X"
        dg.Columns(1).HeaderText = "Time On"
        dg.Columns(2).HeaderText = "Time Off"
        dg.Columns(3).HeaderText = "Spent"
        dg.Columns(4).HeaderText = "Device"
        dg.Columns(0).Resizable = DataGridViewTriState.False
        dg.Columns(1).Resizable = DataGridViewTriState.False
        dg.Columns(2).Resizable = DataGridViewTriState.False
        dg.Columns(3).Resizable = DataGridViewTriState.False
        dg.Columns(4).Resizable = DataGridViewTriState.False
        dg.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        dg.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        dg.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        dg.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
        dg.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    ''' <summary>
    ''' Formats decimal hours as h:mm, rounded to the nearest minute. For example, 2.75 gives 2 and
    ''' 45, shown as 2:45. For 1.9999 the minutes are 59.994, which rounds to 60 and carries over to
    ''' 2:00. Hours are not capped, so 30.5 gives 30:30.
    ''' </summary>
    Private Function Convert_Hours_String(d_time As Double) As String
        Dim hours As Integer = CInt(Math.Floor(d_time))
        Dim minutes As Integer = CInt(Math.Round((d_time - hours) * 60))
        If minutes = 60 Then
            hours += 1
            minutes = 0
        End If
        Return $"{hours}:{minutes:D2}"
    End Function

    ''' <summary>
    ''' Turns decimal hours into a number whose fractional digits are the minutes, for chart labels.
    ''' For example, 2.5 h gives "2.30", which is 2.3, and 1.0833 h gives 1.05. The culture's
    ''' decimal separator is used because CDbl parses with the current culture. If anything throws,
    ''' the function ends without a Return and yields 0.
    ''' </summary>
    Private Function Convert_Hours_double(d_time As Double) As Double
        Try

            Dim hours As Integer = CInt(Math.Floor(d_time))
            Dim minutes As Integer = CInt(Math.Round((d_time - hours) * 60))
            If minutes = 60 Then
                hours += 1
                minutes = 0
            End If
            ' Lấy ký tự phân cách thập phân từ CultureInfo
            Dim decimalSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

            ' Sử dụng ký tự phân cách thập phân trong kết quả
            Dim result As String = $"{hours}{decimalSeparator}{minutes:D2}"
            Return CDbl(result)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' While cform is False, every close request is cancelled and the form is only hidden. The app
    ''' and its stopwatches keep running in the tray.
    ''' </summary>
    Private Sub Form1_closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If cform = False Then
            e.Cancel = True
            Me.Hide()
            Me.WindowState = FormWindowState.Minimized
        End If
    End Sub

    ''' <summary>
    ''' Sums spent_time of completed rows whose pc_on falls on today's date, for all devices or only
    ''' the selected one. A session counts on the day it started, even if it ended after midnight.
    ''' With no selection (SelectedIndex -1) neither branch runs and 0 is returned.
    ''' </summary>
    Public Function Today_spent() As Double
        Dim total_time As Double = 0
        Dim total_thisday As TimeSpan
        Dim today As DateTime = DateTime.Now.Date
        Dim search_mode As Integer = -1

        If cmb_device.SelectedIndex = 0 Then
            search_mode = 1
        ElseIf cmb_device.SelectedIndex > 0 Then
            search_mode = 2
        End If

        If search_mode = 1 Then
            For Each row As DataRow In ds.Tables(0).Rows

                If Not IsDBNull(row.Item("pc_on")) Then
                    If Not IsDBNull(row.Item("pc_off")) Then
                        Dim time_on As Date = row.Item("pc_on")
                        Dim time_off As Date = row.Item("pc_off")

                        If time_on.Date = today Then
                            total_thisday = TimeSpan.FromHours(row.Item("spent_time"))
                            total_time += total_thisday.TotalHours
                        End If
                    End If

                End If
            Next
        ElseIf search_mode = 2 Then
            For Each row As DataRow In ds.Tables(0).Rows

                If Not IsDBNull(row.Item("pc_on")) Then
                    If Not IsDBNull(row.Item("pc_off")) Then
                        If Not IsDBNull(row.Item("device_name")) Then
                            Dim time_on As Date = row.Item("pc_on")
                            Dim time_off As Date = row.Item("pc_off")
                            Dim device As String = row.Item("device_name")
                            ' The row must match both today's date and the device text shown in
                            ' the combo.
                            If time_on.Date = today And device = cmb_device.SelectedItem.ToString Then
                                total_thisday = TimeSpan.FromHours(row.Item("spent_time"))
                                total_time += total_thisday.TotalHours
                            End If

                        End If
                    End If
                End If
            Next
        End If
        Return total_time
    End Function

    ''' <summary>
    ''' Rebuilds the grid newest first, with a green total row after each day's sessions; rows
    ''' without pc_off are left out. For example, sessions Tue 08:00 (3 h), Mon 14:00 (1 h) and Mon
    ''' 09:00 (2 h) give: the Tue row, Total Tuesday 3:00↑, the Mon 14:00 row, the Mon 09:00 row,
    ''' then Total Monday 3:00↑.
    ''' </summary>
    Public Sub Refresh_dg()
        ' Updates the session labels first, so they are current whenever the grid is rebuilt.
        timer_check()
        Dim if_date As Date
        Dim time_on, time_off, first_date As Date
        Dim device As String
        Dim time_ontime As String = "dd.MM.yy HH:mm"
        Dim total_time As New TimeSpan()
        Dim count_record As Integer
        Dim sum_days As Double
        Dim total_time_all_date As Double
        Dim count_summary As Integer
        Dim total_days As Integer
        Dim total_records As Integer
        Dim search_mode As Integer = -1

        'Create style text for row datagridview
        Dim total_footer_style As New DataGridViewCellStyle
        Dim device_style As New DataGridViewCellStyle
        device_style.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
        total_footer_style.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        total_footer_style.Alignment = DataGridViewContentAlignment.MiddleCenter
        total_footer_style.ForeColor = Color.Green

        'Sort by device
        If cmb_device.SelectedIndex = 0 Then
            'All device
            search_mode = 1
        ElseIf cmb_device.SelectedIndex > 0 Then
            'device select
            search_mode = 2
        End If
        dg.Rows.Clear() 'Clear data grid
        'Sort by Time - DESC
        Dim sort_time = New DataView
        sort_time.Table = ds.Tables(0)
        ' The ascending sort combined with the reverse loops below produces newest-first rows, and
        ' index 0 is always the oldest row.
        sort_time.Sort = "pc_on ASC"

        Dim total_useful_record As Integer = sort_time.Count
        If search_mode = 1 Then
            For i As Integer = sort_time.Count - 1 To 0 Step -1
                if_date = CDate(sort_time(i)("pc_on"))
                Dim if_record As Integer = CInt(sort_time(i)("pc_record"))
                ' A null device name is shown as the text null.
                If IsDBNull(sort_time(i)("device_name")) Then
                    device = "null"
                Else
                    device = CStr(sort_time(i)("device_name"))
                End If

                'Handle Null record
                If Not IsDBNull(sort_time(i)("pc_off")) Then
                    total_days += 1
                    time_off = sort_time(i)("pc_off")
                    time_on = sort_time(i)("pc_on")
                    If IsDBNull(sort_time(i)("spent_time")) Then
                        total_time = TimeSpan.FromHours(0)
                    Else
                        total_time = TimeSpan.FromHours(sort_time(i)("spent_time"))
                    End If

                    total_useful_record -= 1
                    ' The first completed session seen, which is the newest, opens the first day
                    ' group.
                    If total_days = 1 Then
                        first_date = time_on
                    End If
                    'add date sumary
                    Dim temp As Integer
                    ' A day break is detected by the date. The total row uses the previous day's
                    ' sum, then sum_days restarts with the current session.
                    If first_date.Date <> time_on.Date Then
                        ' The total row shows the weekday, the day number with the culture's month
                        ' name, and the summed h:mm. The ↑ points at the sessions above it.
                        temp = dg.Rows.Add("", "Total " & first_date.DayOfWeek.ToString, first_date.Day.ToString & "." & MonthName(first_date.Month, False), Convert_Hours_String(sum_days) & "↑")
                        first_date = time_on
                        total_time_all_date += total_time.TotalHours
                        sum_days = 0
                        sum_days += total_time.TotalHours
                        count_summary = count_summary + 1
                        dg.Rows(temp).Cells(1).Style.ForeColor = Color.Green
                        dg.Rows(temp).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Rows(temp).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Rows(temp).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Rows(temp).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Rows(temp).Cells(2).Style.ForeColor = Color.Green
                        dg.Rows(temp).Cells(3).Style.ForeColor = Color.Green
                        ' Assigning total_footer_style replaces the cell's whole style, so this
                        ' cell takes that style's green colour, centred alignment and larger font.
                        dg.Rows(temp).Cells(3).Style = total_footer_style
                    Else
                        sum_days += total_time.TotalHours
                        total_time_all_date += total_time.TotalHours
                    End If
                    ' total_useful_record starts at Count and is decremented before each use,
                    ' so the first column counts down from the newest session.
                    Dim index As Integer = dg.Rows.Add(total_useful_record, time_on.ToString(time_ontime), time_off.ToString(time_ontime), Convert_Hours_String(total_time.TotalHours), device)
                    dg.Rows(index).Cells(4).Style.Font = device_style.Font
                    ' Index 0 is the oldest row, so the last open day group is closed here. If
                    ' that row has no pc_off this block is not reached and no closing total is
                    ' written.
                    If i = 0 Then
                        Dim index_end As Integer = dg.Rows.Add("", "Total " + first_date.DayOfWeek.ToString, time_on.Day.ToString & "." & MonthName(time_on.Month, False), Convert_Hours_String(sum_days) & "↑")
                        dg.Rows(index_end).Cells(1).Style.ForeColor = Color.Green
                        dg.Rows(index_end).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Rows(index_end).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Rows(index_end).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Rows(index_end).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Rows(index_end).Cells(2).Style.ForeColor = Color.Green
                        dg.Rows(index_end).Cells(3).Style.ForeColor = Color.Green
                        dg.Rows(index_end).Cells(3).Style = total_footer_style
                    End If
                End If

            Next i
        ElseIf search_mode = 2 Then
            ' Only the selected device's rows, so that index 0 is its oldest row.
            sort_time.RowFilter = "device_name = '" & cmb_device.SelectedItem.ToString.Replace("'", "''") & "'"
            ' In this mode the number column counts up from 1 at the device's newest session,
            ' whereas the all-devices branch counts down.
            For i As Integer = sort_time.Count - 1 To 0 Step -1
                if_date = CDate(sort_time(i)("pc_on"))
                Dim if_record As Integer = CInt(sort_time(i)("pc_record"))
                If IsDBNull(sort_time(i)("device_name")) Then
                    device = "null"
                Else
                    device = CStr(sort_time(i)("device_name"))
                End If
                'Handle Null record
                If Not IsDBNull(sort_time(i)("pc_off")) And Not IsDBNull(sort_time(i)("device_name")) Then
                    If sort_time(i)("device_name") = cmb_device.SelectedItem Then
                        count_record += 1
                        time_off = sort_time(i)("pc_off")
                        time_on = sort_time(i)("pc_on")
                        total_time = TimeSpan.FromHours(sort_time(i)("spent_time"))
                        total_useful_record -= 1
                        total_records += 1
                        If count_record = 1 Then
                            first_date = time_on
                        End If
                        ' Same day-break rule as the all-devices branch: the total for
                        ' first_date's day is written before the first session of the next older
                        ' day.
                        If first_date.Date <> time_on.Date Then
                            Dim index_end As Integer = dg.Rows.Add("", "Total " + first_date.DayOfWeek.ToString, first_date.Day.ToString & "." & MonthName(first_date.Month, False), Convert_Hours_String(sum_days) & "↑")
                            first_date = time_on
                            total_time_all_date += total_time.TotalHours
                            sum_days = 0
                            sum_days += total_time.TotalHours
                            count_summary = count_summary + 1
                            dg.Rows(index_end).Cells(1).Style.ForeColor = Color.Green
                            dg.Rows(index_end).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(index_end).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(index_end).Cells(2).Style.ForeColor = Color.Green
                            dg.Rows(index_end).Cells(3).Style.ForeColor = Color.Green
                            dg.Rows(index_end).Cells(3).Style = total_footer_style
                        Else
                            sum_days += total_time.TotalHours
                            total_time_all_date += total_time.TotalHours
                        End If
                        Dim index As Integer = dg.Rows.Add(total_records, time_on.ToString(time_ontime), time_off.ToString(time_ontime), Convert_Hours_String(total_time.TotalHours), device)
                        dg.Rows(index).Cells(4).Style.Font = device_style.Font
                        If i = 0 Then
                            Dim index_end As Integer = dg.Rows.Add("", "Total " + first_date.DayOfWeek.ToString, time_on.Day.ToString & "." & MonthName(time_on.Month, False), Convert_Hours_String(sum_days) & "↑")
                            dg.Rows(index_end).Cells(1).Style.ForeColor = Color.Green
                            dg.Rows(index_end).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(index_end).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(index_end).Cells(2).Style.ForeColor = Color.Green
                            dg.Rows(index_end).Cells(3).Style.ForeColor = Color.Green
                            dg.Rows(index_end).Cells(3).Style = total_footer_style
                        End If
                    End If
                End If

            Next i
        End If

    End Sub


#End Region

#Region "Event"

    ''' <summary>
    ''' A single click only makes the form visible. Its WindowState is not changed, unlike the
    ''' double-click handler.
    ''' </summary>
    Private Sub ni_MouseClick(sender As Object, e As MouseEventArgs) Handles ni.MouseClick
        Me.Show()
    End Sub

    ''' <summary>
    ''' Jumps to the newest session on the picked date. The grid is newest first, so the first row
    ''' from the top whose Time On text parses to that date is selected. Total rows fail the parse
    ''' and are skipped. The format string must match time_ontime in Refresh_dg.
    ''' </summary>
    Private Sub Date_search_CloseUp(sender As Object, e As EventArgs) Handles calender.CloseUp
        Try
            Dim index As Integer = 0
            Dim dateFormat As String = "dd.MM.yy HH:mm"
            Dim provider As CultureInfo = CultureInfo.InvariantCulture
            Dim res As DateTime
            Dim foundMatch As Boolean = False
            Dim selectedRowIndex As Integer
            For index = 0 To dg.RowCount - 1
                res = Nothing
                If DateTime.TryParseExact(dg.Rows(index).Cells(1).Value, dateFormat, provider, DateTimeStyles.None, res) Then
                    If res.Date = calender.Value.Date Then
                        selectedRowIndex = index
                        foundMatch = True
                        Exit For
                    End If
                End If
            Next
            If foundMatch Then
                dg.Rows(selectedRowIndex).Selected = True
                ' Scrolls so that the match is the first visible row.
                dg.FirstDisplayedScrollingRowIndex = selectedRowIndex
            Else
                MsgBox("No data on this date!", MsgBoxStyle.Information, "Oobs!")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Minimising hides the form. ShowInTaskbar is off, so the tray icon is the way back.
    ''' </summary>
    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Switching TopMost on and then off brings the window to the front without leaving it always
    ''' on top.
    ''' </summary>
    Private Sub ni_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ni.MouseDoubleClick
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.TopMost = True
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' cform must be set before the main form is closed. Otherwise FormClosing would cancel the
    ''' close. Closing the form, not Application.Exit, raises FormClosed, which records the session.
    ''' </summary>
    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cm_close.Click
        cform = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each tick refreshes the session and today labels.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        timer_check()
    End Sub

#End Region

    ''' <summary>
    ''' Shows the current session and today's running total, without locked time because run and
    ''' run_time are paused on lock. For example, 1.5 h in this session with total_today at 3.25
    ''' gives lb_tup 1:30 and lb_ttoday 4:45.
    ''' </summary>
    Private Sub timer_check()
        Dim tstart As TimeSpan = New TimeSpan()
        If OS.ToLower.Contains("arm") Then
            tstart = run_time.Elapsed
        Else
            tstart = run.Elapsed
        End If
        Dim today_with_session = tstart.TotalHours + total_today
        ' Rewrites the start label with zero padding, for example 09:05 where Load wrote 9:5.
        lb_timeStart.Text = "Time start: " + Time_on.Hour.ToString("D2") + ":" + Time_on.Minute.ToString("D2")
        lb_tup.Text = Convert_Hours_String(tstart.TotalHours)
        lb_ttoday.Text = Convert_Hours_String(today_with_session)
    End Sub

    ''' <summary>
    ''' Keeps the per-user Run registry value named rof in line with My.Settings.Start. The value is
    ''' added with the executable path when the setting is on and the value is absent, and deleted
    ''' when the setting is off and the value is present. An existing value is left as it is,
    ''' whatever path it holds.
    ''' </summary>
    Public Sub Startup_check()
        If My.Settings.Start = True Then
            Dim app_path As String = Application.ExecutablePath
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run",
                                             "rof", Nothing) Is Nothing Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run",
                                              "rof", app_path)
            End If
        Else
            If Not My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run",
                                                 "rof", Nothing) Is Nothing Then
                ' Passing True opens the key as writable, which DeleteValue requires.
                Dim rk As RegistryKey =
                        Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                rk.DeleteValue("rof")
                rk.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Does the same as double-clicking the tray icon.
    ''' </summary>
    Private Sub cm_show_Click(sender As Object, e As EventArgs) Handles cm_show.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.TopMost = True
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Toggles the label between the placeholder text and the full database path; the test is a
    ''' Contains on the placeholder.
    ''' </summary>
    Private Sub lb_loc_Click(sender As Object, e As EventArgs) Handles lb_loc.Click
        If lb_loc.Text.Contains("Location data>") Then
            lb_loc.Text = db_loc
            tt.SetToolTip(lb_loc, "click to hide")
        Else
            lb_loc.Text = "Location data>"
            tt.SetToolTip(lb_loc, "click to show")
        End If
    End Sub

    ''' <summary>
    ''' Looks up the data row that matches the selected grid row. Total rows have an empty first
    ''' cell, so they get the prompt instead. pc_on is cut to whole minutes because the grid text
    ''' has no seconds, and the loop stops at the first match.
    ''' </summary>
    Private Sub cm2_dbefor_Click(sender As Object, e As EventArgs)
        If dg.SelectedRows.Count > 0 Then
            Dim Selected_row As DataGridViewRow = dg.SelectedRows(0)
            If String.IsNullOrEmpty(Selected_row.Cells(0).Value) Then
                Selected_row.Cells(0).Value.ToString()
                MsgBox("select date", MsgBoxStyle.Information)
            Else
                Dim selected_time As Date
                ' Reads the dd.MM.yy HH:mm text with the current culture. If parsing fails,
                ' selected_time keeps its default value.
                Date.TryParse(Selected_row.Cells(1).Value, selected_time)
                For index As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    'find row of data table
                    Dim thisdate As Date
                    thisdate = Nothing
                    thisdate = CDate(ds.Tables(0).Rows(index).Item("pc_on"))
                    thisdate = New Date(thisdate.Year, thisdate.Month, thisdate.Day, thisdate.Hour, thisdate.Minute, 0)
                    If selected_time = thisdate Then
                        Exit For
                    End If
                Next

            End If
        End If
    End Sub

#Region "Draw chart"

#End Region


    ''' <summary>
    ''' Works on the table copy returned by Copy, so rows are removed from that copy. index must
    ''' leave at least one row after it: with 10 rows, index 8 removes only row 9, while index 9 is
    ''' rejected.
    ''' </summary>
    Private Sub DeleteRowsAfter(index As Integer)
        'dt (pc_on,pc_off,pc_record,device_name,version,spent_time)
        Dim dataTable As DataTable
        dataTable = ds.Tables(0).Copy()
        If dataTable Is Nothing Then
            MessageBox.Show("Table not found in dataset.")
            Exit Sub
        End If

        If index < 0 OrElse index >= dataTable.Rows.Count - 1 Then
            MessageBox.Show("Invalid index or no rows to delete after.")
            Exit Sub
        End If

        For i As Integer = dataTable.Rows.Count - 1 To index + 1 Step -1
            dataTable.Rows.RemoveAt(i)
        Next

        MessageBox.Show("Rows after index " & index & " have been deleted from the DataTable.")
    End Sub

    ''' <summary>
    ''' Adds 3001 back-to-back five-hour rows in which each pc_off is the next row's pc_on.
    ''' spent_time and device_name are not set on these rows.
    ''' </summary>
    Private Sub Create_enormous_data()
        Dim startDate As New DateTime(2021, 1, 1, 0, 0, 0)

        For i As Integer = 0 To 3000
            Dim pconValue As DateTime = startDate
            startDate = startDate.AddHours(5)

            Dim newRow As DataRow = ds.Tables(0).NewRow()
            newRow("pc_on") = pconValue
            newRow("pc_record") = i + 1
            newRow("pc_off") = startDate

            ds.Tables(0).Rows.Add(newRow)
        Next
    End Sub

    ''' <summary>
    ''' Sums wall-clock hours per weekday (pc_off minus pc_on, not spent_time) for completed
    ''' sessions whose pc_on lies between tp1 and tp2 on the time_picker form. It can be limited to
    ''' one device, and it draws seven columns. Locked time is therefore included in this chart.
    ''' </summary>
    Public Sub draw_chart_custom()
        Dim device_ As String = Nothing
        Dim search_mode As Integer = -1
        Dim sum_hours(6) As Double
        If My.Forms.time_picker.cmb_device.SelectedIndex = 0 Then
            search_mode = 1
        ElseIf My.Forms.time_picker.cmb_device.SelectedIndex > 0 Then
            search_mode = 2
            device_ = My.Forms.time_picker.cmb_device.SelectedItem.ToString()
        End If

        If search_mode = 1 Then
            For Index As Integer = 0 To ds.Tables(0).Rows.Count - 1
                If Not IsDBNull(ds.Tables(0).Rows(Index)("pc_off")) Then
                    Dim time_on As Date = ds.Tables(0).Rows(Index)("pc_on")
                    Dim time_off As Date = ds.Tables(0).Rows(Index)("pc_off")
                    If time_on >= My.Forms.time_picker.tp1.Value And time_on <= My.Forms.time_picker.tp2.Value Then
                        Dim total_time = time_off.Subtract(time_on)
                        'Monday = 0 ; Sunday = 6
                        Dim indexday As Integer = (CType(time_on.DayOfWeek, Integer) + 6) Mod 7
                        sum_hours(indexday) += total_time.TotalHours
                    End If
                End If
            Next
        ElseIf search_mode = 2 Then
            For Index As Integer = 0 To ds.Tables(0).Rows.Count - 1
                If Not IsDBNull(ds.Tables(0).Rows(Index)("pc_off")) Then
                    Dim time_on As Date = ds.Tables(0).Rows(Index)("pc_on")
                    Dim time_off As Date = ds.Tables(0).Rows(Index)("pc_off")

                    If time_on >= My.Forms.time_picker.tp1.Value And time_on <= My.Forms.time_picker.tp2.Value Then
                        If Not IsDBNull(ds.Tables(0).Rows(Index)("device_name")) Then
                            If ds.Tables(0).Rows(Index)("device_name") = device_ Then
                                Dim total_time = time_off.Subtract(time_on)
                                'Monday = 0 ; Sunday = 6
                                Dim indexday As Integer = (CType(time_on.DayOfWeek, Integer) + 6) Mod 7
                                sum_hours(indexday) += total_time.TotalHours
                            End If
                        End If
                    End If
                End If
            Next
        End If

        My.Forms.chart.Show()

        My.Forms.chart.ch.ChartAreas.Clear()
        My.Forms.chart.ch.Series.Clear()
        My.Forms.chart.ch.Legends.Clear()

        My.Forms.chart.ch.BorderlineDashStyle = ChartDashStyle.Solid
        My.Forms.chart.ch.BorderlineWidth = 1
        My.Forms.chart.ch.BorderlineColor = Color.Black
        ' Tạo và cấu hình ChartArea
        Dim chartArea As New ChartArea("MainArea")
        My.Forms.chart.ch.ChartAreas.Add(chartArea)
        With My.Forms.chart.ch.ChartAreas("MainArea")
            '-------------------------------
            .AxisX.LineWidth = 0  ' Ẩn đường line trục X
            .AxisX.MajorGrid.Enabled = False  ' Ẩn đường grid chính trục X
            .AxisX.MinorGrid.Enabled = False  ' Ẩn đường rãnh phụ của trục X
            .AxisX.MinorGrid.LineDashStyle = ChartDashStyle.Dash ' Đổi kiểu đường rãnh phụ thành gạch đứt
            .AxisX.MajorTickMark.Enabled = False  ' Ẩn dấu vạch chính của trục X
            .AxisX.MinorTickMark.Enabled = False  ' Ẩn dấu vạch phụ của trục X
            .AxisX.LabelStyle.Enabled = True  ' Giữ lại hiển thị số trên trục X
            '-------------------------------
            .AxisY.LineWidth = 0  ' Ẩn đường line trục Y
            .AxisY.MajorGrid.Enabled = False  ' Ẩn đường grid chính trục Y
            .AxisY.MinorGrid.Enabled = False  ' Ẩn đường rãnh phụ của trục Y
            .AxisY.MinorGrid.LineDashStyle = ChartDashStyle.Dash ' Đổi kiểu đường rãnh phụ thành gạch đứt
            .AxisY.MajorTickMark.Enabled = False  ' Ẩn dấu vạch chính của trục Y
            .AxisY.MinorTickMark.Enabled = False  ' Ẩn dấu vạch phụ của trục Y
            .AxisY.LabelStyle.Enabled = False

        End With

        '    (Monday, Tuesday, Wednesday, Thursday, Friday, Saturday, Sunday)
        Dim TotalTimeSeries As New Series("Average Time Spent")
        TotalTimeSeries.ChartType = SeriesChartType.Column

        ' DayNames is ordered from Sunday whatever FirstDayOfWeek says. Rotating by FirstDayOfWeek
        ' (Monday = 1) gives Monday through Sunday, lining up with sum_hours, and each name is cut
        ' to three characters.
        Dim culture_day As Globalization.CultureInfo = CultureInfo.CurrentCulture.Clone()
        culture_day.DateTimeFormat.FirstDayOfWeek = DayOfWeek.Monday
        Dim days As String() = culture_day.DateTimeFormat.DayNames
        Dim firstDayIndex As Integer = CType(culture_day.DateTimeFormat.FirstDayOfWeek, Integer)
        Dim monday_first_days As String() = days.Skip(firstDayIndex).Concat(days.Take(firstDayIndex)).ToArray()
        Dim shortdate As String() = New String(7) {}

        For i As Integer = 0 To monday_first_days.Length - 1
            shortdate(i) = monday_first_days(i).Substring(0, 3)
        Next
        'Average
        shortdate(7) = "Avg"
        ' The loop stops at index 6, so only seven points are drawn here and the Avg label is not
        ' used.
        For i As Integer = 0 To shortdate.Length - 2
            ' Values pass through Convert_Hours_double, so 2.5 h shows as 2.3.
            TotalTimeSeries.Points.AddXY(shortdate(i), Convert_Hours_double(sum_hours(i)))
        Next

        My.Forms.chart.ch.Series.Add(TotalTimeSeries)


        ' The title shows the picker range as day.month.year without zero padding.
        Dim info_date As DateTime = My.Forms.time_picker.tp1.Value
        My.Forms.chart.ch.Titles.Clear()

        Dim dayFrom As String = $"{info_date.Day}.{info_date.Month}.{info_date.Year}"
        info_date = My.Forms.time_picker.tp2.Value
        Dim dayUntil As String = $"{info_date.Day}.{info_date.Month}.{info_date.Year}"
        Dim formattedString As String = $"Average Time Spent ({dayFrom} - {dayUntil})"

        Dim titleextra As New Title
        titleextra.Text = formattedString
        titleextra.Font = New Font("Arial", 12, FontStyle.Italic)
        titleextra.ForeColor = My.Settings.chart_custom_color
        titleextra.BackColor = My.Settings.chart_custom_bcolor
        titleextra.Alignment = ContentAlignment.TopCenter
        ' This second BackColor assignment replaces the setting-based one, so the title background
        ' ends up LightGray.
        titleextra.BackColor = Color.LightGray
        titleextra.BorderColor = Color.Black
        titleextra.BorderDashStyle = ChartDashStyle.Solid
        titleextra.BorderWidth = 1
        My.Forms.chart.ch.Titles.Add(titleextra)
        My.Forms.chart.ch.ChartAreas("MainArea").AxisX.LabelStyle.Font = New Font("Arial", 10, FontStyle.Italic)

        My.Forms.chart.ch.Update()

        TotalTimeSeries.Color = Color.SkyBlue
        TotalTimeSeries.IsValueShownAsLabel = True
    End Sub


    ''' <summary>
    ''' Sets the chart form's mode before drawing the all-time weekday averages.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs)
        My.Forms.chart.search_mode = 1
        draw_chart_average()
    End Sub

    ''' <summary>
    ''' Draws the average spent_time per session for each weekday over the whole table, plus an Avg
    ''' column of total hours divided by the number of days. For example, Mon 2 h, Mon 4 h and Tue 3
    ''' h give Monday 3.0, Tuesday 3.0 and Avg 9 / 2 = 4.5, which shows as 4.3 after
    ''' Convert_Hours_double.
    ''' </summary>
    Public Sub draw_chart_average()
        Dim dataByWeekday(6) As List(Of Double)
        Dim average_total_time_all_date As Double
        Dim total_all_work_date As Double
        Dim total_time As New TimeSpan()
        ' The title's range comes from the first and last rows in table order, so the table needs
        ' at least one row here.
        Dim first_row_date As System.DateTime = ds.Tables(0).Rows(0)("pc_on")
        Dim first_date As New Date()
        Dim days As Integer = 1
        Dim lastdate As DateTime = ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1)("pc_on")
        Dim average_time_by_day(6) As Double
        'Create list counter day for every day from (monday-sunday)
        For i As Integer = 0 To 6
            dataByWeekday(i) = New List(Of Double)()
        Next
        Dim count_record As Integer
        ' Rows are walked from the last index down, and only completed rows with a pc_off are
        ' counted.
        For Index As Integer = ds.Tables(0).Rows.Count - 1 To 0 Step -1
            Dim time_on As Date = ds.Tables(0).Rows(Index)("pc_on")
            If Not IsDBNull(ds.Tables(0).Rows(Index)("pc_off")) Then
                count_record += 1
                Dim time_off As Date = ds.Tables(0).Rows(Index)("pc_off")
                time_on = ds.Tables(0).Rows(Index)("pc_on")
                total_time = TimeSpan.FromHours(ds.Tables(0).Rows(Index)("spent_time"))
                If count_record = 1 Then
                    first_date = time_on
                End If
                ' The raw DayOfWeek index is used here, with Sunday as 0. The remap to
                ' Monday-first happens when the averages are taken.
                Dim indexday As Integer = CType(time_on.DayOfWeek, Integer)
                dataByWeekday(indexday).Add(total_time.TotalHours)
                ' days starts at 1 and counts changes of date between consecutive completed rows
                ' in table order. It equals the number of distinct dates only when the rows are
                ' grouped by date.
                If first_date.Date <> time_on.Date Then
                    first_date = time_on
                    days += 1
                    total_all_work_date += total_time.TotalHours
                Else
                    total_all_work_date += total_time.TotalHours
                End If
                average_total_time_all_date += total_time.TotalHours
            End If
        Next


        'Calculate average hour
        Dim averageTimeByWeekday(6) As Double
        For weekdayIndex As Integer = 0 To 6
            ' Maps Sunday (0) to 6 and Monday (1) to 0, so averageTimeByWeekday is Monday-first
            ' like the labels. Weekdays with no sessions stay 0.
            Dim adjustedIndex As Integer = (weekdayIndex + 6) Mod 7
            If dataByWeekday(weekdayIndex) IsNot Nothing AndAlso dataByWeekday(weekdayIndex).Count > 0 Then
                'Thứ 2 =0 ; chủ nhật =6
                Dim average_time As Double = dataByWeekday(weekdayIndex).Sum() / dataByWeekday(weekdayIndex).Count
                averageTimeByWeekday(adjustedIndex) = average_time
            End If
        Next

        My.Forms.chart.Show()
        My.Forms.chart.ch.ChartAreas.Clear()
        My.Forms.chart.ch.Series.Clear()
        My.Forms.chart.ch.Legends.Clear()

        My.Forms.chart.ch.BorderlineDashStyle = ChartDashStyle.Solid
        My.Forms.chart.ch.BorderlineWidth = 1
        My.Forms.chart.ch.BorderlineColor = Color.Black
        ' Tạo và cấu hình ChartArea

        Dim chartArea As New ChartArea("MainArea")
        chartArea.BackColor = My.Settings.chart_avg_bcolor
        My.Forms.chart.ch.ChartAreas.Add(chartArea)
        With My.Forms.chart.ch.ChartAreas("MainArea")

            '-------------------------------
            .AxisX.LineWidth = 0  ' Ẩn đường line trục X
            .AxisX.MajorGrid.Enabled = False  ' Ẩn đường grid chính trục X
            .AxisX.MinorGrid.Enabled = False  ' Ẩn đường rãnh phụ của trục X
            .AxisX.MinorGrid.LineDashStyle = ChartDashStyle.Dash ' Đổi kiểu đường rãnh phụ thành gạch đứt
            .AxisX.MajorTickMark.Enabled = False  ' Ẩn dấu vạch chính của trục X
            .AxisX.MinorTickMark.Enabled = False  ' Ẩn dấu vạch phụ của trục X
            .AxisX.LabelStyle.Enabled = True  ' Giữ lại hiển thị số trên trục X
            '-------------------------------
            .AxisY.LineWidth = 0  ' Ẩn đường line trục Y
            .AxisY.MajorGrid.Enabled = False  ' Ẩn đường grid chính trục Y
            .AxisY.MinorGrid.Enabled = False  ' Ẩn đường rãnh phụ của trục Y
            .AxisY.MinorGrid.LineDashStyle = ChartDashStyle.Dash ' Đổi kiểu đường rãnh phụ thành gạch đứt
            .AxisY.MajorTickMark.Enabled = False  ' Ẩn dấu vạch chính của trục Y
            .AxisY.MinorTickMark.Enabled = False  ' Ẩn dấu vạch phụ của trục Y
            .AxisY.LabelStyle.Enabled = False

        End With
        Dim TotalTimeSeries As New Series("Average Time Spent")
        TotalTimeSeries.ChartType = SeriesChartType.Column

        Dim culture_day As Globalization.CultureInfo = CultureInfo.CurrentCulture.Clone()
        culture_day.DateTimeFormat.FirstDayOfWeek = DayOfWeek.Monday
        Dim days_ As String() = culture_day.DateTimeFormat.DayNames
        Dim firstDayIndex As Integer = CType(culture_day.DateTimeFormat.FirstDayOfWeek, Integer)
        Dim monday_first_days As String() = days_.Skip(firstDayIndex).Concat(days_.Take(firstDayIndex)).ToArray()
        Dim shortdate As String() = New String(7) {}

        For i As Integer = 0 To monday_first_days.Length - 1
            shortdate(i) = monday_first_days(i).Substring(0, 3)
        Next
        'Average
        shortdate(7) = "Avg"
        ' days is at least 1, so this division never divides by zero.
        average_total_time_all_date = average_total_time_all_date / days
        Dim boldFont As New Font("Arial", 10, FontStyle.Bold)
        For i As Integer = 0 To 6
            TotalTimeSeries.Points.AddXY(shortdate(i), Convert_Hours_double(averageTimeByWeekday(i)))
            TotalTimeSeries.Points(i).Font = boldFont
        Next
        TotalTimeSeries.Points.AddXY(shortdate(7), Convert_Hours_double(average_total_time_all_date))
        ' The Avg column gets its own blue point colour. The series colour set at the end applies
        ' to the other points.
        TotalTimeSeries.Points(7).Color = Color.Blue
        My.Forms.chart.ch.Series.Add(TotalTimeSeries)
        My.Forms.chart.ch.Titles.Clear()

        'Draw Title Avg (From-to time)
        Dim dayFrom As String
        Dim dayUntil As String
        Dim total_workTime As String
        Dim formattedString As String
        dayFrom = $"{first_row_date.Day}.{first_row_date.Month}.{first_row_date.Year}"

        ' Tạo và thêm tiêu đề mới
        dayUntil = $"{lastdate.Day}.{lastdate.Month}.{lastdate.Year}"
        ' total_all_work_date receives the same additions as the undivided sum, so the title shows
        ' total hours across all completed rows.
        total_workTime = Convert_Hours_String(total_all_work_date)
        formattedString = $"Average from ({dayFrom} - {dayUntil}) Total hours: {total_workTime}"
        Dim title As New Title()
        title.Text = formattedString
        title.Font = New Font("Arial", 12, FontStyle.Italic)
        title.ForeColor = My.Settings.chart_avg_color
        title.BackColor = My.Settings.chart_avg_bcolor
        title.Alignment = ContentAlignment.TopCenter
        title.BorderDashStyle = ChartDashStyle.Solid
        title.BorderWidth = 1
        My.Forms.chart.ch.Titles.Add(title)

        TotalTimeSeries.Color = My.Settings.chart_avg_color
        TotalTimeSeries.IsValueShownAsLabel = True
    End Sub

    ''' <summary>
    ''' Writes each DataSet table to a worksheet: a bold header row of column names, then one row
    ''' per data row starting at Excel row 2, all as text. Column index 4 is left out and index 5 is
    ''' turned into h:mm, matching version and spent_time in the Default_database order.
    ''' column_count packs the remaining columns to the left with no gap.
    ''' </summary>
    Private Sub ExportDataSetToExcel(dsett As DataSet, filePath As String)
        Dim column_count As Integer
        Using wb As New XLWorkbook()
            column_count = 0
            For Each dt As DataTable In dsett.Tables
                Dim ws As IXLWorksheet = wb.Worksheets.Add("Report on off")

                ' Ghi tên cột vào hàng đầu tiên
                For i As Integer = 0 To dt.Columns.Count - 1
                    If i <> 4 Then
                        ws.Cell(1, column_count + 1).Value = dt.Columns(i).ColumnName
                        ws.Cell(1, column_count + 1).Style.Font.Bold = True
                        column_count += 1
                    End If

                Next


                For i As Integer = 0 To dt.Rows.Count - 1
                    column_count = 0
                    For j As Integer = 0 To dt.Columns.Count - 1
                        If j <> 4 Then
                            Dim value As Object = dt.Rows(i)(j)
                            ' Null cells become empty strings.
                            If IsDBNull(value) OrElse value Is Nothing Then
                                ws.Cell(i + 2, column_count + 1).Value = ""
                            Else
                                If j = 5 Then
                                    ws.Cell(i + 2, column_count + 1).Value = Convert_Hours_String(CDbl(value))
                                Else
                                    ws.Cell(i + 2, column_count + 1).Value = value.ToString()
                                End If
                            End If
                            column_count += 1
                        End If
                    Next
                Next

                ' Tự động điều chỉnh độ rộng của cột để phù hợp với nội dung
                ws.Columns().AdjustToContents()
            Next

            wb.SaveAs(filePath)
        End Using
        MessageBox.Show("Data exported successfully to " & filePath, "Export Complete", MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Converts a chosen .onof file into the current layout. spent_time is recomputed from pc_off
    ''' minus pc_on in hours, version is set to 2, and the result is written with its schema to
    ''' newdb.xml in the application folder. ds and db_loc are left unchanged.
    ''' </summary>
    Public Sub convert_database()
        Dim ofd As New OpenFileDialog()
        ofd.Filter = "report on of Files (*.onof)|*.onof"
        ofd.InitialDirectory = Application.StartupPath
        Dim result As DialogResult = ofd.ShowDialog()
        Dim cryp As New Crypto_ED(algorithme_crypto)
        If result = DialogResult.OK Then
            Dim myds_import As New DataSet
            Dim pc_name = Environment.MachineName
            myds_import.ReadXml(ofd.FileName, XmlReadMode.ReadSchema)
            Dim dt1 As DataTable = myds_import.Tables(0).Copy()
            ' Clone copies only the structure, so dt_save starts with no rows.
            Dim dt_save As DataTable = func.Create_dataTable().Clone()
            Dim ds_save As New DataSet
            For i As Integer = 0 To myds_import.Tables(0).Rows.Count - 1
                Dim pc_num As Integer = myds_import.Tables(0).Rows(i)("pc_record")
                Dim pc_on As Date = myds_import.Tables(0).Rows(i)("pc_on")
                Dim pc_off As Date = myds_import.Tables(0).Rows(i)("pc_off")
                ' For example, 08:00 to 10:45 gives 2.75.
                Dim timeSpent As TimeSpan = pc_off.Subtract(pc_on)
                Dim newrow As DataRow = dt_save.NewRow
                newrow("pc_on") = dt1.Rows(i)("pc_on")
                newrow("pc_off") = dt1.Rows(i)("pc_off")
                newrow("spent_time") = timeSpent.TotalHours
                newrow("pc_record") = pc_num
                ' Imported rows are tagged with the first five characters of the machine name, or
                ' all of a shorter one.
                ' Sessions recorded in FormClosed use the two-plus-two tag, so the device list can
                ' show both forms.
                newrow("device_name") = Strings.Left(pc_name, 5)
                newrow("version") = 2
                dt_save.Rows.Add(newrow)
            Next
            ds_save.Tables.Add(dt_save)
            ds_save.WriteXml(Application.StartupPath + "\newdb.xml", XmlWriteMode.WriteSchema)

        End If
    End Sub

    ''' <summary>
    ''' The combo drives both the grid filter and today's total, so both are recomputed on every
    ''' change.
    ''' </summary>
    Private Sub cmb_device_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_device.SelectedIndexChanged
        Refresh_dg()
        total_today = Today_spent()
    End Sub

    ''' <summary>
    ''' Reloads ds when the file's last write time differs from the one recorded at the last load.
    ''' ds.Clear drops the rows but keeps the schema, so ReadXml refills the table instead of adding
    ''' to it.
    ''' </summary>
    Private Sub sync_database_Tick(sender As Object, e As EventArgs) Handles sync_database.Tick
        Dim fileinfo = New FileInfo(db_loc)
        Dim state As Boolean = (DateTime.Compare(fileinfo.LastWriteTime, date_loadfile) = 0)
        If Not state Then
            ds.Clear()
            ds.ReadXml(db_loc, XmlReadMode.ReadSchema)
            ' Rebuilding the device list resets the combo to All, which refreshes the grid through
            ' its change handler.
            load_device()
            date_loadfile = fileinfo.LastWriteTime
            Me.Text = $"{date_loadfile} ->  Database Updated @ {DateTime.Now.ToString("HH:mm:ss")}"
            Refresh_dg()
        End If
    End Sub

    ''' <summary>
    ''' Clears every row, rewrites the file holding only the schema, and refreshes the grid. The
    ''' device list is not rebuilt.
    ''' </summary>
    Private Sub ms_resetdb_Click(sender As Object, e As EventArgs) Handles ms_resetdb.Click
        If MessageBox.Show("Do you want to delete all data?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ds.Tables(0).Rows.Clear()
            ds.WriteXml(db_loc, XmlWriteMode.WriteSchema)
            Refresh_dg()
        End If
    End Sub

    ''' <summary>
    ''' WriteSchema keeps the table definition in the file, so it can be loaded later with
    ''' ReadSchema.
    ''' </summary>
    Private Sub ms_exportdb_Click(sender As Object, e As EventArgs) Handles ms_exportdb.Click
        fsd.Filter = "Report on off file (*.onof)|*.onof"
        Dim dlgResult As DialogResult = fsd.ShowDialog()
        If dlgResult = DialogResult.OK Then
            ds.WriteXml(fsd.FileName, XmlWriteMode.WriteSchema)
        End If
    End Sub

    ''' <summary>
    ''' Exports ds as it is in memory. The running session gets its row only in FormClosed, so it is
    ''' not included.
    ''' </summary>
    Private Sub ms_exportexcel_Click(sender As Object, e As EventArgs) Handles ms_exportexcel.Click
        fsd.Filter = "Excel file (*.xlsx)|*.xlsx"
        Dim dlgResult As DialogResult = fsd.ShowDialog()
        If dlgResult = DialogResult.OK Then
            ExportDataSetToExcel(ds, fsd.FileName)
        End If
    End Sub

    ''' <summary>
    ''' The database file name always comes from db_file_name, which starts with a backslash and is
    ''' appended to the chosen folder.
    ''' </summary>
    Private Sub ms_changedbL_Click(sender As Object, e As EventArgs) Handles ms_changedbL.Click
        Dim fdb As New FolderBrowserDialog
        fdb.Description = "Select database location"
        fdb.ShowNewFolderButton = False
        fdb.SelectedPath = Application.StartupPath
        Dim dlgResult As DialogResult = fdb.ShowDialog()
        Dim reload_db As String = "A database already exists. Would you like to reload it?" +
          vbCrLf + "Yes: Change the location and reload the existing table (the current table will be cleared). " + vbCrLf +
          "No: Change the location without reloading the database. "
        ' When a database already exists in the folder there are three outcomes. Yes resets ds and
        ' loads that file. No only switches db_loc, so the next save from FormClosed writes the
        ' in-memory data over that file. Cancel changes nothing.
        If dlgResult = DialogResult.OK Then
            Dim path_db As String = $"{fdb.SelectedPath}{db_file_name}"
            Dim ifdb = New FileInfo(path_db)
            If ifdb.Exists Then
                Dim dr As DialogResult = MessageBox.Show(reload_db, "Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                If dr = DialogResult.Yes Then
                    ' Reset removes the tables and the schema, so ReadSchema rebuilds them from
                    ' the chosen file.
                    ds.Reset()
                    ds.ReadXml(path_db, XmlReadMode.ReadSchema)
                    load_device()
                    Refresh_dg()
                    db_loc = path_db
                    Using sw = New StreamWriter(setting_db)
                        sw.WriteLine(path_db)
                    End Using
                ElseIf dr = DialogResult.No Then
                    db_loc = path_db
                    Using sw = New StreamWriter(setting_db)
                        sw.WriteLine(path_db)
                    End Using
                End If
            Else
                db_loc = $"{fdb.SelectedPath}{db_file_name}"
                ' Only this branch updates My.Settings.db_location and lb_loc. Load reads the path
                ' from setting_db.
                My.Settings.db_location = db_loc
                My.Settings.Save()
                Using sw = New StreamWriter(setting_db)
                    sw.WriteLine(db_loc)
                End Using
                ' Writes the current data to the new file, so the new location starts with every
                ' existing row.
                ds.WriteXml(db_loc, XmlWriteMode.WriteSchema)
                MessageBox.Show("Database location changed to: " & db_loc, "Database Location", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lb_loc.Text = db_loc
            End If
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Imports another .onof file. Yes clears the current rows first, No adds the file's rows to
    ''' those already in ds, and Cancel does nothing. date_loadfile is set to the current time, not
    ''' to a file time.
    ''' </summary>
    Private Sub ms_importdb_Click(sender As Object, e As EventArgs)
        Dim ofd As New OpenFileDialog()
        ofd.Filter = "Report on off file (*.onof)|*.onof"
        Dim result As DialogResult = ofd.ShowDialog()
        If result = DialogResult.OK Then
            Dim option_1 As MsgBoxResult = MsgBox("Do you want to clear data  ", MsgBoxStyle.YesNoCancel, MessageBoxIcon.Question)
            If option_1 = MsgBoxResult.Yes Then
                ds.Clear()
                ds.ReadXml(ofd.FileName, XmlReadMode.ReadSchema)
                load_device()
                date_loadfile = Date.Now
                Me.Text = $"{date_loadfile} ->  Database Updated @ {DateTime.Now.ToString("HH:mm:ss")}"
                Refresh_dg()
            ElseIf option_1 = MsgBoxResult.No Then
                ds.ReadXml(ofd.FileName, XmlReadMode.ReadSchema)
                load_device()
                date_loadfile = Date.Now
                Me.Text = $"{date_loadfile} ->  Database Updated @ {DateTime.Now.ToString("HH:mm:ss")}"
                Refresh_dg()
            End If
        End If
    End Sub

    Private Sub aboutapp_Click(sender As Object, e As EventArgs)
        About.ShowDialog()
    End Sub

    Private Sub ms_previewdb_Click(sender As Object, e As EventArgs) Handles ms_previewdb.Click
        preview.Show()
    End Sub

    ''' <summary>
    ''' Drops rows whose pc_on equals pc_off, then keeps one row per distinct pair of pc_on and
    ''' pc_off, built by DefaultView.ToTable with the distinct flag set.
    ''' </summary>
    Private Sub Remove_duplicate()
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

            Dim time_on As DateTime = ds.Tables(0).Rows(i).Item("pc_on")
            Dim time_off As DateTime = ds.Tables(0).Rows(i).Item("pc_off")
            If DateTime.Compare(time_on, time_off) = 0 Then
                ds.Tables(0).Rows.RemoveAt(i)
            End If
        Next
        Dim dt As DataTable = ds.Tables(0).DefaultView.ToTable(True, "pc_on", "pc_off")
        ds.Tables(0).Clear()
        ds.Tables(0).Merge(dt)
    End Sub

    Private Sub detect_duplicate()
        ' Set by the first equal pair, which ends both loops. The result is only written to the
        ' console.
        Dim duplicateFound As Boolean = False

        ' Kiểm tra từng hàng trong DataTable
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            For j As Integer = i + 1 To ds.Tables("YourTable").Rows.Count - 1
                ' So sánh giá trị giữa các hàng
                If ds.Tables(0).Rows(i)("ID").ToString() = ds.Tables("YourTable").Rows(j)("ID").ToString() Then
                    duplicateFound = True
                    Exit For
                End If
            Next

            If duplicateFound Then
                Exit For
            End If
        Next

        ' Kiểm tra kết quả
        If duplicateFound Then
            Console.WriteLine("Duplicate data found!")
        Else
            Console.WriteLine("No duplicates detected.")
        End If
    End Sub

#Region "Startup"
    ''' <summary>
    ''' Saves the choice at once and updates the Run key to match.
    ''' </summary>
    Private Sub ms_runStart_CheckedChanged(sender As Object, e As EventArgs) Handles ms_runStart.CheckedChanged

        My.Settings.Start = ms_runStart.Checked
        My.Settings.Save()
        Startup_check()
    End Sub
#End Region

    ''' <summary>
    ''' time_picker supplies the device and date range that draw_chart_custom reads.
    ''' </summary>
    Private Sub ms_usage_Click(sender As Object, e As EventArgs) Handles ms_usage.Click
        time_picker.Show()
        time_picker.load_device()
    End Sub

    Private Sub ms_help_Click(sender As Object, e As EventArgs) Handles ms_help.Click
        ' Opens the help file whose path Load set to the .chm file in the application folder.
        Help.ShowHelp(Me, roof_Help.HelpNamespace, HelpNavigator.TableOfContents)
    End Sub

    Private Sub lb_version_Click(sender As Object, e As EventArgs) Handles lb_version.Click

    End Sub

    Private Sub lb_sort_Click(sender As Object, e As EventArgs) Handles lb_sort.Click

    End Sub
End Class
