' STAND-IN: Mono's System.IO.Ports.SerialPort never raises DataReceived, and its Open fails on a
' pseudo-terminal ("Inappropriate ioctl for device"). This class of the same full name holds the
' members that Form1 calls and does the work on the device file; the build compiles it into the
' program off Windows, where it takes precedence over System.dll's class.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Threading

Namespace Global.System.IO.Ports

    Public Class SerialPort
        Inherits Component

        Private name As String = "COM1"
        Private input, output As FileStream
        Private ReadOnly received As New StringBuilder()

        ''' <summary>Raised from a background reader while a whole line waits to be read.</summary>
        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Property BaudRate As Integer = 9600
        Public Property Parity As Parity = Parity.None
        Public Property DataBits As Integer = 8
        Public Property StopBits As StopBits = StopBits.One
        Public Property NewLine As String = vbLf

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property PortName As String
            Get
                Return name
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then Throw New ArgumentException("The PortName cannot be empty.", "PortName")
                name = value
            End Set
        End Property

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return output IsNot Nothing
            End Get
        End Property

        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The port is already open.")
            If Not File.Exists(name) Then Throw New IOException("The port '" & name & "' does not exist.")
            ' Raw, no echo; a read returns after a tenth of a second without data, so the reader
            ' sees Close in time.
            Dim parityArgs = If(Parity = Parity.None, "-parenb", If(Parity = Parity.Odd, "parenb parodd", "parenb -parodd"))
            Dim stopArgs = If(StopBits = StopBits.Two, "cstopb", "-cstopb")
            Dim stty = Process.Start(New ProcessStartInfo("stty", String.Format("-F {0} {1} cs{2} {3} {4} raw -echo min 0 time 1",
                                                                              name, BaudRate, DataBits, parityArgs, stopArgs)) With {.UseShellExecute = False})
            stty.WaitForExit()
            If stty.ExitCode <> 0 Then Throw New IOException("The port '" & name & "' could not be set up.")

            Dim stream = New FileStream(name, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            Dim chunk(255) As Byte
            Do While stream.Read(chunk, 0, chunk.Length) > 0   ' Start with an empty input buffer
            Loop
            SyncLock received
                received.Clear()
            End SyncLock
            input = stream
            output = New FileStream(name, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            Dim reader As New Thread(Sub() ReadLoop(stream)) With {.IsBackground = True}
            reader.Start()
        End Sub

        ''' <summary>Does not wait for the reader: it ends by itself within a tenth of a second.</summary>
        Public Sub Close()
            If output Is Nothing Then Return
            input = Nothing
            output.Close()
            output = Nothing
            SyncLock received
                Monitor.PulseAll(received)
            End SyncLock
        End Sub

        Public Sub Write(text As String)
            If output Is Nothing Then Throw New InvalidOperationException("The port is closed.")
            Dim bytes = Encoding.ASCII.GetBytes(text)
            output.Write(bytes, 0, bytes.Length)
            output.Flush()
        End Sub

        ''' <summary>Waits for NewLine and returns the text before it.</summary>
        Public Function ReadLine() As String
            SyncLock received
                Do
                    Dim text = received.ToString()
                    Dim at = text.IndexOf(NewLine, StringComparison.Ordinal)
                    If at >= 0 Then
                        received.Remove(0, at + NewLine.Length)
                        Return text.Substring(0, at)
                    End If
                    If input Is Nothing Then Throw New InvalidOperationException("The port is closed.")
                    Monitor.Wait(received)
                Loop
            End SyncLock
        End Function

        Private Sub ReadLoop(stream As FileStream)
            Dim chunk(255) As Byte
            Try
                Do While input Is stream
                    Dim count = stream.Read(chunk, 0, chunk.Length)
                    If count = 0 Then Continue Do
                    SyncLock received
                        received.Append(Encoding.ASCII.GetString(chunk, 0, count))
                        Monitor.PulseAll(received)
                    End SyncLock
                    Do While input Is stream AndAlso HasLine()
                        RaiseEvent DataReceived(Me, Nothing)
                    Loop
                Loop
            Catch ex As IOException         ' The far end has gone
            Finally
                stream.Close()
            End Try
        End Sub

        Private Function HasLine() As Boolean
            SyncLock received
                Return received.ToString().Contains(NewLine)
            End SyncLock
        End Function
    End Class

End Namespace
