' Stands in for System.Windows.Forms.DataVisualization.Charting (Microsoft's chart control), whose
' Mono copy throws NotImplementedException. It has only the members that clsData_Log*.vb calls and
' draws the chart with ZedGraph: line series over the time labels (string X values are categories,
' as in the original), primary and secondary Y axes, grid, legend and title, saved as a PNG.
Imports Z = ZedGraph

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartDashStyle
        NotSet
        Solid = 5
    End Enum

    Public Enum SeriesChartType
        Line = 3
    End Enum

    Public Enum AxisType
        Primary
        Secondary
    End Enum

    Public Enum ChartValueType
        Auto
        DateTime = 8
    End Enum

    Public Enum Docking
        Top
        Right
    End Enum

    Public Enum DateTimeIntervalType
        Auto
    End Enum

    Public Enum TextOrientation
        Auto
        Rotated270 = 3
    End Enum

    Public Enum ChartImageFormat
        Png = 1
    End Enum

    Public Class Title
        Public Property Text As String
        Public Sub New(text As String)
            Me.Text = text
        End Sub
    End Class

    Public Class Legend
        Public Property Docking As Docking = Docking.Right
        ''' <summary>
        ''' The name is ignored in this stub; the real Legend keeps it as its Name.
        ''' </summary>
        Public Sub New(name As String)
        End Sub
    End Class

    Public Class Grid
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property LineWidth As Integer = 1
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
        Public Property Angle As Integer
    End Class

    Public Class Axis
        Public Property Title As String = ""
        Public Property TextOrientation As TextOrientation
        Public Property IntervalType As DateTimeIntervalType
        Public Property IntervalOffset As Double
        Public Property IsStartedFromZero As Boolean = True
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property LabelStyle As New LabelStyle
    End Class

    Public Class ChartArea
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property AxisY2 As New Axis
        ''' <summary>
        ''' The name is ignored here, unlike the real ChartArea, which keeps it as its Name.
        ''' </summary>
        Public Sub New(name As String)
        End Sub
    End Class

    Public Class DataPointCollection
        Friend Labels As New List(Of String)
        Friend Values As New List(Of Double)

        ''' <summary>Replaces the points; X values become category labels.</summary>
        Public Sub DataBindXY(xValue As IEnumerable, ParamArray yValues() As IEnumerable)
            Labels.Clear()
            Values.Clear()
            For Each x In xValue
                Labels.Add(If(x Is Nothing, "", x.ToString))
            Next
            ' Only the first Y value set is used; the real control binds each extra set as further
            ' Y values per point.
            For Each y In yValues(0)
                Values.Add(If(y Is Nothing OrElse TypeOf y Is DBNull, Double.NaN, Convert.ToDouble(y)))
            Next
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property BorderWidth As Integer = 1
        Public Property IsVisibleInLegend As Boolean = True
        Public Property LegendText As String = ""
        Public Property YAxisType As AxisType
        Public Property Color As Color = Color.Empty
        Public Property XValueType As ChartValueType
        Public ReadOnly Property Points As New DataPointCollection
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class Chart
        Private Shared ReadOnly Palette As Color() = {Color.SteelBlue, Color.OrangeRed, Color.ForestGreen,
            Color.DarkOrchid, Color.Goldenrod, Color.Teal, Color.Crimson, Color.SaddleBrown}

        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Series As New Collection(Of Series)
        Public ReadOnly Property Titles As New Collection(Of Title)
        Public ReadOnly Property Legends As New Collection(Of Legend)
        Public Property BorderlineDashStyle As ChartDashStyle
        Public Property Width As Integer = 300
        Public Property Height As Integer = 300

        ''' <summary>Draws the chart with ZedGraph and writes it to the stream as a PNG.</summary>
        Public Sub SaveImage(imageStream As Stream, format As ChartImageFormat)
            Dim pane As New Z.GraphPane(New RectangleF(0, 0, Width, Height), "", "", "")
            pane.Border.IsVisible = BorderlineDashStyle <> ChartDashStyle.NotSet
            pane.Title.IsVisible = Titles.Count > 0
            If Titles.Count > 0 Then pane.Title.Text = Titles(0).Text
            pane.Legend.IsVisible = Legends.Count > 0
            If Legends.Count > 0 Then
                pane.Legend.Position = CType([Enum].Parse(GetType(Z.LegendPos), Legends(0).Docking.ToString), Z.LegendPos)
            End If

            ' Only the first chart area, title and legend are drawn; the real chart draws them
            ' all.
            Dim area = If(ChartAreas.Count > 0, ChartAreas(0), New ChartArea(""))
            Dim labels As New List(Of String)
            For i = 0 To Series.Count - 1
                Dim s = Series(i)
                If s.Points.Labels.Count > labels.Count Then labels = s.Points.Labels
                Dim xs(s.Points.Values.Count - 1) As Double
                For p = 0 To xs.Length - 1
                    xs(p) = p + 1
                Next
                Dim colour = If(s.Color.IsEmpty, Palette(i Mod Palette.Length), s.Color)
                Dim curve = pane.AddCurve(If(s.LegendText <> "", s.LegendText, s.Name), xs, s.Points.Values.ToArray, colour, Z.SymbolType.None)
                curve.Line.Width = s.BorderWidth
                curve.Label.IsVisible = s.IsVisibleInLegend
                curve.IsY2Axis = s.YAxisType = AxisType.Secondary
                If curve.IsY2Axis Then pane.Y2Axis.IsVisible = True
            Next

            pane.XAxis.Type = Z.AxisType.Text
            pane.XAxis.Scale.TextLabels = labels.ToArray
            pane.XAxis.Scale.FontSpec.Angle = -area.AxisX.LabelStyle.Angle
            SetAxis(pane.XAxis, area.AxisX)
            SetAxis(pane.YAxis, area.AxisY)
            SetAxis(pane.Y2Axis, area.AxisY2)
            If area.AxisY2.TextOrientation <> TextOrientation.Rotated270 Then pane.Y2Axis.Title.FontSpec.Angle = 180

            Using bmp As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1), Imaging.PixelFormat.Format24bppRgb)
                Using g = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    pane.AxisChange(g)
                    pane.Draw(g)
                End Using
                ' The format argument is ignored and PNG is always written, unlike the real
                ' SaveImage.
                bmp.Save(imageStream, Imaging.ImageFormat.Png)
            End Using
        End Sub

        Private Shared Sub SetAxis(zAxis As Z.Axis, axis As Axis)
            zAxis.Title.Text = axis.Title
            zAxis.Title.IsVisible = axis.Title <> ""
            ' Only the title and grid visibility are applied here; interval, offset,
            ' start-from-zero and label format have no effect, though the real axis uses them.
            zAxis.MajorGrid.IsVisible = axis.MajorGrid.LineWidth > 0 AndAlso axis.MajorGrid.LineDashStyle <> ChartDashStyle.NotSet
        End Sub
    End Class

End Namespace
