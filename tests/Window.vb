Option Explicit On
Option Strict On

Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports _4000SD_3100

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The logger stand-in, started once for all the window tests.</summary>
Public Class LoggerFixture
    Implements IDisposable

    Public ReadOnly Port As String
    Private ReadOnly logger As Process

    Public Sub New()
        logger = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logger.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Port = logger.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        logger.Kill()
    End Sub
End Class

<CollectionDefinition("Window")>
Public Class WindowCollection
    Implements ICollectionFixture(Of LoggerFixture)
End Class

''' <summary>Form1 as the program creates it, on this thread; messages are pumped while a test waits.</summary>
<Collection("Window")>
Public MustInherit Class WindowTest
    Implements IDisposable

    Protected ReadOnly Logger As LoggerFixture
    Protected ReadOnly Form As Form1
    ''' <summary>The text of each message box that Answer closed.</summary>
    Protected ReadOnly Messages As New List(Of String)

    Protected Sub New(logger As LoggerFixture)
        Me.Logger = logger
        Form = Global._4000SD_3100.My.MyProject.Forms.Form1
        Form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Application.DoEvents()
    End Sub

    Protected Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 5) As Boolean
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > deadline Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Protected Sub Connect()
        Form.cbbCOMPorts.Text = Logger.Port
        Form.btnConnect.PerformClick()
        Assert.True(WaitFor(Function() Received.Contains("LOGGED DETECTIONS")), "no status after connect")
    End Sub

    Protected ReadOnly Property Received As String
        Get
            Return Form.textdatareceived.Text
        End Get
    End Property

    ''' <summary>Clicks the button and answers the message box it opens.</summary>
    Protected Sub ClickAndAnswer(button As Button, answer As DialogResult)
        Dim timer As New Windows.Forms.Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                   If box Is Nothing Then Return
                                   timer.Stop()
                                   Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                   box.DialogResult = answer
                               End Sub
        timer.Start()
        button.PerformClick()
        timer.Dispose()
    End Sub

    ''' <summary>What arrives after the action and a Show Status, up to the end of the status.</summary>
    Protected Function StatusAfter(action As Action) As String
        Dim text = ReceivedAfter(Sub()
                                     action()
                                     Form.btnStatus.PerformClick()
                                 End Sub, "LOGGED DETECTIONS")
        Assert.Contains("LOGGED DETECTIONS", text)
        Return text
    End Function

    ''' <summary>Text that arrives from now on, waited for until it holds the given text.</summary>
    Protected Function ReceivedAfter(action As Action, expected As String, Optional seconds As Double = 3) As String
        Dim start = Received.Length
        action()
        WaitFor(Function() Received.Substring(start).Contains(expected), seconds)
        Return Received.Substring(start)
    End Function
End Class
