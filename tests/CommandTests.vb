Option Explicit On
Option Strict On

Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>The settings, unload, capture and erase, each checked at the logger stand-in.</summary>
Public Class CommandTests
    Inherits WindowTest

    Public Sub New(logger As LoggerFixture)
        MyBase.New(logger)
        ' xUnit builds a new instance for each test, so every test gets its own connection, made
        ' here.
        Connect()
    End Sub

    Private Sub SetThreshold(value As String)
        Form.THRESHOLD.Text = value
        ' The logger's L command takes exactly three characters and echoes them after THRESHOLD
        ' SET, so value must be three digits, such as 005 or 999.
        Assert.Contains("THRESHOLD SET " & value, ReceivedAfter(Sub() Form.btnSetL.PerformClick(), "THRESHOLD SET"))
    End Sub

    <Fact>
    Public Sub SetDateAndTimeActsOnlyAfterYes()
        Assert.DoesNotContain("CLOCK SET", StatusAfter(Sub() ClickAndAnswer(Form.btnSetDT, DialogResult.No)))
        Dim text = StatusAfter(Sub() ClickAndAnswer(Form.btnSetDT, DialogResult.Yes))
        ' The logger echoes a setting only if it parses as dd/MM/yy,HH:mm:ss in the invariant
        ' culture, so today's date in that form shows that the form sent the PC clock.
        Assert.Matches("CLOCK SET " & Regex.Escape(Format(Now, "dd/MM/yy")) & ",\d\d:\d\d:\d\d", text)
        Assert.Contains("CLOCK " & Format(Now, "dd/MM/yy"), text)
        Assert.Equal(2, Messages.Count)

        ' Regional settings with dots for the date: the logger still gets dd/MM/yy.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the date separator is a dot, so a date formatted through the current culture
        ' would reach the logger dotted, and the logger would answer BAD DATE AND TIME.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            text = StatusAfter(Sub() ClickAndAnswer(Form.btnSetDT, DialogResult.Yes))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' This check runs after the culture is restored, so its pattern has slashes; it passes
        ' only if the form sent slashes while de-DE was current.
        Assert.Matches("CLOCK SET " & Regex.Escape(Format(Now, "dd/MM/yy")) & ",\d\d:\d\d:\d\d", text)
    End Sub

    <Theory>
    <InlineData("B", "01", "30", "00", "STABILISATION DELAY 01:30:00")>
    <InlineData("D", "00", "00", "00", "DETECTION DELAY 00:00:00 (DEBUG")>
    Public Sub DelaysReachTheLoggerAndFieldsNotOfTwoDigitsGiveTheMessage(command As String, hours As String, minutes As String, seconds As String, status As String)
        Dim fields = If(command = "B", {Form.STABHRS, Form.STABMINS, Form.STABSECS}, {Form.DELHRS, Form.DELMINS, Form.DELSECS})
        Dim button = If(command = "B", Form.btnSetB, Form.btnSetD)
        ' A one-digit hours field must be refused by the form, so no SET reply of any kind arrives
        ' and a single error message is shown.
        fields(0).Text = "5"
        fields(1).Text = minutes
        fields(2).Text = seconds
        Assert.DoesNotContain(" SET ", StatusAfter(Sub() ClickAndAnswer(button, DialogResult.OK)))
        Assert.StartsWith("ERROR: Could not set", Assert.Single(Messages))

        fields(0).Text = hours
        fields(1).Text = minutes
        fields(2).Text = seconds
        ' For D, 00:00:00 makes the logger's status add (DEBUG: NO LOGGING), because a zero
        ' detection delay logs nothing.
        Assert.Contains(status, StatusAfter(Sub() button.PerformClick()))
        Assert.Equal("", fields(0).Text)
    End Sub

    <Fact>
    Public Sub PowerModeSendsTheCheckedBoxAndNeitherGivesTheMessage()
        Assert.DoesNotContain(" SET ", StatusAfter(Sub() ClickAndAnswer(Form.btnSetP, DialogResult.OK)))
        Assert.StartsWith("ERROR :Could not set Power Mode", Assert.Single(Messages))

        Form.ChkLPEN.Checked = True
        Assert.Contains("POWER MODE LOW", StatusAfter(Sub() Form.btnSetP.PerformClick()))
        Form.ChkLPEN.Checked = True
        ' Checking ChkLPDI must clear ChkLPEN, and the click then brings POWER MODE STANDARD.
        Form.ChkLPDI.Checked = True
        Assert.False(Form.ChkLPEN.Checked)
        Assert.Contains("POWER MODE STANDARD", StatusAfter(Sub() Form.btnSetP.PerformClick()))
    End Sub

    <Fact>
    Public Sub ThresholdTakesThreeDigitsAndTwoGiveTheMessage()
        Form.THRESHOLD.Text = "50"
        ' Two digits must be refused by the form; sent to the logger, they would leave its L
        ' command waiting for a third character.
        Assert.DoesNotContain(" SET ", StatusAfter(Sub() ClickAndAnswer(Form.btnSetL, DialogResult.OK)))
        Assert.StartsWith("ERROR :Could not set Threshold level", Assert.Single(Messages))
        Form.THRESHOLD.Text = "123"
        Assert.Contains("THRESHOLD 123 mG", StatusAfter(Sub() Form.btnSetL.PerformClick()))
    End Sub

    <Fact>
    Public Sub UnloadShowsTheLoggedDetections()
        ' A threshold below the noise, no stabilisation wait and a second between detections.
        SetThreshold("005")
        ' A zero stabilisation delay makes the logger stable at once, and setting a detection
        ' delay clears nextDetection, so the next reading over 005 is logged.
        Form.STABHRS.Text = "00" : Form.STABMINS.Text = "00" : Form.STABSECS.Text = "00"
        Form.btnSetB.PerformClick()
        Form.DELHRS.Text = "00" : Form.DELMINS.Text = "00" : Form.DELSECS.Text = "01"
        Form.btnSetD.PerformClick()
        Dim entry = "\d\d/\d\d/\d\d,\d\d:\d\d:\d\d \d{5} mG"
        ' Noise alone moves the difference by up to 8 mG, yet a single reading can still fall
        ' under 005, so the unload is repeated until an entry matches, within the limit of 15
        ' given to WaitFor.
        Assert.True(WaitFor(Function() Regex.IsMatch(ReceivedAfter(Sub() Form.btnUnload.PerformClick(), "END OF LOG"), entry), 15))
    End Sub

    ''' <summary>Start Capture, answering its save dialog with a new file in the temporary folder.</summary>
    Private Function StartCapture() As String
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
        ' The save dialog is modal, so the PerformClick below returns only once the dialog closes;
        ' this timer ticks inside the dialog's message loop and fills the dialog in.
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   ' The file box and the Save button may sit one level down
                                   ' inside a container, so each top-level control and its direct
                                   ' children are searched.
                                   Dim controls = dialog.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Concat({c}))
                                   controls.OfType(Of ComboBox).First(Function(c) c.Text = "DATA LOG 00.txt").Text = file
                                   controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                               End Sub
        timer.Start()
        Form.btnStartCapture.PerformClick()
        timer.Dispose()
        Assert.True(Form.btnStopCapture.Enabled)
        Return file
    End Function

    <Fact>
    Public Sub CaptureWritesTheUnloadedLinesToTheChosenFile()
        Dim file = StartCapture()
        ReceivedAfter(Sub() Form.btnUnload.PerformClick(), "END OF LOG")
        Form.btnStopCapture.PerformClick()
        Dim captured = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        Assert.Contains("LOG UNLOAD", captured)
        Assert.Contains("END OF LOG", captured)
        ' The readings, three five-digit numbers sent each second, must not be captured; only the
        ' unload's text lines are.
        Assert.DoesNotMatch("\d{5} \d{5} \d{5}", captured)
        Assert.True(Form.btnStartCapture.Enabled)
    End Sub

    <Fact>
    Public Sub CaptureFileIsClosedOnDisconnectAndWhenUnloadFails()
        Dim file = StartCapture()
        ReceivedAfter(Sub() Form.btnUnload.PerformClick(), "END OF LOG")
        Form.btnDisconnect.PerformClick()
        Assert.Contains("END OF LOG", IO.File.ReadAllText(file))
        IO.File.Delete(file)

        Assert.True(WaitFor(Function() Not Form.SerialPort1.IsOpen, 2))
        Connect()
        file = StartCapture()
        ReceivedAfter(Sub() Form.btnUnload.PerformClick(), "END OF LOG")
        ' The port gone from under the window: the unload can't be written.
        Form.SerialPort1.Close()
        ClickAndAnswer(Form.btnUnload, DialogResult.OK)
        Assert.StartsWith("Problem unloading.", Assert.Single(Messages))
        Assert.Contains("END OF LOG", IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub EraseEmptiesTheLogOnlyAfterYes()
        ' The simulated difference stays under 999: a passing object peaks below 400 and noise
        ' adds at most 8, so nothing is logged between the erase and the unload.
        SetThreshold("999")
        Assert.DoesNotContain("ERASE", StatusAfter(Sub() ClickAndAnswer(Form.btnErase, DialogResult.No)))
        Assert.Contains("LOG ERASED", StatusAfter(Sub() ClickAndAnswer(Form.btnErase, DialogResult.Yes)))
        Assert.Contains("LOG UNLOAD: 0 DETECTIONS", ReceivedAfter(Sub() Form.btnUnload.PerformClick(), "END OF LOG"))
    End Sub
End Class
