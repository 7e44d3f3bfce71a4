' STAND-IN: Mono's chart control throws NotImplementedException in BeginInit/EndInit and draws
' nothing. This replacement of System.Windows.Forms.DataVisualization.Charting holds only the
' types and members that Form1 uses; the build compiles it into the program off Windows.
Option Explicit On
Option Strict On

Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum AxisEnabled
        Auto
        [True]
        [False]
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Solid
    End Enum

    Public Enum SeriesChartType
        Line
        FastLine
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartElementCollection(Of ChartArea)(Me)
        Public ReadOnly Property Series As New ChartElementCollection(Of Series)(Me)
        Public Property BackSecondaryColor As Color
        Public Property BorderlineColor As Color
        Public Property BorderlineDashStyle As ChartDashStyle

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>Grid and each series as a line: X across its points, Y between the axis limits.</summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' This stub draws only the first area and puts every series into it, whatever its
            ' ChartArea and ChartType say; the library draws each series in the area it names.
            If ChartAreas.Count = 0 Then Return
            Dim area = ChartAreas(0)
            Dim plot = Place(Place(ClientRectangle, area.Position), area.InnerPlotPosition)
            Dim g = e.Graphics
            ' Grid lines here are fixed at five equal divisions, with no axis labels or tick
            ' marks, whereas the library spaces grid lines by the axis interval and draws labels.
            For i = 0 To 5
                If area.AxisX.MajorGrid.Enabled Then
                    Using pen As New Pen(area.AxisX.MajorGrid.LineColor)
                        g.DrawLine(pen, plot.Left + plot.Width * i / 5, plot.Top, plot.Left + plot.Width * i / 5, plot.Bottom)
                    End Using
                End If
                If area.AxisY.MajorGrid.Enabled Then
                    Using pen As New Pen(area.AxisY.MajorGrid.LineColor)
                        g.DrawLine(pen, plot.Left, plot.Top + plot.Height * i / 5, plot.Right, plot.Top + plot.Height * i / 5)
                    End Using
                End If
            Next
            Dim xSpan = area.AxisX.Maximum - area.AxisX.Minimum
            Dim ySpan = area.AxisY.Maximum - area.AxisY.Minimum
            ' In this stub an axis whose Minimum and Maximum were never set has both at 0, so no
            ' series is drawn; in the library they start as NaN and the axis scales itself to the
            ' data.
            If xSpan <= 0 OrElse ySpan <= 0 Then Return
            g.SetClip(plot)
            For Each line In Series
                If line.Points.Count < 2 Then Continue For
                Dim points = line.Points.Values.Select(Function(y, x) New PointF(
                    CSng(plot.Left + (x - area.AxisX.Minimum) * plot.Width / xSpan),
                    CSng(plot.Bottom - (y - area.AxisY.Minimum) * plot.Height / ySpan))).ToArray()
                Using pen As New Pen(line.Color, line.BorderWidth)
                    g.DrawLines(pen, points)
                End Using
            Next
        End Sub

        ''' <summary>The part of outer that position gives in percent.</summary>
        Private Shared Function Place(outer As RectangleF, position As ElementPosition) As RectangleF
            If position.Auto Then Return outer
            Return New RectangleF(outer.X + outer.Width * position.X / 100, outer.Y + outer.Height * position.Y / 100,
                                  outer.Width * position.Width / 100, outer.Height * position.Height / 100)
        End Function
    End Class

    ''' <summary>The areas or the series of a chart, each told which chart holds it.</summary>
    Public Class ChartElementCollection(Of T As ChartElement)
        Inherits Collection(Of T)

        Private ReadOnly owner As Chart

        Friend Sub New(chart As Chart)
            owner = chart
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Chart = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public MustInherit Class ChartElement
        Friend Chart As Chart
    End Class

    Public Class ChartArea
        Inherits ChartElement

        Public Property Name As String
        Public ReadOnly Property AxisX As New Axis(Me)
        Public ReadOnly Property AxisX2 As New Axis(Me)
        Public ReadOnly Property AxisY As New Axis(Me)
        Public ReadOnly Property AxisY2 As New Axis(Me)
        Public ReadOnly Property Position As New ElementPosition()
        Public ReadOnly Property InnerPlotPosition As New ElementPosition()
    End Class

    ''' <summary>Position and size in percent of the chart (Position) or of the area (InnerPlotPosition).</summary>
    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class Axis
        Private ReadOnly area As ChartArea
        Private min, max As Double

        Friend Sub New(owner As ChartArea)
            area = owner
        End Sub

        Public Property Enabled As AxisEnabled
        Public Property IsLabelAutoFit As Boolean = True
        Public Property IsStartedFromZero As Boolean = True
        Public Property LabelAutoFitMaxFontSize As Integer = 10
        Public ReadOnly Property LabelStyle As New LabelStyle()
        Public ReadOnly Property MajorGrid As New Grid()
        Public ReadOnly Property MajorTickMark As New Grid()

        Public Property Minimum As Double
            Get
                Return min
            End Get
            Set(value As Double)
                min = value
                area.Chart?.Invalidate()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return max
            End Get
            Set(value As Double)
                max = value
                area.Chart?.Invalidate()
            End Set
        End Property
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
    End Class

    ''' <summary>Grid lines and tick marks.</summary>
    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class Series
        Inherits ChartElement

        Public Property Name As String
        Public Property ChartArea As String
        Public Property ChartType As SeriesChartType
        Public Property Color As Color
        Public Property BorderWidth As Integer = 1
        Public ReadOnly Property Points As New DataPointCollection(Me)
    End Class

    ''' <summary>The Y values of a series, X being their place in the list.</summary>
    Public Class DataPointCollection
        Private ReadOnly series As Series
        Friend ReadOnly Values As New List(Of Double)

        Friend Sub New(owner As Series)
            series = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Values.Count
            End Get
        End Property

        Public Function AddY(yValue As Double) As Integer
            Values.Add(yValue)
            series.Chart?.Invalidate()
            Return Values.Count - 1
        End Function

        Public Sub RemoveAt(index As Integer)
            Values.RemoveAt(index)
            series.Chart?.Invalidate()
        End Sub

        Public Sub Clear()
            Values.Clear()
            series.Chart?.Invalidate()
        End Sub
    End Class

End Namespace
