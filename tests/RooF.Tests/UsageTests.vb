''' <summary>
''' Drives the usage dialog that is opened from the main menu. It sums session hours between the two
''' pickers, either for one device or for all of them, and divides the sum by the number of days
''' that have sessions. A start date later than the end date is rejected, and the figures already
''' shown stay as they were.
''' </summary>
Public Class UsageTests
    <Fact>
    Sub Usage_gives_total_and_average_of_the_range_and_device()
        Dim day = #2026-03-10#
        Dim f = Start(Session(#2026-03-01#, 5, "devA"), Session(day.AddHours(8), 1.5, "devA"), Session(day.AddHours(12), 1, "devB"),
                      Session(day.AddDays(1), 2, "devA"), Session(day.AddDays(2), 0.5, "devA"))
        f.ms_usage.PerformClick()
        Dim t = Forms.time_picker
        t.tp1.Value = day
        t.tp2.Value = day.AddDays(2)
        t.Button1.PerformClick()
        Assert.Equal("total:        5:00  (hh:mm)", t.lb_used.Text)
        ' The sessions from the 10th to the 12th add up to 1.5 + 1 + 2 + 0.5 = 5 h, and 5 h over 3
        ' days gives an average of 1:40.
        Assert.Equal("average: 1:40   during 3 days ", t.lb_avg.Text)

        t.cmb_device.SelectedItem = "devA"
        t.Button1.PerformClick()
        Assert.Equal("total:        4:00  (hh:mm)", t.lb_used.Text)
        Assert.Equal("average: 1:20   during 3 days ", t.lb_avg.Text)

        ' The table's first session lies in the range: its day is counted too.
        t.tp1.Value = #2026-03-01#
        t.Button1.PerformClick()
        Assert.Equal("total:        9:00  (hh:mm)", t.lb_used.Text)
        ' The count is of days with sessions, not calendar days: the 1st, 10th, 11th and 12th make
        ' 4, so devA's 5 + 4 = 9 h averages 2:15.
        Assert.Equal("average: 2:15   during 4 days ", t.lb_avg.Text)
        t.cmb_device.SelectedIndex = 0
        t.Button1.PerformClick()
        Assert.Equal("total:        10:00  (hh:mm)", t.lb_used.Text)
        Assert.Equal("average: 2:30   during 4 days ", t.lb_avg.Text)

        t.tp1.Value = day.AddDays(3)
        Answer("OK")
        t.Button1.PerformClick()
        Assert.Equal("Please select a valid date range.", Said.Single())
        Assert.Equal("total:        10:00  (hh:mm)", t.lb_used.Text)
    End Sub
End Class
