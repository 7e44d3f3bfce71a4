' STAND-IN: the magnetic-field detection logger, a device that can't be had here. Run with Mono,
' it makes a pseudo-terminal, prints its path (type it into the program's port box) and speaks
' the logger's side of the serial protocol from its own state: a reading every second from a
' simulated flux, a log of detections, and an answer to each command.
Option Explicit On
Option Strict On

Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Module Logger
    <DllImport("libc", SetLastError:=True)>
    Private Function posix_openpt(flags As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Function grantpt(fd As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Function unlockpt(fd As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Function ptsname(fd As Integer) As IntPtr
    End Function
    <DllImport("libc", EntryPoint:="open")>
    Private Function openfile(path As String, flags As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Function read(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
    End Function
    <DllImport("libc")>
    Private Function write(fd As Integer, buffer As Byte(), count As IntPtr) As IntPtr
    End Function
    <DllImport("libc")>
    Private Function ioctl(fd As Integer, request As UInteger, ByRef value As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Function tcflush(fd As Integer, queue As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Function tcgetattr(fd As Integer, termios As Byte()) As Integer
    End Function
    <DllImport("libc")>
    Private Function tcsetattr(fd As Integer, action As Integer, termios As Byte()) As Integer
    End Function
    <DllImport("libc")>
    Private Sub cfmakeraw(termios As Byte())
    End Sub

    Private Const O_RDWR = 2, O_NOCTTY = &H100, FIONREAD As UInteger = &H541B, TCIFLUSH = 0, TCSANOW = 0
    Private Const DateFormat = "dd/MM/yy,HH:mm:ss"

    Private master, slave As Integer
    Private ReadOnly state As New Object()
    Private ReadOnly random As New Random()

    ' The logger's settings, clock and log
    Private clockOffset As TimeSpan = TimeSpan.Zero
    Private stabilisation As String = "00:00:05"
    Private detection As String = "00:00:05"
    Private lowPower As Boolean = False
    Private threshold As Integer = 50
    Private ReadOnly log As New List(Of String)
    Private stableAt, nextDetection As Date  ' in the PC's time, not the logger's clock

    ' The simulated flux: a drifting baseline, noise, and now and then a passing object
    Private baseline As Integer = 500
    Private objectAge, objectLength, objectPeak As Integer

    Sub Main()
        master = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
            Console.Error.WriteLine("No pseudo-terminal: error " & Marshal.GetLastWin32Error())
            Environment.Exit(1)
        End If
        Dim path = Marshal.PtrToStringAnsi(ptsname(master))
        ' Holding the far end open keeps its settings and the line up between connections.
        slave = openfile(path, O_RDWR Or O_NOCTTY)
        Dim termios(255) As Byte                ' Raw, without echo
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, TCSANOW, termios)
        stableAt = Now.Add(ParseDelay(stabilisation))
        Console.WriteLine(path)
        Console.Out.Flush()

        Dim commands As New Thread(AddressOf ReadCommands) With {.IsBackground = True}
        commands.Start()
        Do
            Thread.Sleep(1000)
            SyncLock state
                Reading()
            End SyncLock
        Loop
    End Sub

    Private Function Clock() As Date
        Return Now.Add(clockOffset)
    End Function

    ''' <summary>HH:MM:SS, two digits each; TimeSpan.MinValue otherwise.</summary>
    Private Function ParseDelay(text As String) As TimeSpan
        Dim parts = text.Split(":"c)
        If parts.Length <> 3 OrElse Not parts.All(Function(p) p.Length = 2 AndAlso p.All(AddressOf Char.IsDigit)) Then Return TimeSpan.MinValue
        Return New TimeSpan(CInt(parts(0)), CInt(parts(1)), CInt(parts(2)))
    End Function

    ''' <summary>One reading: raw flux, baseline and their difference, five digits each.</summary>
    Private Sub Reading()
        baseline = Math.Max(100, Math.Min(900, baseline + random.Next(-1, 2)))
        If objectAge >= objectLength AndAlso random.Next(20) = 0 Then
            objectAge = 0
            objectLength = random.Next(3, 8)
            objectPeak = random.Next(60, 400)
        End If
        Dim bump = 0
        If objectAge < objectLength Then
            bump = CInt(objectPeak * Math.Sin(Math.PI * (objectAge + 1) / (objectLength + 1)))
            objectAge += 1
        End If
        Dim raw = baseline + bump + random.Next(-8, 9)
        Dim difference = Math.Abs(raw - baseline)
        Send(String.Format("{0:00000} {1:00000} {2:00000}", raw, baseline, difference), False)

        Dim delay = ParseDelay(detection)
        If delay > TimeSpan.Zero AndAlso difference > threshold AndAlso Now >= stableAt AndAlso Now >= nextDetection Then
            log.Add(Clock().ToString(DateFormat, CultureInfo.InvariantCulture) & " " & difference.ToString("00000") & " mG")
            ' HH = 99 latches detection: nothing more is logged.
            nextDetection = If(detection.StartsWith("99"), Date.MaxValue, Now.Add(delay))
        End If
    End Sub

    ''' <summary>Text lines carry an LF before the text; every line ends in CR.</summary>
    Private Sub Send(text As String, isText As Boolean)
        ' Nobody has read the last kilobyte: drop it, so a program that connects gets current lines.
        Dim waiting As Integer
        If ioctl(slave, FIONREAD, waiting) = 0 AndAlso waiting > 1024 Then tcflush(slave, TCIFLUSH)
        Dim bytes = Encoding.ASCII.GetBytes(If(isText, vbLf, "") & text & vbCr)
        write(master, bytes, New IntPtr(bytes.Length))
    End Sub

    ''' <summary>Single letters; the argument's length tells where it ends.</summary>
    Private Sub ReadCommands()
        Dim lengths As New Dictionary(Of Char, Integer) From {{"T"c, 17}, {"B"c, 8}, {"D"c, 8}, {"P"c, 1}, {"L"c, 3}, {"E"c, 1}}
        Dim command As Char = Nothing
        Dim argument As New StringBuilder()
        Dim buffer(255) As Byte
        Do
            Dim count = read(master, buffer, New IntPtr(buffer.Length)).ToInt32()
            If count <= 0 Then
                Thread.Sleep(100)
                Continue Do
            End If
            For Each c In Encoding.ASCII.GetString(buffer, 0, count)
                If command = Nothing Then
                    If lengths.ContainsKey(c) Then
                        command = c
                        argument.Clear()
                    Else
                        SyncLock state
                            Answer(c, "")
                        End SyncLock
                    End If
                Else
                    argument.Append(c)
                    If argument.Length = lengths(command) Then
                        SyncLock state
                            Answer(command, argument.ToString())
                        End SyncLock
                        command = Nothing
                    End If
                End If
            Next
        Loop
    End Sub

    Private Sub Answer(command As Char, argument As String)
        Select Case command
            Case "S"c
                Send("STATUS", True)
                Send("CLOCK " & Clock().ToString(DateFormat, CultureInfo.InvariantCulture), True)
                Send("STABILISATION DELAY " & stabilisation, True)
                Send("DETECTION DELAY " & detection & DelayMode(), True)
                Send("POWER MODE " & If(lowPower, "LOW", "STANDARD"), True)
                Send("THRESHOLD " & threshold.ToString("000") & " mG", True)
                Send("LOGGED DETECTIONS " & log.Count, True)
            Case "U"c
                Send("LOG UNLOAD: " & log.Count & " DETECTIONS", True)
                For Each entry In log
                    Send(entry, True)
                Next
                Send("END OF LOG", True)
            Case "E"c
                If argument = "Y" Then
                    log.Clear()
                    Send("LOG ERASED", True)
                Else
                    Send("ERASE CANCELLED", True)
                End If
            Case "T"c
                Dim setting As Date
                If Date.TryParseExact(argument, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, setting) Then
                    clockOffset = setting - Now
                    Send("CLOCK SET " & argument, True)
                Else
                    Send("BAD DATE AND TIME " & argument, True)
                End If
            Case "B"c
                If ParseDelay(argument) >= TimeSpan.Zero Then
                    stabilisation = argument
                    stableAt = Now.Add(ParseDelay(argument))
                    Send("STABILISATION DELAY SET " & argument, True)
                Else
                    Send("BAD STABILISATION DELAY " & argument, True)
                End If
            Case "D"c
                If ParseDelay(argument) >= TimeSpan.Zero Then
                    detection = argument
                    nextDetection = Date.MinValue
                    Send("DETECTION DELAY SET " & argument & DelayMode(), True)
                Else
                    Send("BAD DETECTION DELAY " & argument, True)
                End If
            Case "P"c
                If argument = "1" OrElse argument = "0" Then
                    lowPower = argument = "1"
                    Send("POWER MODE SET " & If(lowPower, "LOW", "STANDARD"), True)
                Else
                    Send("BAD POWER MODE " & argument, True)
                End If
            Case "L"c
                If argument.All(AddressOf Char.IsDigit) Then
                    threshold = CInt(argument)
                    Send("THRESHOLD SET " & argument & " mG", True)
                Else
                    Send("BAD THRESHOLD " & argument, True)
                End If
        End Select
    End Sub

    Private Function DelayMode() As String
        If ParseDelay(detection) = TimeSpan.Zero Then Return " (DEBUG: NO LOGGING)"
        If detection.StartsWith("99") Then Return " (LATCHED)"
        Return ""
    End Function
End Module
