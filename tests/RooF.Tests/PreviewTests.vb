''' <summary>
''' Tests the preview window, which loads another database file beside main's and merges it in.
''' Import shows main on one known session and opens the preview. It then loads a file holding that
''' session plus two new devB sessions, one today and one three days back. Sessions count as
''' duplicates when their pc_on matches, whatever the device.
''' </summary>
Public Class PreviewTests
    Private ReadOnly Known As Object() = Session(Date.Today.AddDays(-1).AddHours(8), 1, "devA")
    Private ReadOnly NewToday As Object() = Session(Date.Today, 2, "devB")
    Private ReadOnly NewOlder As Object() = Session(Date.Today.AddDays(-3).AddHours(11), 0.5, "devB")

    ''' <summary>Shows main on the known session and imports a file of it and two new sessions.</summary>
    Private Function Import(ByRef main As main) As preview
        main = Start(Known)
        Dim file = WriteDb(Path.Combine(NewFolder(), "other.onof"), NewOlder, Known, NewToday)
        main.ms_previewdb.PerformClick()
        Dim p = Forms.preview
        Answer(file)
        p.Button3.PerformClick()
        Return p
    End Function

    <Fact>
    Sub Import_lists_the_file_and_add_without_clearing_takes_only_new_sessions()
        Dim f As main = Nothing
        Dim p = Import(f)
        Dim g = Grid(p.dg)
        ' The six lines are three sessions on three different days, each followed by a Total row.
        Assert.Equal(6, g.Length)
        Dim knownRow = Array.FindIndex(g, Function(r) r.StartsWith($"1|{CDate(Known(0)):dd.MM.yy HH:mm}|"))
        Assert.Equal(Drawing.Color.Red, p.dg.Rows(knownRow).Cells(0).Style.ForeColor)
        Assert.Equal(Drawing.Color.Red, p.dg.Rows(knownRow).Cells(1).Style.ForeColor)
        ' Only the session already in main is marked red.
        Assert.Equal(1, p.dg.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Cells(1).Style.ForeColor = Drawing.Color.Red))

        Answer("No")
        p.bt_import.PerformClick()
        ' No adds without clearing, so the duplicate is skipped. Main gains just the two devB
        ' sessions, and today's total becomes 2 hours.
        Assert.Equal(3, f.ds.Tables(0).Rows.Count)
        Assert.Equal({"All", "devA", "devB"}, f.cmb_device.Items.Cast(Of String))
        Assert.Equal(6, Grid(f.dg).Length)
        Assert.Equal(2.0, f.total_today)
    End Sub

    <Theory>
    <InlineData("Yes", "All", 3)>
    <InlineData("Yes", "devB", 2)>
    <InlineData("No", "devA", 1)>
    <InlineData("Cancel", "All", 1)>
    Sub Add_to_db_replaces_the_main_data_only_after_yes(reply As String, device As String, count As Integer)
        Dim f As main = Nothing
        Dim p = Import(f)
        p.cmb_device.SelectedItem = device
        Answer(reply)
        p.bt_import.PerformClick()
        ' Yes replaces main's rows with the preview's rows for the chosen device (all 3, or devB's
        ' 2). No with devA adds nothing, since devA's only session is the duplicate. Cancel
        ' changes nothing.
        Assert.Equal(count, f.ds.Tables(0).Rows.Count)
        If device <> "All" Then Assert.All(f.ds.Tables(0).Rows.Cast(Of DataRow), Sub(r) Assert.Equal(device, r("device_name")))
        ' The device list holds each distinct device in main, plus All.
        Assert.Equal(f.ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("device_name")).Distinct().Count() + 1,
                     f.cmb_device.Items.Count)
    End Sub

    <Fact>
    Sub Filter_and_delete_device_work_on_the_preview_only()
        Dim f As main = Nothing
        Dim p = Import(f)
        ' devA's only session is not the file's oldest: its day still gets its Total row.
        p.cmb_device.SelectedItem = "devA"
        Dim day = CDate(Known(0))
        Assert.Equal({$"2|{day:dd.MM.yy HH:mm}|{day.AddHours(1):dd.MM.yy HH:mm}|1:00|devA", $"|Total {day.DayOfWeek}|{day.Day}.{MonthName(day.Month)}|1:00↑|"},
                     Grid(p.dg))
        p.cmb_device.SelectedItem = "devB"
        Assert.Equal(2, Grid(p.dg).Count(Function(r) r.EndsWith("|devB")))
        Assert.DoesNotContain(Grid(p.dg), Function(r) r.EndsWith("|devA"))
        p.Pds.Tables(0).Rows.Add(day.AddDays(-5), day.AddDays(-5).AddHours(1), 4, DBNull.Value, 2, 1.0)
        Answer("Yes")
        ' With devB chosen, Yes deletes its two sessions from the preview. The added device-less
        ' row stays but gives no entry in the list, and main keeps its one row.
        p.Button1.PerformClick()
        Assert.Equal({"All", "devA"}, p.cmb_device.Items.Cast(Of String))
        Assert.Equal(2, p.Pds.Tables(0).Rows.Count)
        Assert.Equal(1, f.ds.Tables(0).Rows.Count)
    End Sub

    <Fact>
    Sub Duplicate_rules_compare_pc_on()
        Dim f = Start(Known)
        Dim p = Forms.preview
        Dim other = func.Create_dataTable()
        other.Rows.Add(NewToday(0), NewToday(1), 1, "devB", 2, 2.0)
        Assert.False(p.check_dup_2Table(f.ds.Tables(0), other))
        ' An empty table yields no duplicates.
        Assert.False(p.check_dup_2Table(f.ds.Tables(0), other.Clone()))
        ' Known's pc_on under another device still counts as a duplicate.
        other.Rows.Add(Known(0), Known(1), 2, "devC", 2, 1.0)
        other.Rows.Add(NewToday(0), NewToday(1), 3, "devB", 2, 2.0)
        Assert.True(p.check_dup_2Table(f.ds.Tables(0), other))
        ' The pair is main's row 0 and the other table's row 1.
        Assert.Equal({"0-1"}, p.Get_dup_list(f.ds.Tables(0), other).Select(Function(d) $"{d.item_a}-{d.item_b}"))

        p.Pds = New DataSet
        p.Pds.Tables.Add(other)
        p.Merge_Noduplicate()
        ' The merge appends the other table's rows whose pc_on is not in main. Both copies of
        ' NewToday are added, and the devC row is not.
        Assert.Equal({"devA", "devB", "devB"}, f.ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("device_name")))
    End Sub
End Class
