Module func
    ''' <summary>
    ''' A new, empty dt_timeup table with the columns of main.Default_database, in the same order
    ''' (pc_on, pc_off, pc_record, device_name, version, spent_time), types and version default.
    ''' </summary>
    Public Function Create_dataTable() As DataTable
        Dim dt As New DataTable("dt_timeup")
        dt.Columns.Add("pc_on", GetType(DateTime))
        dt.Columns.Add("pc_off", GetType(DateTime))
        dt.Columns.Add("pc_record", GetType(Integer))
        dt.Columns.Add("device_name", GetType(String))
        Dim version As DataColumn = dt.Columns.Add("version", GetType(Integer))
        version.AllowDBNull = False
        version.DefaultValue = 2
        dt.Columns.Add("spent_time", GetType(Double))
        Return dt
    End Function
End Module
