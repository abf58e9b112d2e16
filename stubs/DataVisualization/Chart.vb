' Stand-in for the Chart control of System.Windows.Forms.DataVisualization: Mono's copy of that assembly
' throws NotImplementedException at the first ChartAreas.Add and no package serves it for net48.
' It holds only the members AnalyticsMetriks' form1 uses. It draws each chart area's axes over
' AxisX/AxisY Minimum..Maximum (the data's range where one is unset), each series' points as a line
' (a series of one point, such as the position marker, as a vertical bar) and each legend at its
' Docking edge; a click in an area whose CursorX.IsUserEnabled raises CursorPositionChanging with the
' X axis and the X value under the mouse.

Public Enum ChartDashStyle
    NotSet
    Dash
End Enum

Public Enum StartFromZero
    Auto
    Yes
End Enum

Public Enum SeriesChartType
    Column
    Spline
End Enum

Public Enum Docking
    Top
    Right
    Bottom
    Left
End Enum

Public Enum AxisName
    X
    Y
End Enum

Public Class ChartNamedElement
    Public Property Name As String
    Friend Chart As Chart

    Friend Sub Changed()
        If Chart IsNot Nothing Then Chart.Invalidate()
    End Sub
End Class

Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
    Inherits Collections.ObjectModel.Collection(Of T)
    Private ReadOnly Owner As Chart

    Friend Sub New(owner As Chart)
        Me.Owner = owner
    End Sub

    Default Public Overloads ReadOnly Property Item(name As String) As T
        Get
            Return Me.First(Function(element) element.Name = name)
        End Get
    End Property

    Protected Overrides Sub InsertItem(index As Integer, item As T)
        item.Chart = Owner
        MyBase.InsertItem(index, item)
        Owner.Invalidate()
    End Sub
End Class

''' <summary>
''' Grid settings are stored but never drawn in this stub, unlike the library, which draws major and
''' minor grid lines across the chart area.
''' </summary>
Public Class Grid
    Public Property Enabled As Boolean = True
    Public Property LineColor As Color
    Public Property LineDashStyle As ChartDashStyle
End Class

Public Class AxisScaleBreakStyle
    Public Property Spacing As Double
    Public Property StartFromZero As StartFromZero
End Class

Public Class AxisScaleView
    Public Property Zoomable As Boolean = True
End Class

Public Class Axis
    Private ReadOnly Area As ChartArea
    Private MinimumValue As Double = Double.NaN
    Private MaximumValue As Double = Double.NaN

    Friend Sub New(area As ChartArea, name As AxisName)
        Me.Area = area
        AxisName = name
    End Sub

    Public ReadOnly Property AxisName As AxisName
    ''' <summary>
    ''' Interval and IsStartedFromZero are kept but unused: Range takes only Minimum, Maximum or the
    ''' data's range, and only the two ends are labelled. The library instead labels each interval
    ''' and stretches an automatic range to zero when IsStartedFromZero is set.
    ''' </summary>
    Public Property Interval As Double
    Public Property IsStartedFromZero As Boolean
    Public ReadOnly Property MajorGrid As New Grid
    Public ReadOnly Property MinorGrid As New Grid
    Public ReadOnly Property ScaleBreakStyle As New AxisScaleBreakStyle
    Public ReadOnly Property ScaleView As New AxisScaleView

    Public Property Minimum As Double
        Get
            Return MinimumValue
        End Get
        Set(value As Double)
            MinimumValue = value
            Area.Changed()
        End Set
    End Property

    Public Property Maximum As Double
        Get
            Return MaximumValue
        End Get
        Set(value As Double)
            MaximumValue = value
            Area.Changed()
        End Set
    End Property
End Class

Public Class Cursor
    Public Property IsUserEnabled As Boolean
    ''' <summary>
    ''' IsUserSelectionEnabled is ignored here, so dragging selects no range, and CursorX draws no
    ''' cursor line, unlike the library.
    ''' </summary>
    Public Property IsUserSelectionEnabled As Boolean
End Class

Public Class ChartArea
    Inherits ChartNamedElement

    Public Sub New()
        AxisX = New Axis(Me, AxisName.X)
        AxisY = New Axis(Me, AxisName.Y)
    End Sub

    Public ReadOnly Property AxisX As Axis
    Public ReadOnly Property AxisY As Axis
    Public Property BackColor As Color
    Public Property BackSecondaryColor As Color
    Public ReadOnly Property CursorX As New Cursor
    Public ReadOnly Property CursorY As New Cursor
End Class

Public Class Legend
    Inherits ChartNamedElement
    Public Property Docking As Docking = Docking.Right
End Class

Public Class DataPoint
    Public Sub New(xValue As Double, yValue As Double)
        Me.XValue = xValue
        YValues = {yValue}
    End Sub

    Public Property XValue As Double
    Public Property YValues As Double()
End Class

Public Class DataPointCollection
    Inherits Collections.ObjectModel.Collection(Of DataPoint)
    Private ReadOnly Series As Series

    Friend Sub New(series As Series)
        Me.Series = series
    End Sub

    Public Function AddXY(xValue As Double, yValue As Double) As Integer
        Add(New DataPoint(xValue, yValue))
        Return Count - 1
    End Function

    Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
        MyBase.InsertItem(index, item)
        Series.Changed()
    End Sub

    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
        Series.Changed()
    End Sub
End Class

Public Class Series
    Inherits ChartNamedElement
    Private LegendTextValue As String

    Public Sub New()
        Points = New DataPointCollection(Me)
    End Sub

    Public ReadOnly Property Points As DataPointCollection
    Public Property BorderWidth As Integer = 1
    Public Property ChartArea As String
    ''' <summary>
    ''' ChartType and CustomProperties are ignored by OnPaint, so Column and Spline series are both
    ''' drawn as straight lines between points, unlike the library's columns and smoothed curves.
    ''' </summary>
    Public Property ChartType As SeriesChartType
    Public Property Legend As String
    Public Property CustomProperties As String
    Public Property IsVisibleInLegend As Boolean = True

    Public Property LegendText As String
        Get
            Return LegendTextValue
        End Get
        Set(value As String)
            LegendTextValue = value
            Changed()
        End Set
    End Property
End Class

Public Class CursorEventArgs
    Inherits EventArgs

    Public Sub New(axis As Axis, newPosition As Double)
        Me.Axis = axis
        Me.NewPosition = newPosition
    End Sub

    Public ReadOnly Property Axis As Axis
    ''' <summary>
    ''' Setting NewPosition in a handler changes nothing in this stub, unlike the library, where the
    ''' changed value becomes the cursor's position.
    ''' </summary>
    Public Property NewPosition As Double
End Class

Public Class Chart
    Inherits Control
    Implements System.ComponentModel.ISupportInitialize

    Private Shared ReadOnly Palette As Color() = {Color.RoyalBlue, Color.Orange, Color.Firebrick, Color.SeaGreen, Color.DimGray}
    Private Const LegendHeight As Integer = 20, LegendWidth As Integer = 110

    Public Event CursorPositionChanging As EventHandler(Of CursorEventArgs)

    Public Sub New()
        ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
        Legends = New ChartNamedElementCollection(Of Legend)(Me)
        Series = New ChartNamedElementCollection(Of Series)(Me)
        BackColor = Color.White
        DoubleBuffered = True
        ResizeRedraw = True
    End Sub

    Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
    Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
    Public ReadOnly Property Series As ChartNamedElementCollection(Of Series)

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        Invalidate()
    End Sub

    ' The legends take a strip at their docking edges; the chart areas share the rest, one above another.
    Private Function PlotBounds(index As Integer) As Rectangle
        Dim r As New Rectangle(40, 8, Width - 50, Height - 28)
        For Each legend In Legends
            Select Case legend.Docking
                Case Docking.Top : r.Y += LegendHeight : r.Height -= LegendHeight
                Case Docking.Bottom : r.Height -= LegendHeight
                Case Docking.Left : r.X += LegendWidth : r.Width -= LegendWidth
                Case Else : r.Width -= LegendWidth
            End Select
        Next
        Dim h As Integer = r.Height \ Math.Max(1, ChartAreas.Count)
        Return New Rectangle(r.X, r.Y + index * h, Math.Max(1, r.Width), Math.Max(1, h))
    End Function

    ' The axis' Minimum and Maximum, or where one is unset the range of the area's points.
    Private Function Range(area As ChartArea, axis As Axis) As (Min As Double, Max As Double)
        Dim values = Series.Where(Function(s) s.ChartArea = area.Name).SelectMany(Function(s) s.Points).
            Select(Function(p) If(axis Is area.AxisX, p.XValue, p.YValues(0))).DefaultIfEmpty(0).ToList()
        Dim min As Double = If(Double.IsNaN(axis.Minimum), values.Min(), axis.Minimum)
        Dim max As Double = If(Double.IsNaN(axis.Maximum), values.Max(), axis.Maximum)
        Return (min, If(max > min, max, min + 1))
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g = e.Graphics
        For i = 0 To ChartAreas.Count - 1
            Dim area = ChartAreas(i), r = PlotBounds(i)
            Dim x = Range(area, area.AxisX), y = Range(area, area.AxisY)
            g.FillRectangle(New SolidBrush(area.BackColor), r)
            g.DrawLine(Pens.Black, r.Left, r.Bottom, r.Right, r.Bottom)
            g.DrawLine(Pens.Black, r.Left, r.Top, r.Left, r.Bottom)
            g.DrawString(x.Min.ToString(), Font, Brushes.Black, r.Left, r.Bottom + 2)
            g.DrawString(x.Max.ToString(), Font, Brushes.Black, r.Right - 20, r.Bottom + 2)
            g.DrawString(y.Max.ToString(), Font, Brushes.Black, 2, r.Top)
            g.DrawString(y.Min.ToString(), Font, Brushes.Black, 2, r.Bottom - 12)
            g.SetClip(r)
            For Each s In Series.Where(Function(item) item.ChartArea = area.Name)
                Dim pen As New Pen(Palette(Series.IndexOf(s) Mod Palette.Length), s.BorderWidth)
                Dim pts = s.Points.Select(Function(p) New PointF(CSng(r.Left + (p.XValue - x.Min) * r.Width / (x.Max - x.Min)),
                                                                 CSng(r.Bottom - (p.YValues(0) - y.Min) * r.Height / (y.Max - y.Min)))).ToArray()
                If pts.Length = 1 Then
                    g.FillRectangle(pen.Brush, pts(0).X - 1, pts(0).Y, 3, r.Bottom - pts(0).Y)
                ElseIf pts.Length > 1 Then
                    g.DrawLines(pen, pts)
                End If
            Next
            g.ResetClip()
        Next
        For Each legend In Legends
            Dim across As Boolean = legend.Docking = Docking.Top OrElse legend.Docking = Docking.Bottom
            Dim at As New Point(If(legend.Docking = Docking.Right, Width - LegendWidth, 4), If(legend.Docking = Docking.Bottom, Height - LegendHeight + 4, 4))
            For Each s In Series.Where(Function(item) item.Legend = legend.Name AndAlso item.IsVisibleInLegend)
                Dim text As String = If(s.LegendText, s.Name)
                g.FillRectangle(New SolidBrush(Palette(Series.IndexOf(s) Mod Palette.Length)), at.X, at.Y + 2, 10, 10)
                g.DrawString(text, Font, Brushes.Black, at.X + 12, at.Y)
                If across Then at.X += 20 + CInt(g.MeasureString(text, Font).Width) Else at.Y += LegendHeight
            Next
        Next
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        For i = 0 To ChartAreas.Count - 1
            Dim area = ChartAreas(i), r = PlotBounds(i)
            If area.CursorX.IsUserEnabled AndAlso r.Contains(e.Location) Then
                Dim x = Range(area, area.AxisX)
                RaiseEvent CursorPositionChanging(Me, New CursorEventArgs(area.AxisX, x.Min + (e.X - r.Left) * (x.Max - x.Min) / r.Width))
            End If
        Next
    End Sub
End Class
