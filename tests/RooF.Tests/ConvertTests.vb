''' <summary>
''' Tests converting an older database that lacks device_name, version and spent_time into the
''' current six-column layout, written as newdb.xml beside the program.
''' </summary>
Public Class ConvertTests
    <Fact>
    Sub Convert_rebuilds_an_old_file_in_the_current_layout()
        Dim f = Start(Session(Date.Today.AddDays(-1), 1))
        Dim old As New DataTable("dt_timeup")
        old.Columns.Add("pc_on", GetType(Date))
        old.Columns.Add("pc_off", GetType(Date))
        old.Columns.Add("pc_record", GetType(Integer))
        old.Rows.Add(#2026-03-10 08:00#, #2026-03-10 09:30#, 1)
        old.Rows.Add(#2026-03-11 10:00#, #2026-03-11 10:15#, 2)
        Dim ds As New DataSet
        ds.Tables.Add(old)
        Dim file = Path.Combine(NewFolder(), "old.onof")
        ds.WriteXml(file, XmlWriteMode.WriteSchema)

        Dim converted = Path.Combine(Application.StartupPath, "newdb.xml")
        Answer(file)
        f.convert_database()
        Dim rows = Harness.Rows(converted)
        System.IO.File.Delete(converted)
        Assert.Equal({"pc_on", "pc_off", "pc_record", "device_name", "version", "spent_time"},
                     rows(0).Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        ' Missing columns are filled with the first five characters of the machine name, version
        ' 2, and spent_time taken from pc_off minus pc_on: 08:00 to 09:30 gives 1.5.
        Assert.Equal({#2026-03-10 08:00#, #2026-03-10 09:30#, 1, Strings.Left(Environment.MachineName, 5), 2, 1.5}, rows(0).ItemArray)
        Assert.Equal({#2026-03-11 10:00#, #2026-03-11 10:15#, 2, Strings.Left(Environment.MachineName, 5), 2, 0.25}, rows(1).ItemArray)
        ' The open database keeps its one row; conversion only writes the new file.
        Assert.Equal(1, f.ds.Tables(0).Rows.Count)
    End Sub
End Class
