Public Class chart
    ''' <summary>
    ''' Which chart is drawn on ch: Button2_Click_1 sets 1 before draw_chart_average.
    ''' </summary>
    Public search_mode As Integer
End Class
