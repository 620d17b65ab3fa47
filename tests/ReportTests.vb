Imports System.Drawing
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Reports: the chart image drawn through the chart stand-in.
''' </summary>
Public Class ReportTests

    <Fact>
    Public Sub ChartDrawsLinesOnBothAxesIntoAPng()
        Dim objChart As New Chart With {.Width = 400, .Height = 300, .BorderlineDashStyle = ChartDashStyle.Solid}
        objChart.ChartAreas.Add(New ChartArea("ChartArea_T"))
        objChart.Titles.Add(New Title("Temperature ( º C )"))
        Dim x = {"10:00", "10:01", "10:02", "10:03"}
        For Each pair In {Tuple.Create("CH1", Color.Red, AxisType.Primary), Tuple.Create("SV", Color.Blue, AxisType.Secondary)}
            objChart.Series.Add(New Series(pair.Item1))
            With objChart.Series(objChart.Series.Count - 1)
                .ChartType = SeriesChartType.Line
                .BorderWidth = 3
                .YAxisType = pair.Item3
                .Color = pair.Item2
                .Points.DataBindXY(x, New Double() {20, 25, 30, 28})
            End With
        Next
        objChart.Legends.Add(New Legend("Legend_T"))
        objChart.Legends(0).Docking = Docking.Top
        objChart.ChartAreas(0).AxisX.LabelStyle.Angle = -90
        objChart.ChartAreas(0).AxisY2.Title = "Channel Value"

        Dim ms As New MemoryStream
        objChart.SaveImage(ms, ChartImageFormat.Png)
        ms.Position = 0
        Using bmp As New Bitmap(ms)
            Assert.Equal(New Size(400, 300), bmp.Size)
            Dim colours As New HashSet(Of Integer)
            For px = 0 To bmp.Width - 1 Step 2
                For py = 0 To bmp.Height - 1 Step 2
                    colours.Add(bmp.GetPixel(px, py).ToArgb)
                Next
            Next
            Assert.Contains(Color.Red.ToArgb, colours)
            Assert.Contains(Color.Blue.ToArgb, colours)
        End Using
    End Sub
End Class
