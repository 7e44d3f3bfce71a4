Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions

''' <summary>Start, ports, connect, receive, status, disconnect and close.</summary>
Public Class WindowTests
    Inherits WindowTest

    ''' <summary>
    ''' The base constructor gives each test a freshly shown Form1 that is not yet connected.
    ''' </summary>
    Public Sub New(logger As LoggerFixture)
        MyBase.New(logger)
    End Sub

    <Fact>
    Public Sub StartOpensTheWindowWithItsCommandsGreyed()
        Assert.Equal("IK TRAX 4000SD_3100_C00 CONFIG", Form.Text)
        Assert.NotNull(Form.Icon)
        Assert.NotNull(Form.PictureBox2.BackgroundImage)
        Assert.True(Form.btnConnect.Enabled)
        Assert.False(Form.btnStatus.Enabled)
        Assert.False(Form.btnPlay.Enabled)
        Assert.False(Form.THRESHOLD.Enabled)
    End Sub

    <Fact>
    Public Sub ClickingThePortBoxListsTheSerialPorts()
        ' The stale entry shows that the click handler replaces the list instead of appending to
        ' it.
        Form.cbbCOMPorts.Items.Add("stale")
        ' OnClick is protected, so reflection raises the combo box's Click event directly.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.cbbCOMPorts, {EventArgs.Empty})
        Assert.Equal(My.Computer.Ports.SerialPortNames, Form.cbbCOMPorts.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub ConnectShowsStatusAndReadingsAndDisconnectGreysTheControls()
        Connect()
        Assert.Equal(Logger.Port & " connected.", Form.lblMessage.Text)
        Assert.Contains("THRESHOLD", Received)
        Assert.True(Form.btnStatus.Enabled And Form.btnPlay.Enabled And Form.THRESHOLD.Enabled And Form.Timer1.Enabled)
        Assert.False(Form.btnConnect.Enabled Or Form.cbbCOMPorts.Enabled)
        ' A reading: three five-digit fields, not the placeholder the form starts with.
        Assert.True(WaitFor(Function() Regex.IsMatch(Form.DATA1.Text, "^\d{5} \d{5} \d{5}$") AndAlso Form.DATA1.Text <> "00000 00000 00000", 3))
        ' The clock label must begin with today's date in day/month/two-digit-year order.
        Assert.True(WaitFor(Function() Form.LabRTC.Text.StartsWith("Sync to PC time " & Format(Now, "dd/MM/yy")), 2))

        ' ReceivedAfter only counts text arriving after the click, so a fresh status is needed.
        Assert.Contains("LOGGED DETECTIONS", ReceivedAfter(Sub() Form.btnStatus.PerformClick(), "LOGGED DETECTIONS"))

        Form.btnDisconnect.PerformClick()
        ' The port may close after the click returns, so its state is polled.
        Assert.True(WaitFor(Function() Not Form.SerialPort1.IsOpen, 2))
        Assert.True(Form.btnConnect.Enabled And Form.cbbCOMPorts.Enabled)
        Assert.False(Form.btnStatus.Enabled Or Form.btnPlay.Enabled Or Form.THRESHOLD.Enabled Or Form.Timer1.Enabled)
        Dim data = Form.DATA1.Text
        ' WaitFor returning False here means DATA1 stayed unchanged for 1.5 seconds, so no reading
        ' arrived after disconnect.
        Assert.False(WaitFor(Function() Form.DATA1.Text <> data, 1.5))
    End Sub

    <Fact>
    Public Sub ConnectWithAnEmptyPortGivesTheMessageAndChangesNothing()
        Dim message = Form.lblMessage.Text
        Form.cbbCOMPorts.Text = ""
        ' The message box is modal and would block PerformClick; ClickAndAnswer's timer reads its
        ' text and closes it with OK.
        ClickAndAnswer(Form.btnConnect, DialogResult.OK)
        ' Assert.Single fails unless exactly one box was answered.
        Assert.StartsWith("Problem connecting to COM port", Assert.Single(Messages))
        Assert.Equal(message, Form.lblMessage.Text)
        Assert.True(Form.btnConnect.Enabled)
        Assert.False(Form.btnStatus.Enabled Or Form.SerialPort1.IsOpen)
    End Sub

    <Fact>
    Public Sub ClosingWhileConnectedClosesThePort()
        Connect()
        ' The port is kept so its state can still be read once the form is closed.
        Dim port = Form.SerialPort1
        Form.Close()
        Assert.True(WaitFor(Function() Not port.IsOpen, 2))
    End Sub
End Class
