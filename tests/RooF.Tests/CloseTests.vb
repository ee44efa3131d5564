''' <summary>
''' Tests leaving the program. The tray menu's close appends the running session and saves the
''' database file, while closing the window only hides it and writes nothing.
''' </summary>
Public Class CloseTests
    <Fact>
    Sub Close_menu_records_the_session_and_writes_the_file()
        Dim f = Start(Session(Date.Today.AddDays(-1).AddHours(8), 1), Session(Date.Today.AddDays(-1).AddHours(12), 2))
        Dim db = Database()
        Dim host = Net.Dns.GetHostName()
        f.cm_close.PerformClick()

        Dim saved = Rows(db)
        Assert.Equal(3, saved.Count)
        Dim row = saved(2)
        Assert.Equal(f.Time_on, row("pc_on"))
        Assert.True(row("pc_off") >= f.Time_on)
        Assert.Equal(3, row("pc_record"))
        ' The device name is the first two characters of the machine name followed by the last two
        ' of the DNS host name.
        Assert.Equal(Environment.MachineName.Substring(0, 2) & host.Substring(host.Length - 2), row("device_name"))
        Assert.Equal(2, row("version"))
        Assert.True(row("spent_time") >= 0)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Sub Closing_the_window_otherwise_only_hides_it()
        Dim f = Start(Session(Date.Today.AddDays(-1).AddHours(8), 1))
        Dim db = Database()
        Dim written = File.GetLastWriteTimeUtc(db)
        f.Close()
        Application.DoEvents()
        Assert.False(f.IsDisposed)
        Assert.False(f.Visible)
        Assert.Equal(1, f.ds.Tables(0).Rows.Count)
        ' An unchanged write time shows that the file was not saved.
        Assert.Equal(written, File.GetLastWriteTimeUtc(db))
    End Sub
End Class
