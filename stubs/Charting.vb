' Stand-in for System.Windows.Forms.DataVisualization.Charting: Mono's assembly of that name throws
' NotImplementedException, and no package serves the real one for net48. It holds only the types,
' members and enum values that resultsFrm sets or calls, and hands the drawing on to ZedGraph.
Imports System.Collections.ObjectModel

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Column
        Point
        Line
    End Enum

    Public Enum ChartHatchStyle
        None
        DarkVertical
    End Enum

    Public Enum ChartValueType
        Auto
        [Double]
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Solid
    End Enum

    Public Enum Docking
        Top
    End Enum

    Public Enum LegendStyle
        Column
        Row
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Number
    End Enum

    <Flags()> Public Enum LabelAutoFitStyles
        None = 0
        DecreaseFont = 2
        LabelsAngleStep30 = 16
    End Enum

    Public Enum LabelOutsidePlotAreaStyle
        [Partial]
        Yes
    End Enum

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Legends As New Collection(Of Legend)
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Titles As New Collection(Of Title)

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>The designer calls this once everything is added: the axes and point lists learn their chart here.</summary>
        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            For Each Area As ChartArea In ChartAreas
                Area.AxisX.Chart = Me
                Area.AxisY.Chart = Me
            Next
            For Each OneSeries As Series In Series
                OneSeries.Points.Chart = Me
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            BuildPane(e.Graphics).Draw(e.Graphics)
        End Sub

        Public Sub SaveImage(ByVal FileName As String, ByVal Format As Imaging.ImageFormat)
            Using Picture As New Bitmap(Width, Height), g As Graphics = Graphics.FromImage(Picture)
                g.Clear(Color.White)
                BuildPane(g).Draw(g)
                Picture.Save(FileName, Format)
            End Using
        End Sub

        ''' <summary>Lays out everything the program set on this chart as a ZedGraph pane of the chart's size.</summary>
        Friend Function BuildPane(ByVal g As Graphics) As ZedGraph.GraphPane
            ' Only ChartAreas(0) is drawn, and every series goes onto it whatever its ChartArea
            ' name says, whereas the real chart gives each chart area its own plot.
            Dim Area As ChartArea = ChartAreas(0)
            Dim Pane As New ZedGraph.GraphPane(New RectangleF(0, 0, Width, Height), String.Join(vbLf, Titles.Select(Function(t) t.Text)), Area.AxisX.Title, Area.AxisY.Title)
            Pane.Legend.IsVisible = Legends.Any(Function(l) l.Enabled)
            Pane.IsFontsScaled = False
            ' Titles(0) throws when no title was added, while the real chart draws without any
            ' title.
            UseFont(Pane.Title.FontSpec, Titles(0).Font)
            UseFont(Pane.XAxis.Title.FontSpec, Area.AxisX.TitleFont)
            UseFont(Pane.YAxis.Title.FontSpec, Area.AxisY.TitleFont)
            UseFont(Pane.XAxis.Scale.FontSpec, Area.AxisX.LabelStyle.Font)
            UseFont(Pane.YAxis.Scale.FontSpec, Area.AxisY.LabelStyle.Font)
            ' Points of another colour become bars of their own, drawn over each other at the same places.
            Pane.BarSettings.Type = ZedGraph.BarType.Overlay
            For Each OneSeries As Series In Series
                Dim Points As List(Of DataPoint) = OneSeries.Points.ToList()
                Dim IsText As Boolean = OneSeries.IsXValueIndexed OrElse Points.Any(Function(p) p.XText IsNot Nothing)
                Dim X As Double() = Points.Select(Function(p, i) If(IsText, i + 1.0, p.XValue)).ToArray()
                Dim Y As Double() = Points.Select(Function(p) p.YValue).ToArray()
                ' Every series without a colour gets this same blue, whereas the real chart gives
                ' successive series successive palette colours.
                Dim SeriesColor As Color = If(OneSeries.Color.IsEmpty, Color.FromArgb(65, 140, 240), OneSeries.Color)
                If IsText Then
                    Pane.XAxis.Type = ZedGraph.AxisType.Text
                    Pane.XAxis.Scale.TextLabels = Points.Select(Function(p) If(String.IsNullOrEmpty(p.AxisLabel), p.XText, p.AxisLabel)).ToArray()
                    Pane.XAxis.Scale.FontSpec.Angle = -Area.AxisX.LabelStyle.Angle
                End If
                Select Case OneSeries.ChartType
                    Case SeriesChartType.Line
                        Pane.AddCurve(OneSeries.Name, X, Y, SeriesColor, ZedGraph.SymbolType.None)
                    Case SeriesChartType.Point
                        Dim Curve As ZedGraph.LineItem = Pane.AddCurve(OneSeries.Name, X, Y, SeriesColor, ZedGraph.SymbolType.Circle)
                        Curve.Line.IsVisible = False
                        Curve.Symbol.Size = OneSeries.MarkerSize
                        Curve.Symbol.Fill = New ZedGraph.Fill(SeriesColor)
                    Case Else
                        Dim PointColors As Color() = Points.Select(Function(p) If(p.Color.IsEmpty, SeriesColor, p.Color)).ToArray()
                        For Each BarColor As Color In PointColors.Distinct()
                            Dim BarY As Double() = Y.Select(Function(v, i) If(PointColors(i) = BarColor, v, ZedGraph.PointPairBase.Missing)).ToArray()
                            Dim Bar As ZedGraph.BarItem = Pane.AddBar(OneSeries.Name, X, BarY, BarColor)
                            Bar.Bar.Fill = New ZedGraph.Fill(BarColor)
                            Bar.Bar.Border.IsVisible = False
                        Next
                End Select
            Next
            Pane.XAxis.Scale.IsVisible = Area.AxisX.LabelStyle.Enabled
            If Area.AxisX.Interval > 0 Then Pane.XAxis.Scale.MajorStep = Area.AxisX.Interval
            If Not Double.IsNaN(Area.AxisX.Minimum) Then Pane.XAxis.Scale.Min = Area.AxisX.Minimum
            If Not Double.IsNaN(Area.AxisX.Maximum) Then Pane.XAxis.Scale.Max = Area.AxisX.Maximum
            If Not Double.IsNaN(Area.AxisY.Minimum) Then Pane.YAxis.Scale.Min = Area.AxisY.Minimum
            If Not Double.IsNaN(Area.AxisY.Maximum) Then Pane.YAxis.Scale.Max = Area.AxisY.Maximum
            Pane.AxisChange(g)
            Return Pane
        End Function

        ''' <summary>
        ''' Only the size and boldness carry over, so the font family and italics are lost, unlike
        ''' the real chart, which draws with the whole Font.
        ''' </summary>
        Private Shared Sub UseFont(ByVal Spec As ZedGraph.FontSpec, ByVal TheFont As Font)
            If TheFont Is Nothing Then Exit Sub
            Spec.Size = TheFont.SizeInPoints
            Spec.IsBold = TheFont.Bold
        End Sub
    End Class

    ''' <summary>
    ''' Only AxisX and AxisY reach the drawing here; hatch, shadow, border, position and the
    ''' secondary axes are kept but never drawn, unlike the real chart area.
    ''' </summary>
    Public Class ChartArea
        Public Property Name As String
        Public Property BackHatchStyle As ChartHatchStyle
        Public Property ShadowColor As Color
        Public Property BorderColor As Color
        Public Property BorderDashStyle As ChartDashStyle
        Public ReadOnly Property Position As New ElementPosition
        Public ReadOnly Property AxisX As New Axis(False)
        Public ReadOnly Property AxisY As New Axis(True)
        Public ReadOnly Property AxisX2 As New Axis(False)
        Public ReadOnly Property AxisY2 As New Axis(True)
    End Class

    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    ''' <summary>
    ''' Only the title, title font, minimum, maximum, interval and the label font, angle and
    ''' visibility are drawn; crossing, line colour, grids, tick marks, label auto-fit and scale
    ''' breaks are stored and ignored, unlike the real axis.
    ''' </summary>
    Public Class Axis
        Private ReadOnly IsVertical As Boolean
        Friend Chart As Chart

        Public Sub New(ByVal Vertical As Boolean)
            IsVertical = Vertical
        End Sub

        Public Property Title As String = ""
        Public Property TitleFont As Font
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property Crossing As Double
        Public Property LineColor As Color
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LabelAutoFitMinFontSize As Integer
        Public Property LabelAutoFitStyle As LabelAutoFitStyles
        Public Property IntervalOffsetType As DateTimeIntervalType
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MinorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New Grid
        Public ReadOnly Property ScaleBreakStyle As New AxisScaleBreakStyle

        ''' <summary>The axis value at a pixel position of the chart, as the chart lays itself out now.</summary>
        Public Function PixelPositionToValue(ByVal Position As Double) As Double
            Dim XValue, YValue As Double
            Using Picture As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(Picture)
                Chart.BuildPane(g).ReverseTransform(New PointF(CSng(Position), CSng(Position)), XValue, YValue)
            End Using
            Return If(IsVertical, YValue, XValue)
        End Function
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
        Public Property Angle As Integer
        Public Property Font As Font
        Public Property Interval As Double
        Public Property IntervalOffset As Double
        Public Property IntervalOffsetType As DateTimeIntervalType
        Public Property IntervalType As DateTimeIntervalType
    End Class

    ''' <summary>Serves for the grids and the tick marks alike.</summary>
    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color
        Public Property Interval As Double
    End Class

    Public Class AxisScaleBreakStyle
        Public Property Spacing As Double
    End Class

    ''' <summary>
    ''' Only Enabled matters here: any enabled legend turns on the single ZedGraph legend, and
    ''' alignment, border, docking and style are ignored, unlike the real legend.
    ''' </summary>
    Public Class Legend
        Public Property Name As String
        Public Property Enabled As Boolean = True
        Public Property Alignment As StringAlignment
        Public Property BorderWidth As Integer
        Public Property DockedToChartArea As String
        Public Property Docking As Docking
        Public Property LegendStyle As LegendStyle
    End Class

    Public Class Title
        Public Property Name As String
        Public Property Text As String = ""
        Public Property Font As Font
        Public Property BorderWidth As Integer
        Public Property DockingOffset As Integer
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Legend As String
        Public Property ChartType As SeriesChartType
        Public Property Color As Color
        Public Property MarkerSize As Integer = 5
        Public Property IsXValueIndexed As Boolean
        Public Property IsVisibleInLegend As Boolean = True
        Public Property LabelAngle As Integer
        Public Property XValueType As ChartValueType
        Public Property YValueType As ChartValueType
        Public Property CustomProperties As String
        Public ReadOnly Property EmptyPointStyle As New DataPoint
        Public ReadOnly Property SmartLabelStyle As New SmartLabelStyle
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As Series
            Get
                Return Me.First(Function(s) s.Name = Name)
            End Get
        End Property
    End Class

    Public Class SmartLabelStyle
        Public Property Enabled As Boolean = True
        Public Property AllowOutsidePlotArea As LabelOutsidePlotAreaStyle
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        ''' <summary>The x value as text, where the points were bound to text.</summary>
        Public Property XText As String
        Public Property YValue As Double
        Public Property AxisLabel As String = ""
        Public Property Color As Color
        Public Property MarkerColor As Color
    End Class

    ''' <summary>Any change of the points redraws their chart.</summary>
    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Friend Chart As Chart

        Public Sub DataBindXY(ByVal XValues As IEnumerable, ByVal YValues As IEnumerable)
            Clear()
            Dim YList As List(Of Object) = YValues.Cast(Of Object)().ToList()
            Dim Index As Integer = 0
            For Each XItem As Object In XValues
                Dim NewPoint As New DataPoint With {.YValue = CDbl(YList(Index))}
                If TypeOf XItem Is String Then NewPoint.XText = CStr(XItem) Else NewPoint.XValue = CDbl(XItem)
                Add(NewPoint)
                Index += 1
            Next
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub

        Protected Overrides Sub InsertItem(ByVal Index As Integer, ByVal Item As DataPoint)
            MyBase.InsertItem(Index, Item)
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub
    End Class

End Namespace
