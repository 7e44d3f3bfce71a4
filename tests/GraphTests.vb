Option Explicit On
Option Strict On

''' <summary>Play/Pause and Raw Flux/Difference on the live graph.</summary>
Public Class GraphTests
    Inherits WindowTest

    ''' <summary>
    ''' Every test starts connected with plotting running: the base constructor shows the form, then
    ''' Play is clicked once.
    ''' </summary>
    Public Sub New(logger As LoggerFixture)
        MyBase.New(logger)
        Connect()
        Form.btnPlay.PerformClick()
    End Sub

    Private ReadOnly Property Points As List(Of Double)
        Get
            Return Form.Chart1.Series(0).Points.Values
        End Get
    End Property

    Private ReadOnly Property AxisY As DataVisualization.Charting.Axis
        Get
            Return Form.Chart1.ChartAreas(0).AxisY
        End Get
    End Property

    <Fact>
    Public Sub PlayPlotsEachDifferenceAndPauseStops()
        Assert.True(Form.ChkRAW.Enabled And Form.ChkDIFF.Enabled)
        Dim start = Points.Count
        Assert.True(WaitFor(Function() Points.Count >= start + 2, 4))
        ' Characters 13 to 17 of DATA1 hold its third five-digit field, the value plotted in
        ' difference mode.
        Assert.Equal(CDbl(Mid(Form.DATA1.Text, 13, 5)), Points.Last())
        ' Difference: from zero to the ten above the largest value held.
        Assert.Equal(0, AxisY.Minimum)
        ' CInt rounds to nearest, so a maximum of 47 gives (5+1)*10 = 60 but 43 gives 50.
        Assert.Equal(CDbl((CInt(Points.Max() / 10) + 1) * 10), AxisY.Maximum)

        Form.btnPlay.PerformClick()
        Assert.False(Form.ChkRAW.Enabled)
        Dim count = Points.Count
        ' Pause holds when no point is added within 2.5 seconds.
        Assert.False(WaitFor(Function() Points.Count <> count, 2.5))
    End Sub

    <Fact>
    Public Sub RawFluxReseedsTheHistoryWithTheRawValue()
        Assert.True(WaitFor(Function() Points.Count >= 3, 4))
        Form.ChkRAW.Checked = True
        Assert.False(Form.ChkDIFF.Checked)
        ' Checking Raw leaves a single point: the first five-digit field of DATA1.
        Assert.Equal({CDbl(Mid(Form.DATA1.Text, 1, 5))}, Points)

        Assert.True(WaitFor(Function() Points.Count = 2, 3))
        Assert.Equal(CDbl(Mid(Form.DATA1.Text, 1, 5)), Points.Last())
        ' Raw: between the tens around the values held.
        Assert.Equal(CDbl((CInt(Points.Min() / 10) - 1) * 10), AxisY.Minimum)
        ' Points 12 and 38 give a minimum of (1-1)*10 = 0 and a maximum of (4+1)*10 = 50.
        Assert.Equal(CDbl((CInt(Points.Max() / 10) + 1) * 10), AxisY.Maximum)
    End Sub
End Class
