''' <summary>
''' Tests the menu that moves the database. A folder with no database receives the current rows and
''' becomes the path in setting_db.txt. A folder that already holds one makes the program ask
''' whether to load it. Each test answers the folder dialog with a new temporary folder, then
''' answers the message box that follows.
''' </summary>
Public Class ChangeLocationTests
    <Fact>
    Sub New_location_without_database_gets_the_rows_and_holds_at_next_start()
        Dim f = Start(Session(Date.Today.AddDays(-1).AddHours(8), 1), Session(Date.Today.AddDays(-1).AddHours(12), 2))
        Dim target = NewFolder()
        Answer(target, "OK")
        f.ms_changedbL.PerformClick()

        Dim moved = Path.Combine(target, "db_roof.onof")
        ' Said(0) belongs to the folder dialog, which has no message text.
        Assert.Equal($"Database location changed to: {target}\db_roof.onof", Said(1))
        Assert.Equal(2, Rows(moved).Count)
        Assert.Equal($"{target}\db_roof.onof", File.ReadAllText(Setting).Trim())
        f.cm_close.PerformClick()
        Assert.Equal(3, ShowMain().ds.Tables(0).Rows.Count)
    End Sub

    <Theory>
    <InlineData("Yes")>
    <InlineData("No")>
    <InlineData("Cancel")>
    Sub Location_with_a_database_asks_whether_to_load_it(reply As String)
        Dim f = Start(Session(Date.Today.AddDays(-1).AddHours(8), 1))
        Dim before = File.ReadAllText(Setting)
        Dim target = NewFolder()
        WriteDb(Path.Combine(target, "db_roof.onof"), Session(Date.Today.AddDays(-4), 1, "devX"), Session(Date.Today.AddDays(-3), 1, "devX"))
        Answer(target, reply)
        f.ms_changedbL.PerformClick()

        Assert.StartsWith("A database already exists.", Said(1))
        Assert.Equal(If(reply = "Yes", 2, 1), f.ds.Tables(0).Rows.Count)
        ' Yes and No both point setting_db.txt at the new file; only Cancel leaves it as Start
        ' wrote it.
        Assert.Equal(If(reply = "Cancel", before, $"{target}\db_roof.onof" & Environment.NewLine), File.ReadAllText(Setting))
        Assert.Equal(If(reply = "Yes", {"All", "devX"}, {"All", "dev1"}), f.cmb_device.Items.Cast(Of String))
    End Sub
End Class
