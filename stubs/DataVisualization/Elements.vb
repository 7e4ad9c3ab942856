' Stands in for System.Windows.Forms.DataVisualization.Charting (the chart control of .NET Framework),
' whose Mono build is only a skeleton. This file holds the chart's parts: series and their points,
' chart areas with their axes, legends, titles, callout annotations, their collections and the
' enums the program names. Chart.vb holds the control that lays them out, draws them and hit-tests.
Imports System.Collections.ObjectModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
        FastLine
    End Enum

    Public Enum MarkerStyle
        None
        Square
        Circle
        Diamond
        Triangle
        Cross
        Star4
        Star5
        Star6
        Star10
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Solid
    End Enum

    Public Enum ChartHatchStyle
        None
        LargeGrid
    End Enum

    Public Enum AntiAliasingStyles
        None
        All
    End Enum

    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Number
    End Enum

    <Flags>
    Public Enum LabelAutoFitStyles
        None = 0
        IncreaseFont = 1
        DecreaseFont = 2
    End Enum

    Public Enum ChartImageFormat
        Jpeg
        Png
        Bmp
        Tiff
    End Enum

    Public Enum ChartElementType
        [Nothing]
        PlottingArea
        DataPoint
        Gridlines
        LegendArea
        LegendTitle
        LegendHeader
        LegendItem
    End Enum

    ''' <summary>A part of the chart with a name; tells its chart when it changes so the chart repaints.</summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
        Friend Chart As Chart

        Friend Overridable Sub Attach(owner As Chart)
            Chart = owner
        End Sub

        Friend Sub Changed()
            Chart?.Changed()
        End Sub
    End Class

    ''' <summary>Elements reachable by index or by name; adding or removing one repaints the chart.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Friend Owner As Chart

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Dim found = FindByName(name)
                If found Is Nothing Then Throw New ArgumentException("No chart element with the name '" & name & "' exists.")
                Return found
            End Get
        End Property

        Public Function FindByName(name As String) As T
            For Each element In Me
                If element.Name = name Then Return element
            Next
            Return Nothing
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Attach(Owner)
            MyBase.InsertItem(index, item)
            Owner?.Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            item.Attach(Owner)
            MyBase.SetItem(index, item)
            Owner?.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Owner?.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Changed()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Public Overloads Function Add(name As String) As Series
            If FindByName(name) IsNot Nothing Then Throw New ArgumentException("A series with the name '" & name & "' already exists.")
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
    End Class

    Public Class AnnotationCollection
        Inherits ChartNamedElementCollection(Of Annotation)
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0.0}

        Public Sub New()
        End Sub

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = {yValue}
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Friend Series As Series

        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint(xValue, yValue))
            Return Count - 1
        End Function

        ''' <summary>The first point with the largest Y value, or Nothing when there are no points.</summary>
        Public Function FindMaxByValue() As DataPoint
            Dim best As DataPoint = Nothing
            For Each p In Me
                If best Is Nothing OrElse p.YValues(0) > best.YValues(0) Then best = p
            Next
            Return best
        End Function

        ''' <summary>The first point with the smallest Y value, or Nothing when there are no points.</summary>
        Public Function FindMinByValue() As DataPoint
            Dim best As DataPoint = Nothing
            For Each p In Me
                If best Is Nothing OrElse p.YValues(0) < best.YValues(0) Then best = p
            Next
            Return best
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Series?.Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As DataPoint)
            MyBase.SetItem(index, item)
            Series?.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Series?.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Series?.Changed()
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement

        Private _color As Color = Color.Empty
        Private _borderWidth As Integer = 1
        Private _markerStyle As MarkerStyle = MarkerStyle.None
        Private _chartType As SeriesChartType = SeriesChartType.Line

        ''' <summary>Shown when the mouse rests on a point; #SERIESNAME, #VALX and #VALY (with an optional {format}) are filled in.</summary>
        Public Property ToolTip As String = ""
        Public ReadOnly Property Points As New DataPointCollection

        Public Sub New()
            Points.Series = Me
        End Sub

        ''' <summary>Color.Empty draws in a colour picked by the series' place in the chart.</summary>
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Changed()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = value
                Changed()
            End Set
        End Property

        ''' <summary>Markers are drawn for Line series only; FastLine draws the bare line.</summary>
        Public Property MarkerStyle As MarkerStyle
            Get
                Return _markerStyle
            End Get
            Set(value As MarkerStyle)
                _markerStyle = value
                Changed()
            End Set
        End Property

        Public Property ChartType As SeriesChartType
            Get
                Return _chartType
            End Get
            Set(value As SeriesChartType)
                _chartType = value
                Changed()
            End Set
        End Property
    End Class

    Public Class Cursor
        Public Property IsUserSelectionEnabled As Boolean
    End Class

    Public Class AxisScrollBar
        ''' <summary>When enabled, a zoomed axis shows a small button that resets the zoom.</summary>
        Public Property Enabled As Boolean = True
        Public Property BackColor As Color = Color.Gray
        Public Property IsPositionedInside As Boolean = True
    End Class

    Public Class AxisScaleView
        Public Property Zoomable As Boolean = True
        ' The zoomed range; NaN while the axis is not zoomed.
        Friend ViewMinimum As Double = Double.NaN
        Friend ViewMaximum As Double = Double.NaN

        Friend ReadOnly Property IsZoomed As Boolean
            Get
                Return Not Double.IsNaN(ViewMinimum)
            End Get
        End Property
    End Class

    Public Class LabelStyle
        Friend Axis As Axis
        Private _format As String = ""
        Private _font As New Font("Microsoft Sans Serif", 8.0!)

        ''' <summary>.NET number format for the tick labels, e.g. "f2" or "e3"; empty for the general format.</summary>
        Public Property Format As String
            Get
                Return _format
            End Get
            Set(value As String)
                _format = value
                Axis?.Changed()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                Axis?.Changed()
            End Set
        End Property
    End Class

    Public Class Axis
        Friend Chart As Chart
        Friend ReadOnly IsVertical As Boolean
        Private _minimum As Double = Double.NaN
        Private _maximum As Double = Double.NaN
        Private _interval As Double = 0
        Private _title As String = ""

        ' Range, tick step, first tick and plot rectangle of the last layout (see Chart.LayoutArea).
        Friend ViewMin As Double = 0, ViewMax As Double = 1, TickStep As Double = 1, FirstTick As Double = 0
        Friend Plot As RectangleF

        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property ScaleView As New AxisScaleView
        Public ReadOnly Property ScrollBar As New AxisScrollBar

        ''' <summary>Where the other axis' line crosses this axis; NaN puts it at the plot's edge.</summary>
        Public Property Crossing As Double = Double.NaN
        Public Property IntervalAutoMode As IntervalAutoMode
        Public Property IntervalType As DateTimeIntervalType
        Public Property IntervalOffset As Double
        Public Property IsInterlaced As Boolean
        Public Property IsLabelAutoFit As Boolean = True
        Public Property IsMarginVisible As Boolean = True
        Public Property IsMarksNextToAxis As Boolean = True
        ''' <summary>With an automatic range, includes zero in it.</summary>
        Public Property IsStartedFromZero As Boolean = True
        Public Property LabelAutoFitMaxFontSize As Integer = 10
        Public Property LabelAutoFitMinFontSize As Integer = 6
        Public Property LabelAutoFitStyle As LabelAutoFitStyles
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property LineWidth As Integer = 1
        Public Property TitleAlignment As StringAlignment = StringAlignment.Center
        Public Property TitleFont As New Font("Microsoft Sans Serif", 8.0!)
        Public Property TitleForeColor As Color = Color.Black
        ''' <summary>Shown when the mouse rests on the axis' labels.</summary>
        Public Property ToolTip As String = ""

        Friend Sub New(vertical As Boolean)
            IsVertical = vertical
            LabelStyle.Axis = Me
        End Sub

        Friend Sub Changed()
            Chart?.Changed()
        End Sub

        ''' <summary>NaN lets the chart take the minimum from the data.</summary>
        Public Property Minimum As Double
            Get
                Return _minimum
            End Get
            Set(value As Double)
                _minimum = value
                Changed()
            End Set
        End Property

        ''' <summary>NaN lets the chart take the maximum from the data.</summary>
        Public Property Maximum As Double
            Get
                Return _maximum
            End Get
            Set(value As Double)
                _maximum = value
                Changed()
            End Set
        End Property

        ''' <summary>Distance between tick labels, counted from the minimum; 0 lets the chart choose one.</summary>
        Public Property Interval As Double
            Get
                Return _interval
            End Get
            Set(value As Double)
                _interval = value
                Changed()
            End Set
        End Property

        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                _title = value
                Changed()
            End Set
        End Property

        ''' <summary>The axis value at a pixel of the chart control, for the range and size last drawn.</summary>
        Public Function PixelPositionToValue(position As Double) As Double
            If IsVertical Then Return ViewMax - (position - Plot.Top) / Plot.Height * (ViewMax - ViewMin)
            Return ViewMin + (position - Plot.Left) / Plot.Width * (ViewMax - ViewMin)
        End Function

        Friend Function ValueToPixelPosition(value As Double) As Single
            Dim f = (value - ViewMin) / (ViewMax - ViewMin)
            Dim p = If(IsVertical, Plot.Bottom - f * Plot.Height, Plot.Left + f * Plot.Width)
            Return CSng(Math.Max(-100000.0, Math.Min(100000.0, p)))
        End Function

        ''' <summary>Works out the shown range and the ticks from Minimum/Maximum (or the data's range when NaN) and the zoom.</summary>
        Friend Sub Scale(dataMin As Double, dataMax As Double)
            Dim lo = _minimum, hi = _maximum
            If Double.IsNaN(lo) OrElse Double.IsNaN(hi) Then
                If Double.IsInfinity(dataMin) Then dataMin = 0 : dataMax = 100
                If IsStartedFromZero Then dataMin = Math.Min(dataMin, 0) : dataMax = Math.Max(dataMax, 0)
                If dataMax <= dataMin Then dataMax = dataMin + 1
                Dim s = NiceStep(dataMax - dataMin)
                If Double.IsNaN(lo) Then lo = Math.Floor(dataMin / s) * s
                If Double.IsNaN(hi) Then hi = Math.Ceiling(dataMax / s) * s
            End If
            If ScaleView.IsZoomed Then lo = ScaleView.ViewMinimum : hi = ScaleView.ViewMaximum
            If hi <= lo Then hi = lo + 1
            ViewMin = lo : ViewMax = hi
            If _interval > 0 AndAlso (hi - lo) / _interval <= 100 AndAlso Not ScaleView.IsZoomed Then
                TickStep = _interval
                FirstTick = lo + IntervalOffset
            Else
                TickStep = NiceStep(hi - lo)
                FirstTick = Math.Ceiling(lo / TickStep - 0.000000001) * TickStep
            End If
        End Sub

        Private Shared Function NiceStep(span As Double) As Double
            Dim raw = span / 8
            Dim magnitude = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim n = raw / magnitude
            Return If(n < 1.5, 1, If(n < 3, 2, If(n < 7, 5, 10))) * magnitude
        End Function

        Friend Function Ticks() As List(Of Double)
            Dim values As New List(Of Double)
            Dim k = 0
            Do
                Dim v = FirstTick + k * TickStep
                If v > ViewMax + TickStep * 0.000001 Then Exit Do
                values.Add(v)
                k += 1
            Loop
            Return values
        End Function

        Friend Function LabelText(value As Double) As String
            If LabelStyle.Format = "" Then Return value.ToString("G10")
            Return value.ToString(LabelStyle.Format)
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public ReadOnly Property AxisX As New Axis(False)
        Public ReadOnly Property AxisY As New Axis(True)
        Public ReadOnly Property CursorX As New Cursor
        Public ReadOnly Property CursorY As New Cursor
        Public Property IsSameFontSizeForAllAxes As Boolean

        Friend Overrides Sub Attach(owner As Chart)
            MyBase.Attach(owner)
            AxisX.Chart = owner
            AxisY.Chart = owner
        End Sub
    End Class

    Public Class Legend
        Inherits ChartNamedElement

        Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property Font As New Font("Microsoft Sans Serif", 8.0!)
        Public Property IsTextAutoFit As Boolean = True
        Public Property Title As String = ""
        Public Property TitleFont As New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
    End Class

    Public Class Title
        Inherits ChartNamedElement

        Private _text As String = ""

        Public Property Font As New Font("Microsoft Sans Serif", 8.0!)

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                Changed()
            End Set
        End Property
    End Class

    Public MustInherit Class Annotation
        Inherits ChartNamedElement

        Public Property AnchorDataPoint As DataPoint
        Public Property Text As String = ""
    End Class

    ''' <summary>A boxed text above its anchor point, with a line down to the point.</summary>
    Public Class CalloutAnnotation
        Inherits Annotation
    End Class

    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType
        Friend Series As Series
        Friend PointIndex As Integer = -1
        Friend Axis As Axis
    End Class

End Namespace
