' Previews a report loaded from an .onof XML file before its on/off records are moved into the
' main form's data set. The file is read into Pds, and Refresh_dg draws it newest first in dg,
' adding a green total row after each day and marking in red any record whose pc_on already exists
' in main.ds. The device combo box is filled by load_device with All at index 0. It filters the
' grid and also decides which rows an import copies. An import either replaces main.ds or appends
' only rows whose pc_on is new, then refreshes main and empties Pds. Closing only hides the form,
' so Pds survives between showings.
Imports System.Windows.Forms

Public Class preview
    ''' <summary>
    ''' Rows loaded from the chosen file. It stays Nothing until a file is opened, and Refresh_dg
    ''' and the import and delete handlers do nothing while it is Nothing.
    ''' </summary>
    Public Pds As DataSet

    ''' <summary>
    ''' Pairs a row index in tA with a row index in tB whose pc_on values are equal, as built by
    ''' Get_dup_list.
    ''' </summary>
    Public Class DUPLIST
        Public Property item_a As Integer
        Public Property item_b As Integer
        Public Sub New(i1 As Integer, i2 As Integer)
            item_a = i1
            item_b = i2
        End Sub


    End Class
    ''' <summary>
    ''' Applies the fixed column setup, draws any loaded data, then switches the grid to Fill mode
    ''' with proportional widths.
    ''' </summary>
    Private Sub preview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dg_initial()
        Refresh_dg()

        dg.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Dim dgwidth As Integer
        dgwidth = dg.Width
        ' Same proportions as preview_Resize. These replace the fixed widths set in Dg_initial.
        dg.Columns(0).Width = dgwidth * 0.1 ' 10% for column x    (43/436 = 0.09867)
        dg.Columns(1).Width = dgwidth * 0.3 ' 30% for column on  (139/436 = 0.318)
        dg.Columns(2).Width = dgwidth * 0.3 ' 30% for column off (140/436 = 0.32)
        dg.Columns(3).Width = dgwidth * 0.15 ' 15% for column spent (63/436 = 0.1444)
        dg.Columns(4).Width = dgwidth * 0.15 ' 15% for column device_name" (51/436 = 0.117)
    End Sub


    ''' <summary>
    ''' Needs the five designer columns to exist already. User resizing and sorting are turned off
    ''' because a sort would move the day-total rows that Refresh_dg inserts away from their
    ''' records.
    ''' </summary>
    Private Sub Dg_initial()
        dg.MultiSelect = False
        dg.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dg.RowHeadersWidth = 25

        dg.Columns(0).Width = 37 ' x
        dg.Columns(1).Width = 118 ' time on with dayofweek
        dg.Columns(2).Width = 115 ' time off with dayofweek
        dg.Columns(3).Width = 60 'spent
        dg.Columns(4).Width = 48 'device name

        dg.Columns(0).HeaderText = "X"
        dg.Columns(1).HeaderText = "Time On"
        dg.Columns(2).HeaderText = "Time Off"
        dg.Columns(3).HeaderText = "Spent"
        dg.Columns(4).HeaderText = "Device"

        dg.Columns(0).Resizable = DataGridViewTriState.False
        dg.Columns(1).Resizable = DataGridViewTriState.False
        dg.Columns(2).Resizable = DataGridViewTriState.False
        dg.Columns(3).Resizable = DataGridViewTriState.False
        dg.Columns(4).Resizable = DataGridViewTriState.False

        dg.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable ' Disable sort 
        dg.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable ' Disable sort 
        dg.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable ' Disable sort 
        dg.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable ' Disable sort 
        dg.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable ' Disable sort 
    End Sub


    ''' <summary>
    ''' Rebuilds dg from Pds. It sorts by pc_on, walks from the newest row to the oldest, skips rows
    ''' without pc_off, and adds one row per session plus a total row whenever the date changes and
    ''' after the oldest row. Example: sessions Tue 10:00 of 3h, Mon 14:00 of 1.5h and Mon 9:00 of
    ''' 2h give the Tue row, Total Tuesday 3:00↑, both Mon rows, then Total Monday 3:30↑.
    ''' </summary>
    Public Sub Refresh_dg()
        Dim dateParseString As String = "dd.MM.yy HH:mm"
        Dim date_On As DateTime
        Dim date_Off As DateTime
        Dim total_spent_a_day As TimeSpan = TimeSpan.Zero
        Dim temp_total_curday As Double
        Dim temp_firstday As DateTime
        Dim temp_total_firstday_double As Double
        Dim temp_count_day As Integer
        ' Chooses the loop below: 1 for All or for no selection (SelectedIndex -1 keeps the value
        ' 1), and 2 for a single device. The increment inside the loops does not change the branch
        ' already taken.
        Dim temp_row_header As Integer = -1
        Dim device_style As DataGridViewCellStyle = New DataGridViewCellStyle()
        device_style.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
        Dim total_footer_style As DataGridViewCellStyle = New DataGridViewCellStyle()
        total_footer_style.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        total_footer_style.Alignment = DataGridViewContentAlignment.MiddleCenter
        total_footer_style.ForeColor = Color.Green

        Dim duplicate_style As DataGridViewCellStyle = New DataGridViewCellStyle()
        duplicate_style.ForeColor = Color.Red

        If Not Pds Is Nothing Then
            temp_row_header = 1
            If cmb_device.SelectedIndex = 0 Then
                temp_row_header = 1
            ElseIf cmb_device.SelectedIndex > 0 Then
                temp_row_header = 2
            End If


            'highlight table
            Dim TA_ListDay As List(Of DateTime) = New List(Of DateTime)
            Dim TB_ListDay As List(Of DateTime) = New List(Of DateTime)
            Dim List_Dup_Day As List(Of DateTime) = New List(Of DateTime)

            'get list date both table in to list
            For a As Integer = 0 To Pds.Tables(0).Rows.Count - 1
                ' Both lists hold raw pc_on values. A record counts as a duplicate only if the
                ' exact same DateTime value is already in main.ds.
                Dim temp_dayon As DateTime = Pds.Tables(0).Rows(a)("pc_on")
                TB_ListDay.Add(temp_dayon)
            Next

            ' Reads the main form's data set, so main.ds must already have a first table with a
            ' pc_on column.
            For b As Integer = 0 To main.ds.Tables(0).Rows.Count - 1
                Dim temp_dayon As DateTime = main.ds.Tables(0).Rows(b)("pc_on")
                TA_ListDay.Add(temp_dayon)
            Next
            'find daydate both list in List_Dup_Day
            For a As Integer = 0 To TB_ListDay.Count - 1
                Dim temp_dayon As DateTime = TB_ListDay(a)
                ' Linear search for each record, so this step grows with the product of both row
                ' counts.
                If TA_ListDay.Contains(temp_dayon) Then
                    List_Dup_Day.Add(temp_dayon)
                End If
            Next

            ' Grid rows are rebuilt from scratch on each call, while the column setup from
            ' Dg_initial is kept.
            dg.Rows.Clear()
            Dim v As New DataView
            v.Table = Pds.Tables(0)
            ' The ascending sort combined with the backward loop below shows the newest session
            ' first.
            v.Sort = "pc_on ASC"

            ' Starts at the view's row count and drops by one for each shown record. The newest
            ' record shows Count - 1, and numbering reaches 0 only if every row has a pc_off.
            Dim recordcount = v.Count
            If temp_row_header = 1 Then
                For a = v.Count - 1 To 0 Step -1
                    ' Read by table position, not view position. For any row that is shown, it is
                    ' replaced from the view before use.
                    date_On = Pds.Tables(0).Rows(a)("pc_on")
                    Dim pcon_addrecord As Integer = Pds.Tables(0).Rows(a)("pc_record")
                    Dim device As String
                    If IsDBNull(v(a)("device_name")) Then
                        ' A missing device name is shown as the text null.
                        device = "null"
                    Else
                        device = v(a)("device_name")
                    End If

                    ' Open sessions without a pc_off produce no row and add nothing to the totals.
                    If Not IsDBNull(v(a)("pc_off")) Then
                        temp_count_day += 1
                        date_Off = v(a)("pc_off")
                        date_On = v(a)("pc_on")

                        If IsDBNull(v(a)("spent_time")) Then
                            ' A null spent_time counts as zero hours; otherwise the stored value
                            ' is taken as hours.
                            total_spent_a_day = TimeSpan.FromHours(0.0)
                        Else
                            total_spent_a_day = TimeSpan.FromHours(v(a)("spent_time"))
                        End If

                        recordcount -= 1

                        ' The first shown record seeds the day being totalled.
                        If temp_count_day = 1 Then
                            temp_firstday = date_On
                        End If

                        ' Days are told apart by the date. The finished day's total is written
                        ' before the current record, and the current record's hours start the new
                        ' day's total.
                        If Not temp_firstday.Date = date_On.Date Then ' check last day 
                            ' Total row for the day just finished: the weekday goes in column 1,
                            ' the day number and full month name in column 2, and the hours plus
                            ' an up arrow, pointing at the records above, in column 3.
                            Dim r As Integer = dg.Rows.Add("", $"Total {temp_firstday.DayOfWeek.ToString()}", temp_firstday.Day.ToString() + "." + MonthName(temp_firstday.Month, False), Convert_Hours_String(temp_total_curday) + "↑")
                            temp_firstday = date_On
                            ' Running sum over all shown records; it is not displayed.
                            temp_total_firstday_double += total_spent_a_day.TotalHours
                            temp_total_curday = 0.0
                            temp_total_curday += total_spent_a_day.TotalHours
                            temp_row_header += 1
                            dg.Rows(r).Cells(1).Style.ForeColor = Color.Green
                            dg.Rows(r).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(r).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(r).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(r).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(r).Cells(2).Style.ForeColor = Color.Green
                            dg.Rows(r).Cells(3).Style.ForeColor = Color.Green
                            ' Replaces the cell's style object. The shared footer style is itself
                            ' green, centred and 10 point, so cell 3 keeps that look.
                            dg.Rows(r).Cells(3).Style = total_footer_style
                        Else
                            temp_total_curday += total_spent_a_day.TotalHours 'add TOTAL to current day
                            temp_total_firstday_double += total_spent_a_day.TotalHours
                        End If

                        ' The five values fill columns X, Time On, Time Off, Spent and Device in
                        ' that order.
                        Dim row As Integer = dg.Rows.Add(recordcount, date_On.ToString(dateParseString), date_Off.ToString(dateParseString), Convert_Hours_String(total_spent_a_day.TotalHours), device)
                        dg.Rows(row).Cells(4).Style.Font = device_style.Font
                        ' Red marks a session whose pc_on is already in main.ds, so an import
                        ' answered No would skip it.
                        If List_Dup_Day.Contains(date_On) Then
                            dg.Rows(row).Cells(0).Style = duplicate_style
                            dg.Rows(row).Cells(1).Style = duplicate_style
                        End If

                        ' Index 0 is the oldest row in the view, so this closes the last day. It
                        ' is reached only when that row has a pc_off.
                        If a = 0 Then
                            Dim e As Integer = dg.Rows.Add("", $"Total {temp_firstday.DayOfWeek.ToString()}", date_On.Day.ToString() + "." + MonthName(date_On.Month, False), Convert_Hours_String(temp_total_curday) + "↑")
                            dg.Rows(e).Cells(1).Style.ForeColor = Color.Green
                            dg.Rows(e).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(e).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(e).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(e).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            dg.Rows(e).Cells(2).Style.ForeColor = Color.Green
                            dg.Rows(e).Cells(3).Style.ForeColor = Color.Green
                            dg.Rows(e).Cells(3).Style = total_footer_style
                        End If
                    End If
                Next

            ElseIf temp_row_header = 2 Then
                ' Only the selected device's rows, so that index 0 is its oldest row.
                v.RowFilter = "device_name = '" & cmb_device.SelectedItem.ToString().Replace("'", "''") & "'"
                ' Same walk as the All branch, but over the filtered view. The device check below
                ' repeats the filter.
                For a = v.Count - 1 To 0 Step -1
                    ' Read by table position; with a filter active, a can point at another
                    ' device's row. The value is replaced from the view before anything is shown.
                    date_On = Pds.Tables(0).Rows(a)("pc_on")
                    Dim pcon_addrecord As Integer = Pds.Tables(0).Rows(a)("pc_record")
                    Dim device As String
                    If IsDBNull(v(a)("device_name")) Then
                        device = "null"
                    Else
                        device = v(a)("device_name")
                    End If


                    ' Rows here need both a pc_off and a device name, and And evaluates both
                    ' sides.
                    If Not IsDBNull(v(a)("pc_off")) And Not IsDBNull(v(a)("device_name")) Then
                        If v(a)("device_name") = cmb_device.SelectedItem Then
                            temp_count_day += 1
                            date_Off = v(a)("pc_off")
                            date_On = v(a)("pc_on")

                            If IsDBNull(v(a)("spent_time")) Then
                                total_spent_a_day = TimeSpan.FromHours(0.0)
                            Else
                                total_spent_a_day = TimeSpan.FromHours(v(a)("spent_time"))
                            End If

                            recordcount -= 1

                            If temp_count_day = 1 Then
                                temp_firstday = date_On
                            End If
                            If Not temp_firstday.Date = date_On.Date Then ' check last day 
                                Dim r As Integer = dg.Rows.Add("", $"Total {temp_firstday.DayOfWeek.ToString()}", temp_firstday.Day.ToString() + "." + MonthName(temp_firstday.Month, False), Convert_Hours_String(temp_total_curday) + "↑")
                                temp_firstday = date_On
                                temp_total_firstday_double += total_spent_a_day.TotalHours
                                temp_total_curday = 0.0
                                temp_total_curday += total_spent_a_day.TotalHours
                                temp_row_header += 1
                                dg.Rows(r).Cells(1).Style.ForeColor = Color.Green
                                dg.Rows(r).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                                dg.Rows(r).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                                dg.Rows(r).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                                dg.Rows(r).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                                dg.Rows(r).Cells(2).Style.ForeColor = Color.Green
                                dg.Rows(r).Cells(3).Style.ForeColor = Color.Green
                                dg.Rows(r).Cells(3).Style = total_footer_style
                            Else
                                temp_total_curday += total_spent_a_day.TotalHours 'add TOTAL to current day
                                temp_total_firstday_double += total_spent_a_day.TotalHours
                            End If

                            Dim row As Integer = dg.Rows.Add(recordcount, date_On.ToString(dateParseString), date_Off.ToString(dateParseString), Convert_Hours_String(total_spent_a_day.TotalHours), device)
                            dg.Rows(row).Cells(4).Style.Font = device_style.Font
                            If List_Dup_Day.Contains(date_On) Then
                                dg.Rows(row).Cells(0).Style = duplicate_style
                                dg.Rows(row).Cells(1).Style = duplicate_style
                            End If
                            ' Closes the selected device's oldest day.
                            If a = 0 Then
                                Dim e As Integer = dg.Rows.Add("", $"Total {temp_firstday.DayOfWeek.ToString()}", date_On.Day.ToString() + "." + MonthName(date_On.Month, False), Convert_Hours_String(temp_total_curday) + "↑")
                                dg.Rows(e).Cells(1).Style.ForeColor = Color.Green
                                dg.Rows(e).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                                dg.Rows(e).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                                dg.Rows(e).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                                dg.Rows(e).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                                dg.Rows(e).Cells(2).Style.ForeColor = Color.Green
                                dg.Rows(e).Cells(3).Style.ForeColor = Color.Green
                                dg.Rows(e).Cells(3).Style = total_footer_style
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns decimal hours into h:mm. Minutes are rounded when converted to Integer, so 1.999 gives
    ''' 59.94 minutes, which rounds to 60 and carries over to 2:00. An input of 2.25 gives 2:15.
    ''' </summary>
    Private Function Convert_Hours_String(d_time As Double) As String
        Dim hours As Integer = Math.Floor(d_time)
        Dim minutes As Integer = (d_time - hours) * 60
        If minutes = 60 Then
            hours += 1
            minutes = 0
        End If
        Dim result As String = String.Format("{0}:{1:D2}", hours, minutes)
        Return result
    End Function

    ''' <summary>
    ''' Builds the text of the hours, the culture's decimal separator and two-digit minutes, then
    ''' converts it back to Double, so 2.25 becomes 2.15 under a dot separator. A failure leaves the
    ''' default return value 0.
    ''' </summary>
    Private Function Convert_Hours_double(d_time As Double) As Double
        Try
            Dim hours As Integer = Math.Floor(d_time)
            Dim minutes As Integer = (d_time - hours) * 60
            Dim decimalSeparator As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Convert_Hours_double = String.Format("{0}{1}{2:D2}", hours, decimalSeparator, minutes)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Lists each distinct non-null device_name after All, in first-seen order. After Clear the
    ''' index is -1, so setting it to 0 raises SelectedIndexChanged, which redraws the grid. Pds
    ''' must already be loaded.
    ''' </summary>
    Public Sub load_device()
        Dim temp_list As List(Of String) = New List(Of String)
        For i = 0 To Pds.Tables(0).Rows.Count - 1
            If Not IsDBNull(Pds.Tables(0).Rows(i)("device_name")) Then
                Dim temp_device As String = Pds.Tables(0).Rows(i)("device_name")
                If Not temp_list.Contains(temp_device) Then
                    temp_list.Add(temp_device)
                End If
            End If
        Next
        cmb_device.Items.Clear()
        cmb_device.Items.Add("All")
        cmb_device.Items.AddRange(temp_list.ToArray)
        cmb_device.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Copies Pds into main.ds according to the user's choice, then refreshes main and clears Pds,
    ''' so the preview is empty after Yes or No. Cancel changes nothing except recomputing
    ''' main.total_today.
    ''' </summary>
    Private Sub bt_import_Click(sender As Object, e As EventArgs) Handles bt_import.Click
        Dim temp_confirm_mesg As String = "Device FILTER: " + cmb_device.Text + " Device will be added to table.
Yes= Clear first all data in main table then Add.
No= Add to current table without clear.
*Duplicate records will not be added."
        If Not Pds Is Nothing Then
            Dim v As New DataView
            ' MessageBox returns a DialogResult, and Yes and No share their numeric values with
            ' MsgBoxResult, so these comparisons hold.
            Dim ynex As MsgBoxResult = MessageBox.Show(temp_confirm_mesg, "Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If ynex = MsgBoxResult.Yes Then
                ' Empties every table in main.ds but keeps its schema, ready for either
                ' replacement below.
                main.ds.Clear()

                If cmb_device.SelectedIndex = 0 Then
                    ' Replaces the main.ds object itself with a full copy of the preview data,
                    ' schema included.
                    main.ds = Pds.Copy()
                    main.ds.AcceptChanges()
                ElseIf cmb_device.SelectedIndex > 0 Then
                    Dim temp_device As String = cmb_device.Text
                    For i = 0 To Pds.Tables(0).Rows.Count - 1
                        If Not IsDBNull(Pds.Tables(0).Rows(i)("device_name")) AndAlso Pds.Tables(0).Rows(i)("device_name").ToString() = temp_device Then
                            Dim orow As Data.DataRow
                            orow = Pds.Tables(0).Rows(i)
                            ' ImportRow copies the values and row state into main's table and
                            ' leaves Pds untouched; AcceptChanges then commits them.
                            main.ds.Tables(0).ImportRow(orow)
                        End If
                    Next
                    main.ds.AcceptChanges()
                End If
                main.load_device()
                main.date_loadfile = DateTime.Now
                main.Text = main.date_loadfile.ToString() + " ->  Database Updated @ " + DateTime.Now.ToString("HH:mm:ss")
                main.Refresh_dg()
                ' Pds keeps its schema but loses its rows, so the preview redraws empty.
                Pds.Clear()
                Refresh_dg()
            ElseIf ynex = MsgBoxResult.No Then
                ' With a device chosen, only its rows are taken. With any pc_on overlap, only
                ' non-overlapping rows are appended; with none, the whole table is merged.
                If cmb_device.SelectedIndex > 0 Then
                    ' Removes other devices' rows from Pds itself, walking backward so each
                    ' removal does not shift the indices still to be visited. A null device_name
                    ' gives an empty string, so those rows are removed too.
                    For i = Pds.Tables(0).Rows.Count - 1 To 0 Step -1
                        If Pds.Tables(0).Rows(i)("device_name").ToString() <> cmb_device.Text Then Pds.Tables(0).Rows.RemoveAt(i)
                    Next
                End If
                ' Any shared pc_on switches to the row-by-row append, which skips overlapping
                ' times.
                If check_dup_2Table(main.ds.Tables(0), Pds.Tables(0)) Then
                    Merge_Noduplicate()
                    main.ds.AcceptChanges()
                Else
                    ' No times overlap, so the whole table is merged in one call.
                    main.ds.Tables(0).Merge(Pds.Tables(0))
                    main.ds.AcceptChanges()
                End If
                main.load_device()
                main.date_loadfile = DateTime.Now
                main.Text = main.date_loadfile.ToString() + " ->  Database Updated @ " + DateTime.Now.ToString("HH:mm:ss")
                main.Refresh_dg()
                Pds.Clear()
                Refresh_dg()
            End If
            ' Runs after every answer, Cancel included.
            main.total_today = main.Today_spent()
        End If
    End Sub

    ''' <summary>
    ''' True when any pc_on in tA equals any pc_on in tB. Every pair is compared, so the cost is the
    ''' rows of tA times the rows of tB.
    ''' </summary>
    Public Function check_dup_2Table(tA As DataTable, tB As DataTable) As Boolean
        Dim ret As Boolean = False
        Dim break_out As Boolean = False
        For a = 0 To tA.Rows.Count - 1
            Dim format_a As DateTime = tA.Rows(a)("pc_on")
            For b = 0 To tB.Rows.Count - 1
                Dim format_b As DateTime = tB.Rows(b)("pc_on")
                If DateTime.Compare(format_a, format_b) = 0 Then
                    ret = True
                    break_out = True
                    Exit For
                End If
                If break_out Then
                    Exit For
                End If
            Next
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Returns every (tA index, tB index) pair with equal pc_on. A time repeated in either table
    ''' yields one pair per match: one tA row matching two tB rows gives two entries.
    ''' </summary>
    Public Function Get_dup_list(tA As DataTable, tB As DataTable) As List(Of DUPLIST)
        Dim ret As List(Of DUPLIST) = New List(Of DUPLIST)
        For a = 0 To tA.Rows.Count - 1
            Dim format_a As DateTime = tA.Rows(a)("pc_on")
            For b = 0 To tB.Rows.Count - 1
                Dim format_b As DateTime = tB.Rows(b)("pc_on")
                If DateTime.Compare(format_a, format_b) = 0 Then
                    Dim DL As DUPLIST = New DUPLIST(a, b)
                    DL.item_a = a
                    DL.item_b = b
                    ret.Add(DL)
                End If
            Next
        Next
        Return ret
    End Function

    ''' <summary>
    ''' True when two different rows of one table share a pc_on. Only pairs with b after a are
    ''' compared, so each pair is checked once and no row is matched with itself. Both loops stop at
    ''' the first match.
    ''' </summary>
    Public Function check_dup_1Table(get_ds As DataTable) As Boolean
        Dim ret As Boolean = False
        Dim break_out As Boolean = False
        For a = 0 To get_ds.Rows.Count - 1
            For b = a + 1 To get_ds.Rows.Count - 1
                If get_ds.Rows(a)("pc_on") = get_ds.Rows(b)("pc_on") Then
                    ret = True
                    break_out = True
                    Exit For
                End If
            Next
            If break_out Then
                Exit For
            End If
        Next
        Return ret
    End Function

    Public Function Merge_No_duplicate(tA As DataTable, tB As DataTable) As DataTable
        Dim T1 As DataTable = tA
        Dim t2 As DataTable = tB
        ' Clone copies the columns and constraints only, not the rows.
        Dim ret As DataTable = T1.Clone

        For a = 0 To T1.Rows.Count - 1
            Dim format_a As DateTime = T1.Rows(a)("pc_on")
            For b = 0 To t2.Rows.Count - 1
                Dim format_b As DateTime = t2.Rows(b)("pc_on")
                If Not (DateTime.Compare(format_a, format_b) = 0) Then
                    Dim row As DataRow = ret.NewRow
                    ret.Rows.Add(row)
                End If
            Next
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Appends to main.ds each Pds row whose pc_on is not already in main.ds. Example: main holds A
    ''' and B and Pds holds B and C, so Dup_List is B and only C is added. Two Pds rows sharing a
    ''' new time are both added.
    ''' </summary>
    Public Sub Merge_Noduplicate()
        Dim listA As List(Of DateTime) = New List(Of DateTime)
        Dim listB As List(Of DateTime) = New List(Of DateTime)
        Dim Dup_List As List(Of DateTime) = New List(Of DateTime)
        For b = 0 To Pds.Tables(0).Rows.Count - 1
            Dim format_b As DateTime = Pds.Tables(0).Rows(b)("pc_on")
            listB.Add(format_b)
        Next
        For a = 0 To main.ds.Tables(0).Rows.Count - 1
            Dim format_a As DateTime = main.ds.Tables(0).Rows(a)("pc_on")
            listA.Add(format_a)
        Next
        'find duplicate
        For c = 0 To listB.Count - 1
            Dim format_c As DateTime = listB(c)
            If listA.Contains(format_c) Then
                Dup_List.Add(format_c)
            End If
        Next
        'new datatable
        For d = 0 To Pds.Tables(0).Rows.Count - 1
            Dim format_d As DateTime = Pds.Tables(0).Rows(d)("pc_on")
            If Not Dup_List.Contains(format_d) Then
                Dim orow As DataRow = Pds.Tables(0).Rows(d)
                ' A DataRow belongs to a single table, so a new row from main's table receives a
                ' copy of the values. This needs both tables to share column order and types.
                Dim nrow As DataRow = main.ds.Tables(0).NewRow
                nrow.ItemArray = orow.ItemArray
                main.ds.Tables(0).Rows.Add(nrow)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Any filter change, including the one load_device makes, redraws the grid.
    ''' </summary>
    Private Sub cmb_device_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_device.SelectedIndexChanged
        Refresh_dg()
    End Sub

    ''' <summary>
    ''' Reads the chosen file with its inline schema, so column types come from the file. It then
    ''' draws the data and rebuilds the device list, which redraws once more.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim odiag As OpenFileDialog = New OpenFileDialog
        odiag.Filter = "Report on off file (*.onof)|*.onof"
        odiag.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If odiag.ShowDialog() = DialogResult.OK Then

            Pds = New DataSet
            Pds.Clear()
            Pds.ReadXml(odiag.FileName, System.Data.XmlReadMode.ReadSchema)
            Refresh_dg()
            load_device()
        End If
    End Sub

    ''' <summary>
    ''' Cancels the close and hides the form, keeping this instance and Pds for the next showing.
    ''' </summary>
    Private Sub preview_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        e.Cancel = True
        Hide()
    End Sub

    ''' <summary>
    ''' Deletes rows whose device_name text equals the selected item, walking backward. Delete only
    ''' marks rows, and AcceptChanges removes them. With All selected, only rows literally named All
    ''' match.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not Pds Is Nothing Then
            Dim selected_device As String = cmb_device.SelectedItem.ToString
            If MessageBox.Show("Do you want to delete device: " + selected_device, "Delete device", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                For a = Pds.Tables(0).Rows.Count - 1 To 0 Step -1
                    If Pds.Tables(0).Rows(a)("device_name").ToString() = selected_device Then
                        Pds.Tables(0).Rows(a).Delete()
                    End If
                Next
                Pds.AcceptChanges()
                load_device()
                Refresh_dg()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the 10/30/30/15/15 split of the grid width; for a 500 pixel grid that gives 50, 150,
    ''' 150, 75 and 75.
    ''' </summary>
    Private Sub preview_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Dim dgwidth As Integer
        dgwidth = dg.Width
        dg.Columns(0).Width = dgwidth * 0.1 ' 10% for column x    (43/436 = 0.09867)
        dg.Columns(1).Width = dgwidth * 0.3 ' 30% for column on  (139/436 = 0.318)
        dg.Columns(2).Width = dgwidth * 0.3 ' 30% for column off (140/436 = 0.32)
        dg.Columns(3).Width = dgwidth * 0.15 ' 15% for column spent (63/436 = 0.1444)
        dg.Columns(4).Width = dgwidth * 0.15 ' 15% for column device_name" (51/436 = 0.117)
    End Sub

End Class
