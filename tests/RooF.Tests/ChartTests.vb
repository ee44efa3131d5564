''' <summary>
''' Tests the two charts that main draws on the chart form's ch control. Expected values are hours
''' and minutes written as a decimal, so 1:30 appears as 1.3 and 2:15 as 2.15.
''' </summary>
Public Class ChartTests
    ''' <summary>
    ''' This is the Monday two weeks before this week's Monday. (DayOfWeek + 6) Mod 7 counts the
    ''' days since Monday, so a Wednesday (3) gives 2 and this Monday lies 16 days back.
    ''' </summary>
    Private ReadOnly Monday As Date = Date.Today.AddDays(-14 - (Date.Today.DayOfWeek + 6) Mod 7)
    Private ReadOnly Labels As String() = {"Mon", "Tue", "Wed", "Thu", "Fri", "Sat", "Sun"}

    <Fact>
    Sub Average_chart_has_weekday_averages_and_the_average_day()
        Dim sunday = Monday.AddDays(6)
        Dim f = Start(Session(sunday.AddHours(8), 1), Session(sunday.AddHours(12), 2))
        f.draw_chart_average()
        Application.DoEvents()

        Dim ch = Forms.chart.ch
        Dim points = ch.Series.Single().Points
        Assert.Equal(Labels.Concat({"Avg"}), points.Select(Function(p) p.AxisLabel))
        ' The two Sunday sessions of 1 and 2 hours average 1:30 (1.3); Avg is the 3 hours spread
        ' over the one day that has sessions (3.0).
        Assert.Equal({0, 0, 0, 0, 0, 0, 1.3, 3.0}, points.Select(Function(p) p.YValues(0)))
        Assert.Equal(Drawing.Color.Blue, points(7).Color)
        Dim d = $"{sunday.Day}.{sunday.Month}.{sunday.Year}"
        Assert.Equal($"Average from ({d} - {d}) Total hours: 3:00", ch.Titles.Single().Text)

        ' Each weekday averages its own sessions only.
        Start(Session(Monday.AddHours(8), 1), Session(Monday.AddDays(1).AddHours(8), 2)).draw_chart_average()
        ' A 1-hour Monday and a 2-hour Tuesday give an Avg of 1:30 per day with sessions.
        Assert.Equal({1.0, 2.0, 0, 0, 0, 0, 0, 1.3}, Forms.chart.ch.Series.Single().Points.Select(Function(p) p.YValues(0)))
    End Sub

    <Fact>
    Sub Custom_chart_sums_wall_clock_hours_of_the_device_inside_the_range()
        Dim f = Start(Session(Monday.AddHours(9), 1.5, "devA"), Session(Monday.AddDays(2).AddHours(10), 2.25, "devA"),
                      Session(Monday.AddDays(2).AddHours(14), 1, "devB"), Session(Monday.AddDays(-7), 3, "devA"))
        ' Monday still shows 1:30 after this change, so the custom chart sums pc_off minus pc_on
        ' rather than spent_time. devB and the previous week's session are left out.
        f.ds.Tables(0).Rows(0)("spent_time") = 0.1
        f.ms_usage.PerformClick()
        Dim picker = Forms.time_picker
        picker.tp1.Value = Monday
        picker.tp2.Value = Monday.AddDays(6).AddHours(23)
        picker.cmb_device.SelectedItem = "devA"
        f.draw_chart_custom()
        Application.DoEvents()

        Dim ch = Forms.chart.ch
        Dim points = ch.Series.Single().Points
        Assert.Equal(Labels, points.Select(Function(p) p.AxisLabel))
        Assert.Equal({1.3, 0, 2.15, 0, 0, 0, 0}, points.Select(Function(p) p.YValues(0)))
        Dim sunday = Monday.AddDays(6)
        Assert.Equal($"Average Time Spent ({Monday.Day}.{Monday.Month}.{Monday.Year} - {sunday.Day}.{sunday.Month}.{sunday.Year})",
                     ch.Titles.Single().Text)
    End Sub
End Class
