''' <summary>
''' Checks that starting the main form loads the stored sessions, lists the devices after an "All"
''' entry, and builds a grid in which each day's sessions appear newest first and are followed by a
''' total row for that day. It also checks that a first run with no setting file and no database
''' file creates an empty database that has the six timeup columns.
''' </summary>
Public Class StartTests
    <Fact>
    Sub Start_loads_each_row_once_and_fills_grid_and_devices()
        Dim day1 = Date.Today.AddDays(-3).AddHours(8)
        Dim day2 = Date.Today.AddDays(-2).AddHours(9)
        Dim f = Start(Session(day1, 1.5, "devA"), Session(day1.AddHours(3), 0.5, "devB"), Session(day2, 2, "devA"))

        Assert.Equal(3, f.ds.Tables(0).Rows.Count)
        Assert.Equal({"All", "devA", "devB"}, f.cmb_device.Items.Cast(Of String))
        Dim g = Grid(f.dg)
        ' Three sessions on two days give five rows, because each day adds one total row; for
        ' example, day1's 1.5 h and 0.5 h sum to the 2:00 shown on its total row.
        Assert.Equal(5, g.Length)
        Assert.Contains($"|{day2:dd.MM.yy HH:mm}|", g(0))
        Assert.Equal($"|Total {day2.DayOfWeek}|{day2.Day}.{MonthName(day2.Month)}|2:00↑|", g(1))
        Assert.Contains($"|{day1.AddHours(3):dd.MM.yy HH:mm}|", g(2))
        Assert.Contains($"|{day1:dd.MM.yy HH:mm}|", g(3))
        Assert.Equal($"|Total {day1.DayOfWeek}|{day1.Day}.{MonthName(day1.Month)}|2:00↑|", g(4))
        Assert.StartsWith("Time start: ", f.lb_timeStart.Text)
        Assert.Equal("1.0.0 © obdabex", f.lb_version.Text)
        Assert.True(f.Timer1.Enabled)
    End Sub

    <Fact>
    Sub First_run_creates_setting_and_schema_only_database()
        Directory.CreateDirectory(Folder)
        ' Removing both the setting file and the database file is what sends the form down its
        ' first-run path.
        File.Delete(Setting)
        File.Delete(Path.Combine(Folder, "db_roof.onof"))
        Answer("OK")
        Dim f = ShowMain()
        Assert.Equal("Default data base created!", Said.Single())
        Dim db = Database()
        Assert.Equal(Path.Combine(Folder, "db_roof.onof"), db)
        Assert.Empty(Rows(db))
        Assert.Equal({"pc_on", "pc_off", "pc_record", "device_name", "version", "spent_time"},
                     f.ds.Tables("dt_timeup").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
    End Sub
End Class
