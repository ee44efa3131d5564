' Stand-in for the chart control of System.Windows.Forms.DataVisualization, whose Mono build is an
' empty shell (Titles and Legends are Nothing, ChartAreas.Add throws). It holds only the members
' that RooF's draw_chart_average and draw_chart_custom use, and paints plainly: the titles, then
' each series' points as columns scaled to the largest value, with the X label under each column
' and, where IsValueShownAsLabel is set, the value above it.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartDashStyle
        NotSet
        Dash
        Solid
    End Enum

    Public Enum SeriesChartType
        ''' <summary>
        ''' Only Column is declared in this stub, while the library's SeriesChartType lists many
        ''' more chart types.
        ''' </summary>
        Column
    End Enum

    Public Class Chart
        Inherits Control

        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        Public ReadOnly Property Series As New List(Of Series)
        ' No legend is drawn; the callers only clear them.
        Public ReadOnly Property Legends As New List(Of Object)
        Public ReadOnly Property Titles As New List(Of Title)
        Public Property BorderlineDashStyle As ChartDashStyle
        Public Property BorderlineWidth As Integer
        Public Property BorderlineColor As Color

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        ''' <summary>
        ''' Paints only the titles and column bars. The axis, grid, tick-mark and label settings,
        ''' the series' ChartType and Title.Alignment are stored but never read here, whereas the
        ''' library's chart draws axes and grids from them.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim centred As New StringFormat With {.Alignment = StringAlignment.Center}
            If ChartAreas.Count > 0 AndAlso Not ChartAreas(0).BackColor.IsEmpty Then g.Clear(ChartAreas(0).BackColor)
            If BorderlineDashStyle <> ChartDashStyle.NotSet AndAlso BorderlineWidth > 0 Then
                Using pen As New Pen(BorderlineColor, BorderlineWidth)
                    g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1)
                End Using
            End If
            Dim top As Single = 4
            For Each title In Titles
                Dim titleFont = If(title.Font, Font)
                Dim size = g.MeasureString(title.Text, titleFont)
                Dim box As New RectangleF((Width - size.Width) / 2, top, size.Width, size.Height)
                Using back As New SolidBrush(title.BackColor), fore As New SolidBrush(Shown(title.ForeColor))
                    g.FillRectangle(back, box)
                    g.DrawString(title.Text, titleFont, fore, box.Location)
                End Using
                If title.BorderDashStyle <> ChartDashStyle.NotSet AndAlso title.BorderWidth > 0 Then
                    Using pen As New Pen(title.BorderColor, title.BorderWidth)
                        g.DrawRectangle(pen, box.X, box.Y, box.Width, box.Height)
                    End Using
                End If
                top += size.Height + 4
            Next
            For Each s In Series
                If s.Points.Count = 0 Then Continue For
                Dim largest = Math.Max(s.Points.Max(Function(p) p.YValues(0)), Double.Epsilon)
                Dim slot = CSng(Width / s.Points.Count)
                Dim bottom = Height - Font.Height - 4
                Dim room = bottom - top - Font.Height * 2
                For i = 0 To s.Points.Count - 1
                    Dim p = s.Points(i)
                    Dim tall = CSng(Math.Max(p.YValues(0), 0) / largest * room)
                    Dim bar As New RectangleF(i * slot + slot / 4, bottom - tall, slot / 2, tall)
                    Using fill As New SolidBrush(Shown(If(p.Color.IsEmpty, s.Color, p.Color)))
                        g.FillRectangle(fill, bar)
                        g.DrawString(p.AxisLabel, Font, Brushes.Black, i * slot + slot / 2, bottom + 2, centred)
                        If s.IsValueShownAsLabel Then
                            Dim valueFont = If(p.Font, Font)
                            g.DrawString(p.YValues(0).ToString(), valueFont, fill, i * slot + slot / 2, bar.Top - valueFont.Height, centred)
                        End If
                    End Using
                Next
            Next
        End Sub

        ' A colour left empty (as Mono's settings give after a save) is drawn in the control's own.
        Private Function Shown(c As Color) As Color
            Return If(c.IsEmpty, ForeColor, c)
        End Function
    End Class

    Public Class ChartAreaCollection
        Inherits List(Of ChartArea)

        Default Public Overloads ReadOnly Property Item(name As String) As ChartArea
            Get
                ' A name with no matching area gives Nothing in this stub, unlike the library's
                ' collection, which throws an ArgumentException.
                Return Find(Function(area) area.Name = name)
            End Get
        End Property
    End Class

    Public Class ChartArea
        Public ReadOnly Property Name As String
        Public Property BackColor As Color
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class Axis
        Public Property LineWidth As Integer = 1
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MinorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property MinorTickMark As New TickMark
        Public ReadOnly Property LabelStyle As New LabelStyle
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
        Public Property Font As Font
    End Class

    Public Class Series
        Public ReadOnly Property Name As String
        Public Property ChartType As SeriesChartType
        Public ReadOnly Property Points As New DataPointCollection
        Public Property Color As Color
        Public Property IsValueShownAsLabel As Boolean

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)

        Public Sub AddXY(x As Object, y As Double)
            Add(New DataPoint With {.AxisLabel = $"{x}", .YValues = {y}})
        End Sub
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValues As Double()
        Public Property Font As Font
        Public Property Color As Color
    End Class

    Public Class Title
        Public Property Text As String
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Black
        Public Property BackColor As Color
        Public Property Alignment As ContentAlignment = ContentAlignment.TopCenter
        Public Property BorderColor As Color
        Public Property BorderDashStyle As ChartDashStyle
        Public Property BorderWidth As Integer
    End Class
End Namespace
