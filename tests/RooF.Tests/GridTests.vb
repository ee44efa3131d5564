''' <summary>
''' Tests main's grid with all devices shown. Sessions come newest first, numbered down to 0 for the
''' oldest. Each day's sessions are followed by a Total row of their summed h:mm, so 0:30 and 1:00
''' give 1:30.
''' </summary>
Public Class GridTests
    <Fact>
    Sub Grid_numbers_sessions_from_newest_with_a_total_after_each_day()
        Dim d1 = Date.Today.AddDays(-5).AddHours(8)
        Dim d2 = d1.AddDays(1)
        Dim d3 = d1.AddDays(2)
        Dim f = Start(Session(d1, 1.25), Session(d2, 0.5), Session(d2.AddHours(2), 1), Session(d3, 2.75, "devB"))
        f.cmb_device.SelectedIndex = 0

        Dim total = Function(d As Date, h As String) $"|Total {d.DayOfWeek}|{d.Day}.{MonthName(d.Month)}|{h}↑|"
        Assert.Equal({$"3|{d3:dd.MM.yy HH:mm}|{d3.AddHours(2.75):dd.MM.yy HH:mm}|2:45|devB", total(d3, "2:45"),
                      $"2|{d2.AddHours(2):dd.MM.yy HH:mm}|{d2.AddHours(3):dd.MM.yy HH:mm}|1:00|dev1",
                      $"1|{d2:dd.MM.yy HH:mm}|{d2.AddHours(0.5):dd.MM.yy HH:mm}|0:30|dev1", total(d2, "1:30"),
                      $"0|{d1:dd.MM.yy HH:mm}|{d1.AddHours(1.25):dd.MM.yy HH:mm}|1:15|dev1", total(d1, "1:15")},
                     Grid(f.dg))
    End Sub
End Class
