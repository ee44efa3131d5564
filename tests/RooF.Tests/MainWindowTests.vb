Imports Microsoft.Win32

''' <summary>
''' Tests the main window beyond its grid: the running-time labels, the device filter, pausing on
''' session lock, the tray icon, date search, the location label, both exports, reset and the
''' start-with-Windows menu. Each test starts main on its own database file through Start. It then
''' drives the controls by clicks or by raising their non-public handlers.
''' </summary>
Public Class MainWindowTests
    Private ReadOnly Yesterday As Date = Date.Today.AddDays(-1)

    <Fact>
    Sub Timer_shows_this_session_and_todays_saved_sessions()
        Dim f = Start(Session(Yesterday.AddHours(8), 2.999, "devA"), Session(Date.Today, 1.25, "devA"), Session(Date.Today, 0.5, "devB"))
        Dim until = Date.Now.AddSeconds(8)
        ' The labels are set on the form's timer ticks, so the loop pumps messages for up to eight
        ' seconds. It waits until today's 1.25 and 0.5 hours (1:45) show; yesterday's session is
        ' not counted.
        Do While f.lb_ttoday.Text <> "1:45" AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Assert.Equal("1:45", f.lb_ttoday.Text)
        ' This session has just begun, so its own time still reads 0:00.
        Assert.Equal("0:00", f.lb_tup.Text)
        Assert.Equal($"Time start: {f.Time_on:HH:mm}", f.lb_timeStart.Text)
        ' 2.999 hours round to 60 minutes, carried to the hour.
        Assert.Contains(Grid(f.dg), Function(r) r.EndsWith("|3:00|devA"))
    End Sub

    <Fact>
    Sub Device_filter_shows_only_that_device()
        Dim f = Start(Session(Yesterday.AddHours(8), 1, "devA"), Session(Date.Today, 0.5, "devB"), Session(Date.Today.AddHours(1), 1.25, "devA"))
        f.cmb_device.SelectedItem = "devA"
        Dim total = Function(d As Date, h As String) $"|Total {d.DayOfWeek}|{d.Day}.{MonthName(d.Month)}|{h}↑|"
        Assert.Equal({$"1|{Date.Today.AddHours(1):dd.MM.yy HH:mm}|{Date.Today.AddHours(2.25):dd.MM.yy HH:mm}|1:15|devA", total(Date.Today, "1:15"),
                      $"2|{Yesterday.AddHours(8):dd.MM.yy HH:mm}|{Yesterday.AddHours(9):dd.MM.yy HH:mm}|1:00|devA", total(Yesterday, "1:00")},
                     Grid(f.dg))
        ' total_today follows the filter: 1.25 for devA, 0.5 for devB and 1.75 for All.
        Assert.Equal(1.25, f.total_today)
        f.cmb_device.SelectedItem = "devB"
        Assert.Equal({$"1|{Date.Today:dd.MM.yy HH:mm}|{Date.Today.AddHours(0.5):dd.MM.yy HH:mm}|0:30|devB", total(Date.Today, "0:30")}, Grid(f.dg))
        Assert.Equal(0.5, f.total_today)
        f.cmb_device.SelectedIndex = 0
        ' The five lines are three sessions plus the Total rows of today and yesterday.
        Assert.Equal(5, Grid(f.dg).Length)
        Assert.Equal(1.75, f.total_today)
    End Sub

    <Fact>
    Sub Lock_pauses_the_session_and_unlock_resumes_it()
        Dim f = Start(Session(Yesterday, 1))
        ' With OS set to ARM64, the asserts below also expect run_arm and timeup_arm to be kept.
        f.OS = "ARM64"
        Threading.Thread.Sleep(100)
        Raise(f, "OnSessionSwitch", Nothing, New SessionSwitchEventArgs(SessionSwitchReason.SessionLock))
        Dim locked = f.run.Elapsed
        Assert.False(f.run.IsRunning Or f.run_time.IsRunning Or f.run_arm.IsRunning)
        ' Locking stops all three stopwatches, moves run_arm's 100 ms or more into timeup_arm and
        ' resets run_arm to zero.
        Assert.True(f.timeup_arm.TotalMilliseconds >= 100)
        Assert.Equal(TimeSpan.Zero, f.run_arm.Elapsed)
        Threading.Thread.Sleep(500)
        ' Half a second spent locked adds nothing to run.
        Assert.Equal(locked, f.run.Elapsed)
        Raise(f, "OnSessionSwitch", Nothing, New SessionSwitchEventArgs(SessionSwitchReason.SessionUnlock))
        Assert.True(f.run.IsRunning And f.run_time.IsRunning And f.run_arm.IsRunning)
        Dim unlocked = f.timeup_arm
        f.cm_close.PerformClick()
        Dim spent = TimeSpan.FromHours(f.ds.Tables(0).Rows(1)("spent_time"))
        ' The closed session's spent_time must lie within 400 ms above timeup_arm at unlock, so
        ' the locked time is left out of it.
        Assert.InRange(spent.TotalMilliseconds, unlocked.TotalMilliseconds - 1, unlocked.TotalMilliseconds + 400)
    End Sub

    <Fact>
    Sub Tray_brings_the_hidden_window_back()
        Dim f = Start(Session(Yesterday, 1))
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        ' Each of the three ways back (tray click, tray double-click, the Show menu) is tried
        ' after Close has hidden the window.
        For Each bring As Action In {Sub() Raise(f.ni, "OnMouseClick", click), Sub() Raise(f.ni, "OnMouseDoubleClick", click),
                                     Sub() f.cm_show.PerformClick()}
            f.Close()
            Application.DoEvents()
            Assert.False(f.Visible)
            bring()
            Assert.True(f.Visible)
        Next
        Assert.Equal(FormWindowState.Normal, f.WindowState)
    End Sub

    <Fact>
    Sub Search_date_selects_the_newest_session_of_that_day()
        Dim f = Start(Session(Yesterday.AddHours(8), 1), Session(Yesterday.AddHours(12), 1), Session(Date.Today, 1))
        f.calender.Value = Yesterday
        Raise(f.calender, "OnCloseUp", EventArgs.Empty)
        ' Today's session and its Total row come first. Index 2 is therefore yesterday's 12:00
        ' session, the newer one of that day.
        Assert.Equal(2, f.dg.SelectedRows(0).Index)
        Assert.Empty(Said)

        f.calender.Value = Yesterday.AddDays(-1)
        Answer("OK")
        Raise(f.calender, "OnCloseUp", EventArgs.Empty)
        ' A day with no sessions shows a message box instead of a selection.
        Assert.Equal("No data on this date!", Said.Single())
    End Sub

    <Fact>
    Sub Location_label_shows_and_hides_the_database_path()
        Dim f = Start(Session(Yesterday, 1))
        Raise(f.lb_loc, "OnClick", EventArgs.Empty)
        Assert.Equal(Database(), f.lb_loc.Text)
        ' A second click puts the placeholder text back.
        Raise(f.lb_loc, "OnClick", EventArgs.Empty)
        Assert.Equal("Location data>", f.lb_loc.Text)
    End Sub

    <Fact>
    Sub Export_database_writes_the_rows_with_schema()
        Dim f = Start(Session(Yesterday, 1, "devA"), Session(Date.Today, 2, "devB"))
        Dim target = Path.Combine(NewFolder(), "copy.onof")
        Answer(target)
        f.ms_exportdb.PerformClick()
        Dim copy As New DataSet
        ' Getting ReadSchema back means the file carries its own schema, which keeps spent_time a
        ' Double.
        Assert.Equal(XmlReadMode.ReadSchema, copy.ReadXml(target, XmlReadMode.ReadSchema))
        Assert.Equal(f.ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray),
                     copy.Tables("dt_timeup").Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray))
        Assert.Equal(GetType(Double), copy.Tables(0).Columns("spent_time").DataType)
    End Sub

    <Theory>
    <InlineData("Yes", 0)>
    <InlineData("No", 2)>
    Sub Reset_database_clears_rows_and_file_only_after_yes(reply As String, left As Integer)
        Dim f = Start(Session(Yesterday, 1), Session(Date.Today, 2))
        Answer(reply)
        f.ms_resetdb.PerformClick()
        ' Only Yes clears both the rows in memory and the file; No leaves both sessions in place.
        Assert.Equal(left, f.ds.Tables(0).Rows.Count)
        Assert.Equal(left, Rows(Database()).Count)
    End Sub

    <Fact>
    Sub Export_to_excel_writes_the_report_sheet()
        Dim f = Start(Session(Yesterday.AddHours(8), 1.5, "devA"), Session(Date.Today, 0.25, Nothing))
        Dim target = Path.Combine(NewFolder(), "report.xlsx")
        Answer(target, "OK")
        f.ms_exportexcel.PerformClick()
        ' Said(0) comes from the save dialog; Said(1) is the confirmation.
        Assert.Equal($"Data exported successfully to {target}", Said(1))
        Using wb As New ClosedXML.Excel.XLWorkbook(target)
            Dim ws = wb.Worksheet("Report on off")
            ' The version column is not exported.
            Assert.Equal({"pc_on", "pc_off", "pc_record", "device_name", "spent_time"},
                         Enumerable.Range(1, 5).Select(Function(c) ws.Cell(1, c).GetString()))
            Assert.True(Enumerable.Range(1, 5).All(Function(c) ws.Cell(1, c).Style.Font.Bold))
            ' spent_time is written as h:mm, so 1.5 hours reads 1:30 and 0.25 reads 0:15. A
            ' Nothing device leaves its cell empty.
            Assert.Equal({Yesterday.AddHours(8).ToString(), Yesterday.AddHours(9.5).ToString(), "1", "devA", "1:30"},
                         Enumerable.Range(1, 5).Select(Function(c) ws.Cell(2, c).GetString()))
            Assert.Equal("", ws.Cell(3, 4).GetString())
            Assert.Equal("0:15", ws.Cell(3, 5).GetString())
        End Using
    End Sub

    <Fact>
    Sub Run_at_start_writes_and_removes_the_registry_value()
        Const run = "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        Dim f = Start(Session(Yesterday, 1))
        f.ms_runStart.Checked = True
        ' With Checked already True, this click removes the rof value from the Run key and clears
        ' Settings.Start; the next click writes the executable path back.
        f.ms_runStart.PerformClick()
        Assert.Null(Registry.GetValue(run, "rof", Nothing))
        Assert.False(Settings.Start)
        f.ms_runStart.PerformClick()
        Assert.Equal(Application.ExecutablePath, Registry.GetValue(run, "rof", Nothing))
        Assert.True(Settings.Start)
    End Sub
End Class
