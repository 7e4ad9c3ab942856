' Stands in for System.Windows.Forms.DataVisualization.Charting.Chart (the chart control of .NET Framework),
' whose Mono build is only a skeleton that throws NotImplementedException. This control draws titles,
' a legend on the right and, for each chart area (stacked top to bottom), the plot with grid lines,
' axes, tick labels, axis titles, the series as lines with markers, and callout annotations. Axis
' ranges left at NaN follow the data. It saves and prints what it draws, hit-tests the mouse,
' shows point tooltips and zooms to a range dragged with the mouse.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Text.RegularExpressions

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' Series without a colour take these colours by their index. The real Chart's default
        ''' palette (BrightPastel) has other colours, so pictures differ from .NET Framework ones.
        ''' </summary>
        Private Shared ReadOnly Palette As Color() = {Color.RoyalBlue, Color.OrangeRed, Color.ForestGreen, Color.DarkOrchid, Color.Goldenrod, Color.Teal, Color.Crimson, Color.SaddleBrown}

        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        Public ReadOnly Property Legends As New LegendCollection
        Public ReadOnly Property Titles As New TitleCollection
        Public ReadOnly Property Annotations As New AnnotationCollection
        Public ReadOnly Property Printing As PrintingManager
        Public Property BackHatchStyle As ChartHatchStyle
        Public Property BorderlineWidth As Integer = 1
        Public Property AntiAliasing As AntiAliasingStyles = AntiAliasingStyles.All

        Private _dirty As Boolean
        Private _legendRect As RectangleF, _legendTitleRect As RectangleF
        Private ReadOnly _legendRows As New List(Of RectangleF)
        Private _laidOut As Boolean
        Private _selectArea As ChartArea, _selectFrom As Point, _selectTo As Point
        Private ReadOnly _tip As New ToolTip
        Private _tipText As String = ""

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Printing = New PrintingManager(Me)
            Series.Owner = Me : ChartAreas.Owner = Me : Legends.Owner = Me : Titles.Owner = Me : Annotations.Owner = Me
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub

        ''' <summary>Called by the parts when something shown changes; one repaint covers a burst of changes.</summary>
        Friend Sub Changed()
            If Not _dirty Then
                _dirty = True
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            _dirty = False
            Render(e.Graphics)
            MyBase.OnPaint(e)
        End Sub

        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            ' Only the first four ChartImageFormat values map to a format here; a higher value
            ' falls outside the array and throws IndexOutOfRangeException. The real Chart also
            ' writes Gif and Emf images.
            Dim formats = {ImageFormat.Jpeg, ImageFormat.Png, ImageFormat.Bmp, ImageFormat.Tiff}
            Using bmp = RenderBitmap()
                bmp.Save(imageFileName, formats(format))
            End Using
        End Sub

        Friend Function RenderBitmap() As Bitmap
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g = Graphics.FromImage(bmp)
                Render(g)
            End Using
            Return bmp
        End Function

        Private Function SeriesColor(s As Series) As Color
            If Not s.Color.IsEmpty Then Return s.Color
            Return Palette(Math.Max(0, Series.IndexOf(s)) Mod Palette.Length)
        End Function

#Region "Drawing"
        Private Sub Render(g As Graphics)
            ' Any style other than None smooths both text and lines here. The real Chart treats
            ' Text and Graphics as separate flags.
            Dim smooth = AntiAliasing <> AntiAliasingStyles.None
            g.SmoothingMode = If(smooth, SmoothingMode.AntiAlias, SmoothingMode.None)
            g.TextRenderingHint = If(smooth, TextRenderingHint.AntiAlias, TextRenderingHint.SystemDefault)
            ' Only LargeGrid gives a hatched background here; every other hatch style draws plain
            ' BackColor. The real Chart draws each ChartHatchStyle.
            If BackHatchStyle = ChartHatchStyle.LargeGrid Then
                Using hatch As New HatchBrush(HatchStyle.LargeGrid, Color.Gainsboro, BackColor)
                    g.FillRectangle(hatch, 0, 0, Width, Height)
                End Using
            Else
                g.Clear(BackColor)
            End If

            ' Titles stack at the top, centred.
            Dim top As Single = 4
            For Each t In Titles
                If t.Text = "" Then Continue For
                Dim size = g.MeasureString(t.Text, t.Font)
                g.DrawString(t.Text, t.Font, Brushes.Black, (Width - size.Width) / 2, top)
                top += size.Height + 2
            Next

            Dim right As Single = Width - 4
            DrawLegend(g, top, right)

            ' The chart areas share the rest of the control, one below the other.
            If ChartAreas.Count > 0 Then
                Dim h = (Height - 4 - top) / ChartAreas.Count
                For i = 0 To ChartAreas.Count - 1
                    DrawArea(g, ChartAreas(i), New RectangleF(4, top + i * h, right - 4, h))
                Next
                DrawAnnotations(g, ChartAreas(0))
            End If
            _laidOut = True
        End Sub

        Private Sub DrawLegend(g As Graphics, top As Single, ByRef right As Single)
            _legendRect = RectangleF.Empty : _legendTitleRect = RectangleF.Empty
            _legendRows.Clear()
            If Legends.Count = 0 OrElse Series.Count = 0 Then Return
            ' Only the first legend is drawn here, and it lists every series. The real Chart draws
            ' each legend and lets a series be left out or placed in another legend.
            Dim lg = Legends(0)
            Dim titleSize = If(lg.Title = "", SizeF.Empty, g.MeasureString(lg.Title, lg.TitleFont))
            Dim rowHeight = lg.Font.GetHeight(g) + 2
            Dim legendWidth = titleSize.Width
            For Each s In Series
                legendWidth = Math.Max(legendWidth, 30 + g.MeasureString(s.Name, lg.Font).Width)
            Next
            legendWidth += 10
            Dim x = Width - 4 - legendWidth
            _legendRect = New RectangleF(x, top + 4, legendWidth, Math.Min(titleSize.Height + Series.Count * rowHeight + 8, Height - top - 8))
            right = x - 6
            g.FillRectangle(Brushes.White, _legendRect)
            If lg.BorderDashStyle = ChartDashStyle.Solid Then g.DrawRectangle(Pens.Black, _legendRect.X, _legendRect.Y, _legendRect.Width, _legendRect.Height)
            Dim y = _legendRect.Top + 4
            If lg.Title <> "" Then
                _legendTitleRect = New RectangleF(x, y, legendWidth, titleSize.Height)
                g.DrawString(lg.Title, lg.TitleFont, Brushes.Black, x + (legendWidth - titleSize.Width) / 2, y)
                y += titleSize.Height
            End If
            Dim oldClip = g.Clip
            g.SetClip(_legendRect)
            For Each s In Series
                Dim row As New RectangleF(x, y, legendWidth, rowHeight)
                _legendRows.Add(row)
                Dim mid = y + rowHeight / 2
                Using pen As New Pen(SeriesColor(s), Math.Min(s.BorderWidth, 3))
                    g.DrawLine(pen, x + 5, mid, x + 25, mid)
                End Using
                If s.ChartType = SeriesChartType.Line Then DrawMarker(g, s.MarkerStyle, SeriesColor(s), New PointF(x + 15, mid))
                g.DrawString(s.Name, lg.Font, Brushes.Black, x + 28, y + 1)
                y += rowHeight
            Next
            g.Clip = oldClip
        End Sub

        Private Sub DrawArea(g As Graphics, area As ChartArea, bounds As RectangleF)
            ' Ranges: NaN limits follow the finite data of all series.
            Dim xMin = Double.PositiveInfinity, xMax = Double.NegativeInfinity, yMin = Double.PositiveInfinity, yMax = Double.NegativeInfinity
            ' The range takes the points of every series, not just those assigned to this area as
            ' in the real Chart, so with several areas all of them scale to the same data.
            For Each s In Series
                For Each p In s.Points
                    Dim y = p.YValues(0)
                    If Double.IsNaN(p.XValue) OrElse Double.IsInfinity(p.XValue) OrElse Double.IsNaN(y) OrElse Double.IsInfinity(y) Then Continue For
                    xMin = Math.Min(xMin, p.XValue) : xMax = Math.Max(xMax, p.XValue)
                    yMin = Math.Min(yMin, y) : yMax = Math.Max(yMax, y)
                Next
            Next
            Dim ax = area.AxisX, ay = area.AxisY
            ax.Scale(xMin, xMax)
            ay.Scale(yMin, yMax)
            Dim xTicks = ax.Ticks(), yTicks = ay.Ticks()

            ' Room for labels and titles around the plot.
            Dim yLabelWidth As Single = 0
            For Each v In yTicks
                yLabelWidth = Math.Max(yLabelWidth, g.MeasureString(ay.LabelText(v), ay.LabelStyle.Font).Width)
            Next
            Dim xLabelHeight = ax.LabelStyle.Font.GetHeight(g)
            Dim lastXLabel = If(xTicks.Count > 0, g.MeasureString(ax.LabelText(xTicks(xTicks.Count - 1)), ax.LabelStyle.Font).Width, 0)
            Dim yTitleHeight = If(ay.Title = "", 0, ay.TitleFont.GetHeight(g) + 4)
            Dim xTitleHeight = If(ax.Title = "", 0, ax.TitleFont.GetHeight(g) + 4)
            Dim left = bounds.Left + yTitleHeight + yLabelWidth + 8
            Dim top = bounds.Top + ay.LabelStyle.Font.GetHeight(g) / 2 + 4
            Dim plot As New RectangleF(left, top, Math.Max(10, bounds.Right - lastXLabel / 2 - 4 - left), Math.Max(10, bounds.Bottom - xTitleHeight - xLabelHeight - 8 - top))
            ax.Plot = plot : ay.Plot = plot

            g.FillRectangle(Brushes.White, plot)
            Using grid As New Pen(Color.LightGray)
                For Each v In xTicks
                    Dim px = ax.ValueToPixelPosition(v)
                    g.DrawLine(grid, px, plot.Top, px, plot.Bottom)
                    g.DrawLine(Pens.Black, px, plot.Bottom, px, plot.Bottom + 4)
                    Dim text = ax.LabelText(v)
                    Dim w = g.MeasureString(text, ax.LabelStyle.Font).Width
                    g.DrawString(text, ax.LabelStyle.Font, Brushes.Black, px - w / 2, plot.Bottom + 5)
                Next
                For Each v In yTicks
                    Dim py = ay.ValueToPixelPosition(v)
                    g.DrawLine(grid, plot.Left, py, plot.Right, py)
                    g.DrawLine(Pens.Black, plot.Left - 4, py, plot.Left, py)
                    Dim text = ay.LabelText(v)
                    Dim size = g.MeasureString(text, ay.LabelStyle.Font)
                    g.DrawString(text, ay.LabelStyle.Font, Brushes.Black, plot.Left - 5 - size.Width, py - size.Height / 2)
                Next
            End Using
            g.DrawRectangle(Pens.DarkGray, plot.X, plot.Y, plot.Width, plot.Height)

            ' Axis titles: X centred below, Y turned upright on the left.
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                If ax.Title <> "" Then
                    sf.Alignment = ax.TitleAlignment
                    Using b As New SolidBrush(ax.TitleForeColor)
                        g.DrawString(ax.Title, ax.TitleFont, b, New RectangleF(plot.Left, bounds.Bottom - xTitleHeight, plot.Width, xTitleHeight), sf)
                    End Using
                End If
                If ay.Title <> "" Then
                    sf.Alignment = ay.TitleAlignment
                    Dim state = g.Save()
                    g.TranslateTransform(bounds.Left, plot.Bottom)
                    g.RotateTransform(-90)
                    Using b As New SolidBrush(ay.TitleForeColor)
                        g.DrawString(ay.Title, ay.TitleFont, b, New RectangleF(0, 0, plot.Height, yTitleHeight), sf)
                    End Using
                    g.Restore(state)
                End If
            End Using

            ' Series, clipped to the plot; a NaN or infinite value breaks the line.
            Dim oldClip = g.Clip
            g.SetClip(plot)
            ' Every series is drawn as a line here, whatever its ChartType, and only Line series
            ' get markers. The real Chart draws each type in its own way, such as points or
            ' columns.
            For Each s In Series
                Dim color = SeriesColor(s)
                Dim run As New List(Of PointF)
                Using pen As New Pen(color, s.BorderWidth)
                    For Each p In s.Points
                        Dim y = p.YValues(0)
                        If Double.IsNaN(p.XValue) OrElse Double.IsInfinity(p.XValue) OrElse Double.IsNaN(y) OrElse Double.IsInfinity(y) Then
                            If run.Count > 1 Then g.DrawLines(pen, run.ToArray())
                            run.Clear()
                        Else
                            run.Add(New PointF(ax.ValueToPixelPosition(p.XValue), ay.ValueToPixelPosition(y)))
                        End If
                    Next
                    If run.Count > 1 Then g.DrawLines(pen, run.ToArray())
                End Using
                If s.ChartType = SeriesChartType.Line AndAlso s.MarkerStyle <> MarkerStyle.None Then
                    For Each p In s.Points
                        DrawMarker(g, s.MarkerStyle, color, New PointF(ax.ValueToPixelPosition(p.XValue), ay.ValueToPixelPosition(p.YValues(0))))
                    Next
                End If
            Next

            ' Axis lines sit where the other axis' Crossing value says, or at the plot's edge.
            DrawAxisLine(g, ax, If(Double.IsNaN(ay.Crossing) OrElse ay.Crossing < ay.ViewMin OrElse ay.Crossing > ay.ViewMax, plot.Bottom, ay.ValueToPixelPosition(ay.Crossing)))
            DrawAxisLine(g, ay, If(Double.IsNaN(ax.Crossing) OrElse ax.Crossing < ax.ViewMin OrElse ax.Crossing > ax.ViewMax, plot.Left, ax.ValueToPixelPosition(ax.Crossing)))

            ' Mouse selection and the zoom reset buttons.
            If area Is _selectArea Then
                Dim sel = SelectionRect()
                Using b As New SolidBrush(Color.FromArgb(60, Color.SteelBlue))
                    g.FillRectangle(b, sel)
                End Using
            End If
            For Each axis In {ax, ay}
                ' Instead of the real Chart's scroll bar with its scroll and zoom-reset buttons, a
                ' zoomed axis gets only this small box; clicking it in OnMouseDown shows the whole
                ' range again.
                If axis.ScaleView.IsZoomed AndAlso axis.ScrollBar.Enabled Then
                    Dim r = ResetButton(axis)
                    Using b As New SolidBrush(axis.ScrollBar.BackColor)
                        g.FillRectangle(b, r)
                    End Using
                    g.DrawLine(Pens.White, r.Left + 3, r.Top + r.Height / 2, r.Right - 3, r.Top + r.Height / 2)
                End If
            Next
            g.Clip = oldClip
        End Sub

        Private Shared Sub DrawAxisLine(g As Graphics, axis As Axis, at As Single)
            If axis.LineDashStyle = ChartDashStyle.NotSet OrElse axis.LineWidth <= 0 Then Return
            Using pen As New Pen(axis.LineColor, axis.LineWidth)
                If axis.IsVertical Then
                    g.DrawLine(pen, at, axis.Plot.Top, at, axis.Plot.Bottom)
                Else
                    g.DrawLine(pen, axis.Plot.Left, at, axis.Plot.Right, at)
                End If
            End Using
        End Sub

        Private Shared Sub DrawMarker(g As Graphics, style As MarkerStyle, color As Color, at As PointF)
            ' Markers have this fixed size here; the real Chart sizes them from the series'
            ' MarkerSize.
            Const r As Single = 3.5!
            Dim shape As PointF() = Nothing
            Select Case style
                Case MarkerStyle.None
                    Return
                Case MarkerStyle.Circle
                    Using b As New SolidBrush(color)
                        g.FillEllipse(b, at.X - r, at.Y - r, 2 * r, 2 * r)
                    End Using
                    Return
                Case MarkerStyle.Square
                    shape = {New PointF(-r, -r), New PointF(r, -r), New PointF(r, r), New PointF(-r, r)}
                Case MarkerStyle.Diamond
                    shape = {New PointF(0, -r - 1), New PointF(r, 0), New PointF(0, r + 1), New PointF(-r, 0)}
                Case MarkerStyle.Triangle
                    shape = {New PointF(0, -r - 1), New PointF(r + 1, r), New PointF(-r - 1, r)}
                Case MarkerStyle.Cross
                    Dim a = r / 3
                    shape = {New PointF(-a, -r), New PointF(a, -r), New PointF(a, -a), New PointF(r, -a), New PointF(r, a), New PointF(a, a),
                             New PointF(a, r), New PointF(-a, r), New PointF(-a, a), New PointF(-r, a), New PointF(-r, -a), New PointF(-a, -a)}
                Case Else
                    ' Star4/5/6/10: the tips alternate with inner corners at 40 % of the radius.
                    Dim tips = CInt(style.ToString().Substring(4))
                    shape = New PointF(2 * tips - 1) {}
                    For i = 0 To 2 * tips - 1
                        Dim radius = If(i Mod 2 = 0, r + 1.5, (r + 1.5) * 0.4)
                        Dim angle = Math.PI * i / tips - Math.PI / 2
                        shape(i) = New PointF(CSng(radius * Math.Cos(angle)), CSng(radius * Math.Sin(angle)))
                    Next
            End Select
            For i = 0 To shape.Length - 1
                shape(i) = New PointF(shape(i).X + at.X, shape(i).Y + at.Y)
            Next
            Using b As New SolidBrush(color)
                g.FillPolygon(b, shape)
            End Using
        End Sub

        ''' <summary>
        ''' Annotations are placed by the first chart area's axes here, whereas the real Chart uses
        ''' the axes of the anchor point's own area.
        ''' </summary>
        Private Sub DrawAnnotations(g As Graphics, area As ChartArea)
            For Each a In Annotations
                Dim p = a.AnchorDataPoint
                If p Is Nothing OrElse a.Text = "" Then Continue For
                Dim at As New PointF(area.AxisX.ValueToPixelPosition(p.XValue), area.AxisY.ValueToPixelPosition(p.YValues(0)))
                If Not area.AxisX.Plot.Contains(at) Then Continue For
                Dim size = g.MeasureString(a.Text, Font)
                Dim box As New RectangleF(at.X - size.Width / 2 - 3, at.Y - 24 - size.Height, size.Width + 6, size.Height + 2)
                g.DrawLine(Pens.Gray, at.X, at.Y, at.X, box.Bottom)
                g.FillRectangle(Brushes.LightYellow, box)
                g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height)
                g.DrawString(a.Text, Font, Brushes.Black, box.X + 3, box.Y + 1)
            Next
        End Sub
#End Region

#Region "Mouse"
        ''' <summary>What lies under a pixel of the control: a legend part, a data point, a grid line or the plot.</summary>
        Public Function HitTest(x As Integer, y As Integer) As HitTestResult
            If Not _laidOut Then RenderBitmap().Dispose()
            Dim result As New HitTestResult
            Dim pt As New PointF(x, y)
            If _legendRect.Contains(pt) Then
                result.ChartElementType = ChartElementType.LegendArea
                If _legendTitleRect.Contains(pt) Then result.ChartElementType = ChartElementType.LegendTitle
                For i = 0 To _legendRows.Count - 1
                    If _legendRows(i).Contains(pt) AndAlso i < Series.Count Then result.ChartElementType = ChartElementType.LegendItem : result.Series = Series(i)
                Next
                Return result
            End If
            For Each area In ChartAreas
                Dim ax = area.AxisX, ay = area.AxisY, plot = ax.Plot
                If Not plot.Contains(pt) Then
                    ' Below or left of the plot lie the axes' labels.
                    If x >= plot.Left AndAlso x <= plot.Right AndAlso y > plot.Bottom AndAlso y < plot.Bottom + 30 Then result.Axis = ax
                    If y >= plot.Top AndAlso y <= plot.Bottom AndAlso x < plot.Left AndAlso x > plot.Left - 60 Then result.Axis = ay
                    Continue For
                End If
                result.ChartElementType = ChartElementType.PlottingArea
                ' Nearest point within 4 pixels.
                Dim best As Double = 16
                For Each s In Series
                    For i = 0 To s.Points.Count - 1
                        Dim dx = ax.ValueToPixelPosition(s.Points(i).XValue) - x, dy = ay.ValueToPixelPosition(s.Points(i).YValues(0)) - y
                        If dx * dx + dy * dy <= best Then best = dx * dx + dy * dy : result.Series = s : result.PointIndex = i
                    Next
                Next
                If result.Series IsNot Nothing Then
                    result.ChartElementType = ChartElementType.DataPoint
                Else
                    For Each v In ax.Ticks()
                        If Math.Abs(ax.ValueToPixelPosition(v) - x) < 1.5 Then result.ChartElementType = ChartElementType.Gridlines
                    Next
                    For Each v In ay.Ticks()
                        If Math.Abs(ay.ValueToPixelPosition(v) - y) < 1.5 Then result.ChartElementType = ChartElementType.Gridlines
                    Next
                End If
                Return result
            Next
            Return result
        End Function

        Private Shared Function ResetButton(axis As Axis) As RectangleF
            Dim p = axis.Plot
            Return If(axis.IsVertical, New RectangleF(p.Left + 2, p.Top + 2, 14, 14), New RectangleF(p.Left + 2, p.Bottom - 16, 14, 14))
        End Function

        Private Function SelectionRect() As RectangleF
            Dim plot = _selectArea.AxisX.Plot
            Dim r = RectangleF.FromLTRB(Math.Min(_selectFrom.X, _selectTo.X), Math.Min(_selectFrom.Y, _selectTo.Y), Math.Max(_selectFrom.X, _selectTo.X), Math.Max(_selectFrom.Y, _selectTo.Y))
            If Not _selectArea.CursorX.IsUserSelectionEnabled Then r = RectangleF.FromLTRB(plot.Left, r.Top, plot.Right, r.Bottom)
            If Not _selectArea.CursorY.IsUserSelectionEnabled Then r = RectangleF.FromLTRB(r.Left, plot.Top, r.Right, plot.Bottom)
            Return RectangleF.Intersect(r, plot)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                For Each area In ChartAreas
                    For Each axis In {area.AxisX, area.AxisY}
                        If axis.ScaleView.IsZoomed AndAlso axis.ScrollBar.Enabled AndAlso ResetButton(axis).Contains(e.Location) Then
                            axis.ScaleView.ViewMinimum = Double.NaN : axis.ScaleView.ViewMaximum = Double.NaN
                            Changed()
                            MyBase.OnMouseDown(e)
                            Return
                        End If
                    Next
                    If area.AxisX.Plot.Contains(e.Location) AndAlso (area.CursorX.IsUserSelectionEnabled OrElse area.CursorY.IsUserSelectionEnabled) Then
                        _selectArea = area : _selectFrom = e.Location : _selectTo = e.Location
                    End If
                Next
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If _selectArea IsNot Nothing Then
                _selectTo = e.Location
                Invalidate()
            Else
                Dim hit = HitTest(e.X, e.Y)
                Dim text = ""
                If hit.ChartElementType = ChartElementType.DataPoint Then
                    Dim p = hit.Series.Points(hit.PointIndex)
                    ' Only #SERIESNAME, #VALX and #VALY (with an optional {format}) are replaced
                    ' here. The real Chart also knows other keywords, such as #INDEX and
                    ' #LEGENDTEXT, which stay as typed in this stub.
                    text = Regex.Replace(hit.Series.ToolTip.Replace("\n", vbLf).Replace("#SERIESNAME", hit.Series.Name), "#VAL([XY])(\{(.*?)\})?",
                        Function(m) If(m.Groups(1).Value = "X", p.XValue, p.YValues(0)).ToString(m.Groups(3).Value))
                ElseIf hit.Axis IsNot Nothing Then
                    text = hit.Axis.ToolTip
                End If
                If text <> _tipText Then
                    _tipText = text
                    _tip.SetToolTip(Me, text)
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If _selectArea IsNot Nothing Then
                ' A drag of a few pixels zooms the zoomable axes to the dragged range.
                Dim area = _selectArea, sel = SelectionRect()
                _selectArea = Nothing
                If area.CursorX.IsUserSelectionEnabled AndAlso area.AxisX.ScaleView.Zoomable AndAlso sel.Width >= 3 Then
                    area.AxisX.ScaleView.ViewMinimum = area.AxisX.PixelPositionToValue(sel.Left)
                    area.AxisX.ScaleView.ViewMaximum = area.AxisX.PixelPositionToValue(sel.Right)
                End If
                If area.CursorY.IsUserSelectionEnabled AndAlso area.AxisY.ScaleView.Zoomable AndAlso sel.Height >= 3 Then
                    area.AxisY.ScaleView.ViewMinimum = area.AxisY.PixelPositionToValue(sel.Bottom)
                    area.AxisY.ScaleView.ViewMaximum = area.AxisY.PixelPositionToValue(sel.Top)
                End If
                Invalidate()
            End If
            MyBase.OnMouseUp(e)
        End Sub
#End Region

    End Class

    ''' <summary>Prints the chart as drawn on screen, scaled into the page margins.</summary>
    Public Class PrintingManager
        Private ReadOnly _chart As Chart

        Friend Sub New(chart As Chart)
            _chart = chart
        End Sub

        Public Sub Print(showPrintDialog As Boolean)
            Using doc As New PrintDocument
                AddHandler doc.PrintPage,
                    Sub(sender, e)
                        Using bmp = _chart.RenderBitmap()
                            Dim m = e.MarginBounds
                            Dim f = Math.Min(m.Width / bmp.Width, m.Height / bmp.Height)
                            e.Graphics.DrawImage(bmp, New RectangleF(m.Left, m.Top, CSng(bmp.Width * f), CSng(bmp.Height * f)))
                        End Using
                    End Sub
                If showPrintDialog Then
                    Using dialog As New PrintDialog With {.Document = doc}
                        If dialog.ShowDialog() <> DialogResult.OK Then Return
                    End Using
                End If
                doc.Print()
            End Using
        End Sub
    End Class

End Namespace
