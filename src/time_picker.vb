''' <summary>
''' Totals and averages the spent_time of rows in main.ds table 0 over a date range picked with tp1
''' and tp2, either for all rows or for one device chosen in cmb_device. load_device fills the combo
''' box first, and calculate_time reads its selected index to pick between the all-rows pass and the
''' single-device pass. Button1 checks the range and then runs calculate_time, which writes
''' hours-and-minutes text to lb_avg and lb_used. Closing the form only hides it.
''' </summary>
Public Class time_picker
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only the date parts are compared, so a single-day range with tp1 equal to tp2 is
        ' accepted.
        If tp1.Value.Date > tp2.Value.Date Then
            MsgBox("Please select a valid date range.")
            Exit Sub
        End If
        calculate_time()
    End Sub
    ''' <summary>
    ''' Rebuilds the device list from the first table of main.ds, skipping null and duplicate names.
    ''' Index 0 is always "All", which calculate_time relies on.
    ''' </summary>
    Sub load_device()
        Dim device_name As New List(Of String)()
        For di = 0 To main.ds.Tables(0).Rows.Count - 1
            If IsDBNull(main.ds.Tables(0).Rows(di)("device_name")) = False Then
                Dim tmp_name = CStr(main.ds.Tables(0).Rows(di)("device_name"))
                If Not device_name.Contains(tmp_name) Then
                    device_name.Add(tmp_name)
                End If
            End If
        Next
        cmb_device.Items.Clear()
        cmb_device.Items.Add("All")
        cmb_device.Items.AddRange(device_name.ToArray())
        cmb_device.SelectedIndex = 0
    End Sub
    Sub calculate_time()
        Dim sort_by_device_name As String = Nothing
        Dim sort_option As Integer = -1
        'if sort_option = 1 then all else is  not
        Dim device_count(6) As Double

        Dim count As Double
        Dim count_row As Integer
        Dim count_day As Integer
        Dim Ex_day As Date

        ' With no selection (index -1), sort_option stays -1, neither pass runs, and both labels
        ' show zero.
        If cmb_device.SelectedIndex = 0 Then
            sort_option = 1
        ElseIf cmb_device.SelectedIndex > 0 Then
            sort_option = 2
            sort_by_device_name = cmb_device.SelectedItem.ToString()
        End If
        If sort_option = 1 Then
            For i As Integer = 0 To main.ds.Tables(0).Rows.Count - 1
                ' Rows without pc_off are skipped. pc_off is read but not used in the sum.
                If Not IsDBNull(main.ds.Tables(0).Rows(i)("pc_off")) Then
                    Dim pc_on As Date = CDate(main.ds.Tables(0).Rows(i)("pc_on"))
                    Dim pc_off As Date = CDate(main.ds.Tables(0).Rows(i)("pc_off"))
                    Dim timer As Double = CDbl(main.ds.Tables(0).Rows(i)("spent_time"))

                    ' count_row counts every row that has pc_off, not only rows in range.
                    count_row = count_row + 1

                    If pc_on.Date >= tp1.Value.Date And pc_on.Date <= tp2.Value.Date Then
                        If count_row = 1 Then
                            Ex_day = pc_on
                        End If

                        ' A day is counted each time an in-range row's pc_on date differs from the
                        ' previous in-range row's date. Dates 1, 1, 2, 1 give count_day 3, so the
                        ' count matches distinct days only when rows are grouped by date.
                        If count_day = 0 OrElse Ex_day.Date <> pc_on.Date Then
                            Ex_day = pc_on
                            count_day = count_day + 1
                            count = count + timer
                        Else
                            count = count + timer
                        End If
                    End If

                End If
            Next
        ElseIf sort_option = 2 Then
            For i As Integer = 0 To main.ds.Tables(0).Rows.Count - 1
                ' Same as the all-devices pass, but only rows whose non-null device_name equals
                ' the selected item are used.
                If IsDBNull(main.ds.Tables(0).Rows(i)("device_name")) = False AndAlso main.ds.Tables(0).Rows(i)("device_name") = sort_by_device_name Then
                    If Not IsDBNull(main.ds.Tables(0).Rows(i)("pc_off")) Then
                        Dim pc_on As Date = CDate(main.ds.Tables(0).Rows(i)("pc_on"))
                        Dim timer As Double = CDbl(main.ds.Tables(0).Rows(i)("spent_time"))


                        count_row = count_row + 1

                        If pc_on.Date >= tp1.Value.Date And pc_on.Date <= tp2.Value.Date Then
                            If count_row = 1 Then
                                Ex_day = pc_on
                            End If

                            If count_day = 0 OrElse Ex_day.Date <> pc_on.Date Then
                                Ex_day = pc_on
                                count_day = count_day + 1
                                count = count + timer
                            Else
                                count = count + timer
                            End If
                        End If
                    End If

                End If
            Next
        End If


        'calculate avg
        Dim used_avg As String
        If count_day = 0 Then
            used_avg = 0
        Else
            ' The average is per counted day, not per row. For example, 7.5 hours over 3 days
            ' gives 2.5, shown as "2:30".
            used_avg = Convert_Hours_String(count / count_day)
        End If


        lb_avg.Text = "average: " + used_avg + "   during " + count_day.ToString() + " days "

        'calculate all time
        Dim used_time As String = Convert_Hours_String(count) & "  (hh:mm)"
        lb_used.Text = "total:        " + used_time

    End Sub
    Private Function Convert_Hours_double(ByVal d_time As Double) As Double
        Try
            Dim hours As Integer = CInt(Math.Floor(d_time))
            ' Gives a value like 1.5 → "1" + separator + "30" → parsed back as 1.3. If it throws,
            ' the function returns the default 0.
            Dim minutes As Integer = CInt((d_time - hours) * 60)

            ' Use current culture decimal separator
            Dim separator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Return CDbl(String.Format("{0}{1}{2:D2}", hours, separator, minutes))
        Catch ex As Exception
        End Try
    End Function

    Private Function Convert_Hours_String(ByVal d_time As Double) As String
        Dim Hours As Integer = CInt(Math.Floor(d_time))
        ' CInt rounds, so 2.999 gives 60 minutes. The check below rolls that over to 3:00.
        Dim Minutes As Integer = CInt((d_time - Hours) * 60)
        If Minutes = 60 Then
            Hours += 1
            Minutes = 0
        End If
        Return String.Format("{0}:{1:D2}", Hours, Minutes)
    End Function
    Private Sub time_picker_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding keeps this instance and its control values for later
        ' display.
        e.Cancel = True
        ' Hide the form instead of closing it
        Me.Hide()
    End Sub
End Class
