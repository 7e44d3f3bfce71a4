' STAND-IN: Mono's System.IO.Ports.SerialPort never raises DataReceived, and its Open fails on a
' pseudo-terminal ("Inappropriate ioctl for device"). This class of the same full name holds the
' members that Form1 calls and does the work on the device through libc; the build compiles it
' into the program off Windows, where it takes precedence over System.dll's class.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Namespace Global.System.IO.Ports

    Public Class SerialPort
        Inherits Component

        <DllImport("libc", EntryPoint:="open", SetLastError:=True)>
        Private Shared Function NativeOpen(path As String, flags As Integer) As Integer
        End Function
        <DllImport("libc", EntryPoint:="close")>
        Private Shared Function NativeClose(fd As Integer) As Integer
        End Function
        <DllImport("libc", EntryPoint:="read")>
        Private Shared Function NativeRead(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
        End Function
        <DllImport("libc", EntryPoint:="write")>
        Private Shared Function NativeWrite(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
        End Function
        <DllImport("libc")>
        Private Shared Function tcgetattr(fd As Integer, termios As Byte()) As Integer
        End Function
        <DllImport("libc")>
        Private Shared Function tcsetattr(fd As Integer, action As Integer, termios As Byte()) As Integer
        End Function
        <DllImport("libc")>
        Private Shared Sub cfmakeraw(termios As Byte())
        End Sub
        <DllImport("libc")>
        Private Shared Function cfsetspeed(termios As Byte(), speed As UInteger) As Integer
        End Function
        <DllImport("libc")>
        Private Shared Function tcflush(fd As Integer, queue As Integer) As Integer
        End Function
        <DllImport("libc")>
        Private Shared Function poll(ByRef fds As PollFd, count As UInteger, timeout As Integer) As Integer
        End Function

        Private Structure PollFd
            Public Fd As Integer
            Public Events, Revents As Short
        End Structure

        ' Linux: open flags, the termios layout (c_cflag at byte 8, c_cc from byte 17) and its bits
        Private Const O_RDWR = 2, O_NOCTTY = &H100, TCSANOW = 0, TCIFLUSH = 0, VTIME = 5, VMIN = 6, POLLIN As Short = 1
        Private Const CSIZE As UInteger = &O60, CSTOPB As UInteger = &O100, CREAD As UInteger = &O200,
                      PARENB As UInteger = &O400, PARODD As UInteger = &O1000, CLOCAL As UInteger = &O4000
        Private Shared ReadOnly Speeds As New Dictionary(Of Integer, UInteger) From {
            {1200, &O11}, {2400, &O13}, {4800, &O14}, {9600, &O15}, {19200, &O16}, {38400, &O17}, {57600, &O10001}, {115200, &O10002}}

        Private name As String = "COM1"
        Private handle As Integer = -1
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
                Return handle >= 0
            End Get
        End Property

        ''' <summary>Opens the device raw, without echo, as the properties say, with an empty input buffer.</summary>
        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The port is already open.")
            If Not File.Exists(name) Then Throw New IOException("The port '" & name & "' does not exist.")
            Dim fd = NativeOpen(name, O_RDWR Or O_NOCTTY)
            If fd < 0 Then Throw New IOException("The port '" & name & "' could not be opened: error " & Marshal.GetLastWin32Error())
            Dim termios(255) As Byte
            If tcgetattr(fd, termios) <> 0 OrElse Not Speeds.ContainsKey(BaudRate) Then
                NativeClose(fd)
                Throw New IOException("The port '" & name & "' cannot be set to " & BaudRate & " baud.")
            End If
            cfmakeraw(termios)
            cfsetspeed(termios, Speeds(BaudRate))
            Dim flags = BitConverter.ToUInt32(termios, 8) And Not (CSIZE Or CSTOPB Or PARENB Or PARODD)
            flags = flags Or CREAD Or CLOCAL Or (CUInt(DataBits - 5) << 4)
            If StopBits = StopBits.Two Then flags = flags Or CSTOPB
            If Parity = Parity.Even Then flags = flags Or PARENB
            If Parity = Parity.Odd Then flags = flags Or PARENB Or PARODD
            BitConverter.GetBytes(flags).CopyTo(termios, 8)
            termios(17 + VMIN) = 0                  ' A read takes what waits, without waiting
            termios(17 + VTIME) = 0
            tcsetattr(fd, TCSANOW, termios)
            tcflush(fd, TCIFLUSH)
            SyncLock received
                received.Clear()
            End SyncLock
            handle = fd
            Dim reader As New Thread(Sub() ReadLoop(fd)) With {.IsBackground = True}
            reader.Start()
        End Sub

        ''' <summary>Does not wait for the reader: it closes the device itself within a tenth of a second.</summary>
        Public Sub Close()
            handle = -1
            SyncLock received
                Monitor.PulseAll(received)
            End SyncLock
        End Sub

        Public Sub Write(text As String)
            Dim fd = handle
            If fd < 0 Then Throw New InvalidOperationException("The port is closed.")
            Dim bytes = Encoding.ASCII.GetBytes(text)
            If NativeWrite(fd, bytes, New IntPtr(bytes.Length)).ToInt32() <> bytes.Length Then Throw New IOException("Writing to the port failed.")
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
                    If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
                    Monitor.Wait(received)
                Loop
            End SyncLock
        End Function

        Private Sub ReadLoop(fd As Integer)
            Dim chunk(255) As Byte
            Dim waiting As New PollFd With {.Fd = fd, .Events = POLLIN}
            Do While handle = fd
                ' Reads only while this port is open: a closed one takes nothing that a newer
                ' opening of the same device is owed.
                If poll(waiting, 1, 100) <= 0 OrElse handle <> fd Then Continue Do
                Dim count = NativeRead(fd, chunk, New IntPtr(chunk.Length)).ToInt32()
                If count <= 0 Then                          ' The far end has gone: wait for Close
                    Thread.Sleep(100)
                    Continue Do
                End If
                SyncLock received
                    received.Append(Encoding.ASCII.GetString(chunk, 0, count))
                    Monitor.PulseAll(received)
                End SyncLock
                Do While handle = fd AndAlso HasLine()
                    RaiseEvent DataReceived(Me, Nothing)
                Loop
            Loop
            NativeClose(fd)
        End Sub

        Private Function HasLine() As Boolean
            SyncLock received
                Return received.ToString().Contains(NewLine)
            End SyncLock
        End Function
    End Class

End Namespace
