' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's throws NotImplementedException).
' It draws plainly what the program gives it: each series as a line in the chart area's axis
' ranges, reversed axes as set, with the series names as legend; on screen and in SaveImage alike.
Imports System.ComponentModel
Imports System.Drawing.Imaging

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum GradientStyle
        None
        HorizontalCenter
    End Enum

    Public Enum ChartImageAlignmentStyle
        TopLeft
        Top
    End Enum

    Public Enum Docking
        Top
        Right
        Bottom
        Left
    End Enum

    Public Enum ChartColorPalette
        None
        Bright
    End Enum

    Public Enum SeriesChartType
        Point
        Line
    End Enum

    Public Class LabelStyle
        Public Property Font As Font = SystemFonts.DefaultFont
    End Class

    Public Class Axis
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property Title As String = ""
        Public Property TitleAlignment As StringAlignment
        Public Property IsReversed As Boolean
        Public ReadOnly Property LabelStyle As New LabelStyle
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public Property BackColor As Color = Color.White
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Legend
        Public Property Name As String
        Public Property Alignment As StringAlignment
        Public Property DockedToChartArea As String
        Public Property Docking As Docking
        Public Property IsDockedInsideChartArea As Boolean
        Public Property BackColor As Color = Color.White
        Public Property BorderWidth As Integer = 1
        Public Property BorderColor As Color = Color.Black
    End Class

    ''' <summary>
    ''' Points are PointF with Single X and Y here; the library's DataPoint has a double XValue and
    ''' a YValues array, and no Y property.
    ''' </summary>
    Public Class DataPointCollection
        Inherits List(Of PointF)

        Public Sub AddXY(ByVal xValue As Object, ByVal yValue As Object)
            Add(New PointF(CSng(xValue), CSng(yValue)))
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Legend As String
        Public Property BorderWidth As Integer = 1
        Public Property ChartType As SeriesChartType = SeriesChartType.Point
        Public ReadOnly Property Points As New DataPointCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' Series colours come from this fixed list by index and ignore Palette, unlike the
        ''' library, which takes them from the palette.
        ''' </summary>
        Private Shared ReadOnly Farben As Color() = {Color.Green, Color.Blue, Color.Purple, Color.LimeGreen, Color.DarkOrange,
                                                     Color.Red, Color.Gold, Color.DeepSkyBlue, Color.Brown, Color.Black}
        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
        Public ReadOnly Property Legends As New List(Of Legend)
        Public ReadOnly Property Series As New List(Of Series)
        Public Property Palette As ChartColorPalette
        Public Property BackGradientStyle As GradientStyle
        Public Property BackImageAlignment As ChartImageAlignmentStyle

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub SaveImage(ByVal imageFileName As String, ByVal format As ImageFormat)
            Using bild As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
                Using g = Graphics.FromImage(bild)
                    Zeichnen(g)
                End Using
                Using datei As New IO.FileStream(imageFileName, IO.FileMode.Create)
                    bild.Save(datei, format)
                End Using
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Zeichnen(e.Graphics)
        End Sub

        ''' <summary>Value range of an axis: as set, else from the points.</summary>
        Private Function Bereich(ByVal achse As Axis, ByVal werte As IEnumerable(Of Single)) As Double()
            Dim min As Double = If(Double.IsNaN(achse.Minimum), If(werte.Any(), werte.Min(), 0), achse.Minimum)
            Dim max As Double = If(Double.IsNaN(achse.Maximum), If(werte.Any(), werte.Max(), 1), achse.Maximum)
            If max <= min Then max = min + 1
            Return {min, max}
        End Function

        Private Sub Zeichnen(ByVal g As Graphics)
            g.Clear(BackColor)
            If ChartAreas.Count = 0 Then Return
            ' Only the first chart area is drawn; the library draws every area.
            Dim area = ChartAreas(0)
            Dim rahmen As New Rectangle(50, 40, Math.Max(Width - 70, 10), Math.Max(Height - 80, 10))
            Using pinsel As New SolidBrush(area.BackColor)
                g.FillRectangle(pinsel, rahmen)
            End Using
            g.DrawRectangle(Pens.Black, rahmen)

            Dim alle = Series.SelectMany(Function(s) s.Points)
            Dim bx = Bereich(area.AxisX, alle.Select(Function(p) p.X))
            Dim by = Bereich(area.AxisY, alle.Select(Function(p) p.Y))
            Dim px = Function(x As Double) CSng(rahmen.Left + rahmen.Width * If(area.AxisX.IsReversed, bx(1) - x, x - bx(0)) / (bx(1) - bx(0)))
            Dim py = Function(y As Double) CSng(rahmen.Bottom - rahmen.Height * If(area.AxisY.IsReversed, by(1) - y, y - by(0)) / (by(1) - by(0)))

            ' Axis labels at min and max, and the titles.
            Dim schrift = area.AxisY.LabelStyle.Font
            ' Labels appear only at the axis minimum and maximum, and the X axis uses the Y axis's
            ' label font. The library labels every Interval, each axis with its own font.
            g.DrawString(bx(0).ToString(), schrift, Brushes.Black, px(bx(0)), rahmen.Bottom + 2)
            g.DrawString(bx(1).ToString(), schrift, Brushes.Black, px(bx(1)), rahmen.Bottom + 2)
            g.DrawString(by(0).ToString(), schrift, Brushes.Black, 5, py(by(0)) - 6)
            g.DrawString(by(1).ToString(), schrift, Brushes.Black, 5, py(by(1)) - 6)
            g.DrawString(area.AxisX.Title, Font, Brushes.Black, rahmen.Left + rahmen.Width \ 2, rahmen.Bottom + 16)
            g.DrawString(area.AxisY.Title, Font, Brushes.Black, 5, rahmen.Top - 16)

            ' The legend is always a row across the top; the Legends list, their docking and their
            ' alignment are ignored.
            Dim legendeX As Single = rahmen.Left
            For i = 0 To Series.Count - 1
                Dim s = Series(i)
                Using stift As New Pen(Farben(i Mod Farben.Length), Math.Max(s.BorderWidth, 1))
                    ' ChartType is ignored: every series with two or more points becomes a line,
                    ' and a single point draws nothing. The library draws by ChartType, with
                    ' markers for Point.
                    If s.Points.Count > 1 Then g.DrawLines(stift, s.Points.Select(Function(p) New PointF(px(p.X), py(p.Y))).ToArray())
                    g.DrawLine(stift, legendeX, 12, legendeX + 15, 12)
                End Using
                g.DrawString(s.Name, Font, Brushes.Black, legendeX + 18, 5)
                legendeX += 25 + g.MeasureString(s.Name, Font).Width
            Next
        End Sub
    End Class
End Namespace
