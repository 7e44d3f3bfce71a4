Option Explicit On
Option Strict On

Imports System.Threading
Imports System.IO
Imports System.IO.Ports
Imports System.Windows.Forms.DataVisualization.Charting

Public Class Form1
    Private Const Form1Header = "IK TRAX 4000SD_3100_C00 CONFIG"
    Dim rxbuffer As String                  'Buffer to store a string recieved character by character by SerialPort1
    Dim buffer As String                    'Buffer to temporaty store a text line
    Dim databuffer As String                'Temporary buffer to use by form2.textbox2 string
    Dim lastline As String                  'To stor the last line
    ''' <summary>
    ''' (200) gives 201 elements, indices 0 to 200. The X axis and the point trim both follow
    ''' FLUXdata.Length.
    ''' </summary>
    Dim FLUXdata(200) As Integer            'Define an array of values to stor MagFlux
    Dim FLUX As Integer                     'The value to plot in the form2.graph
    ''' <summary>
    ''' Hold the last parsed values so a mode switch can reseed the graph with them.
    ''' </summary>
    Dim DIFF, RAW As Integer
    Dim fileopen As Boolean = False         'if true indicate a file is open 'if false a file is closed
    Dim graphicsflag As Boolean = False     'Indicate if data has to be plotted
    Dim filewriter As StreamWriter          'System.IO.StreamWriter to handle file-out data

    ''' <summary>
    ''' Takes no arguments; the received line travels through rxbuffer.
    ''' </summary>
    Public Delegate Sub myDelegate()        '#Delegate# a thread to update form1.textbox1 (COM data prompter)

    '#Serialport object# handles comunication with the sensor
    Private WithEvents serialport As New System.IO.Ports.SerialPort()


    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'if something is opened should be closed at exit anyway
        If fileopen Then                'Output file opened?
            ' Close flushes the StreamWriter's buffer. Lines still buffered would be lost without
            ' it.
            filewriter.Close()          'Close it
        End If

        'Serialport recover
        If SerialPort1.IsOpen Then
            ' Close waits for a running DataReceived handler, and that handler may itself be
            ' waiting in Invoke for this UI thread. Closing from a separate thread keeps the form
            ' from hanging on that wait.
            Dim t1 As New Thread(AddressOf closeserialport) 'Serial port in a thread for antibounce reason
            t1.Start()
        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set title
        Me.Text = Form1Header

        'init file-status to closed
        fileopen = False

        'Input default values 
        inputdefaults()
        'No graphics at staryup
        graphicsflag = False

        'Default settings
        btnConnect.Enabled = True
        btnDisconnect.Enabled = False
        btnStatus.Enabled = False
        btnSetDT.Enabled = False
        btnSetB.Enabled = False
        btnSetD.Enabled = False
        btnSetP.Enabled = False
        btnUnload.Enabled = False
        btnStartCapture.Enabled = False
        btnStopCapture.Enabled = False
        btnErase.Enabled = False
        btnSetL.Enabled = False             ' leave fields greyed until connected
        btnPlay.Enabled = False             ' leave fields greyed until connected
        STABHRS.Enabled = False             ' ... Stabilasation hours
        STABMINS.Enabled = False            ' ... Stabilasation mins
        STABSECS.Enabled = False
        DELHRS.Enabled = False
        DELMINS.Enabled = False
        DELSECS.Enabled = False
        ChkLPEN.Enabled = False             ' leave controls greyed until connected
        ChkLPDI.Enabled = False
        ' Raw/Difference stay disabled on connect as well. Only the play button enables them, and
        ' only while plotting.
        ChkDIFF.Enabled = False
        ChkRAW.Enabled = False            ' leave field greyed until connected
        THRESHOLD.Enabled = False           ' Threshold value
        LabStatus.Enabled = False
        LabRTC.Enabled = False
        LabDebug.Enabled = False
        LabGraphics.Enabled = False
        Timer1.Enabled = False


        ' Defaults for the graph 
        Chart1.Series(0).Points.AddY(0) 'Set the initial value to zero for the data

        ' set manual range of axes
        Chart1.ChartAreas(0).AxisY.Minimum = 0
        Chart1.ChartAreas(0).AxisY.Maximum = 50 'Max value

        ' set manual range of axes
        Chart1.ChartAreas(0).AxisX.Minimum = 0
        ' 200, for the 201-element array.
        Chart1.ChartAreas(0).AxisX.Maximum = FLUXdata.Length - 1


    End Sub
    Private Sub cbbCOMPorts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbCOMPorts.Click
        ' Com Port selection 

        'Pre-read the avaiable com ports
        cbbCOMPorts.Items.Clear()
        ' The list is rebuilt on every click, so ports added after start-up appear.
        For i = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            cbbCOMPorts.Items.Add(My.Computer.Ports.SerialPortNames(i))
        Next
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        ' Connects to the Sensor

        'In case the serial is already open
        If SerialPort1.IsOpen Then
            Dim t1 As New Thread(AddressOf closeserialport)
            t1.Start()
        End If

        'open if not already
        Try
            With SerialPort1
                ' An empty or unknown port name makes Open throw. The catch reports it and the
                ' controls stay as they were.
                .PortName = cbbCOMPorts.Text
                .BaudRate = 9600
                .Parity = Parity.None
                .DataBits = 8
                .StopBits = StopBits.One
                ' The ReadLine in DataReceived splits incoming data on this character.
                .NewLine = vbCr
                SerialPort1.Open()              ' Attempt connection

                lblMessage.Text = cbbCOMPorts.Text & " connected."
                ' Read the C00 record or S command
                SerialPort1.Write("S") 'SENT THE 'S' COMMAND   to show initial status of the logger
                graphicsflag = False

                ' Enable button and fee/text entry
                cbbCOMPorts.Enabled = False

                ' Enable button and fee/text entry
                btnConnect.Enabled = False
                btnDisconnect.Enabled = True
                btnStatus.Enabled = True
                btnSetDT.Enabled = True
                btnSetB.Enabled = True
                btnSetD.Enabled = True
                btnSetP.Enabled = True
                btnUnload.Enabled = True
                btnStartCapture.Enabled = True
                btnErase.Enabled = True
                btnSetL.Enabled = True
                btnPlay.Enabled = True
                STABHRS.Enabled = True ' ... Stabilasation hours
                STABMINS.Enabled = True ' ... Stabilasation mins
                STABSECS.Enabled = True
                DELHRS.Enabled = True
                DELMINS.Enabled = True
                DELSECS.Enabled = True
                ChkLPEN.Enabled = True
                ChkLPDI.Enabled = True
                THRESHOLD.Enabled = True ' Threshold value
                LabStatus.Enabled = True
                LabRTC.Enabled = True
                LabDebug.Enabled = True
                LabGraphics.Enabled = True
                ' Ticks every 1000 ms to refresh the PC clock shown in LabRTC.
                Timer1.Enabled = True


                inputdefaults()              'Initialise gui

            End With

        Catch ex As Exception               ' Open failed, tell user
            MsgBox("Problem connecting to COM port" & ex.Message)
        End Try


    End Sub

    Private Sub btnDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisconnect.Click
        ' Disconnects from the Sensor

        'Close serialport (it's slow so I've opened it with threads due to prevent program slowing from resources lock)
        Try

            Dim t1 As New Thread(AddressOf closeserialport)
            t1.Start()

            ' Stop Capture is disabled below, so close the capture file here
            btnStopCapture_Click(sender, e)

            ' Disable stuffs
            btnPlay.Image = My.Resources.PLAY
            ' Leaves plotting paused, so a later connect starts without graph updates.
            graphicsflag = False
            cbbCOMPorts.Enabled = True

            ' Enable button and fee/text entry
            btnConnect.Enabled = True
            btnDisconnect.Enabled = False
            btnStatus.Enabled = False
            btnSetDT.Enabled = False
            btnSetB.Enabled = False
            btnSetD.Enabled = False
            btnSetP.Enabled = False
            btnUnload.Enabled = False
            btnStartCapture.Enabled = False
            btnStopCapture.Enabled = False
            btnErase.Enabled = False
            btnSetL.Enabled = False ' leave fields greyed until connected
            btnPlay.Enabled = False
            STABHRS.Enabled = False ' ... Stabilasation hours
            STABMINS.Enabled = False ' ... Stabilasation mins
            STABSECS.Enabled = False
            DELHRS.Enabled = False
            DELMINS.Enabled = False
            DELSECS.Enabled = False
            ChkLPEN.Enabled = False ' leave controls greyed until connected
            ChkLPDI.Enabled = False
            ChkRAW.Enabled = False
            ChkDIFF.Enabled = False
            THRESHOLD.Enabled = False ' Threshold value
            LabStatus.Enabled = False
            LabRTC.Enabled = False
            LabDebug.Enabled = False
            LabGraphics.Enabled = False
            Timer1.Enabled = False

            'Input default values 
            inputdefaults()              'Initialise gui

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub closeserialport()   'needs a thread to close the serialport
        SerialPort1.Close()
    End Sub

    Private Sub DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        'Called when data comes from SerialPort1
        Try
            ' Blocks until a vbCr arrives and returns the text without it.
            rxbuffer = SerialPort1.ReadLine()
            ' DataReceived runs on a worker thread, so controls are touched only through Invoke.
            ' Invoke runs updateTextBox on the UI thread and waits for it to finish. The line is
            ' handed over in the rxbuffer field, not as an argument.
            textdatareceived.Invoke(New myDelegate(AddressOf updateTextBox))
        Catch ex As Exception
            MsgBox("Data error.")
        End Try

    End Sub
    Public Sub updateTextBox()          'Use a delegate function to open a treath to update the textbox
        'Called by the GUI thread to update the GUI textbox(es)
        Try

            ' ReadLine splits only on vbCr, so any LF the logger sends stays in the text and marks
            ' the line as auxiliary output. A lone LF is only one character, so it falls through
            ' to the last branch.
            If rxbuffer.Contains(vbLf) And rxbuffer.Length > 1 Then         ' Is this auxilliary data
                rxbuffer = rxbuffer.Replace(vbLf, "")                       ' Strip line feed
                textdatareceived.AppendText(rxbuffer & vbCrLf)              ' Append to window
                textdatareceived.ScrollToCaret()                            ' Scroll always at the end of the textbox
                ' Only the LF-marked auxiliary lines reach the file.
                If fileopen Then                                            ' Also echo to file
                    filewriter.Write(rxbuffer & vbCrLf)                     ' Write data to file
                End If
            ElseIf rxbuffer.Length = 17 Then                                ' Data to display in the logger data window
                DATA1.Text = rxbuffer                           ' Show current data in data window

                If graphicsflag = True Then                     'If a graphics update is active
                    'Read wich kind of data is arrived and store them in to the RAW and DIFF member variables
                    RAW = CInt(Mid(rxbuffer, 1, 5))            ' Convert the firts 5th chars in to magnetic flux as RAW data
                    DIFF = CInt(Mid(rxbuffer, 13, 5))          ' Convert the chars 13th to 17th in to magnetic flux as DIFFERENCE to prev data
                    'Select, if checked, the data to plot
                    If ChkDIFF.CheckState = CheckState.Checked Then
                        FLUX = DIFF                         ' Plot the difference
                    ElseIf ChkRAW.CheckState = CheckState.Checked Then
                        FLUX = RAW
                    End If
                    DoGraph()
                End If
            Else
                DATA1.Text = rxbuffer                           ' Show other data in data window
            End If

        Catch ex As Exception
            MsgBox("Data receive delegate error. " & ex.Message)
        End Try

    End Sub
    Private Sub btnUnload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnload.Click
        ' Unload logged data from NORLERO, sends a "U" command to the NORLERO
        Try
            SerialPort1.Write("U")
        Catch ex As Exception
            MsgBox("Problem unloading. " & ex.Message)
            If fileopen Then             ' Close the capture file, so its data is kept
                filewriter.Close()
            End If
            fileopen = False
        End Try
    End Sub

    Private Sub btnStartCapture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCapture.Click

        Try
            ' open  a file where unloaded stuffs is saved
            SaveFileDialog1.FileName = "DATA LOG 00.txt"
            SaveFileDialog1.Filter = "txt files (*.txt)|*.txt"
            Dim DR As DialogResult = SaveFileDialog1.ShowDialog()
            If DR = DialogResult.OK Then
                ' False overwrites an existing file rather than appending to it.
                filewriter = New StreamWriter(SaveFileDialog1.FileName, False)
                fileopen = True
                btnStartCapture.Enabled = False
                btnStopCapture.Enabled = True
            ElseIf DR = DialogResult.Cancel Then
                fileopen = False
            End If
        Catch ex As Exception
            MsgBox("Problem opening file. " & ex.Message)
            fileopen = False
        End Try
    End Sub
    Private Sub btnStopCapture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopCapture.Click
        If fileopen Then                 ' Output file opened?
            ' Closing flushes the buffer and releases the file. Start Capture then creates a new
            ' writer.
            filewriter.Close()           ' Close it
            fileopen = False
        End If
        btnStartCapture.Enabled = True
        btnStopCapture.Enabled = False
    End Sub

    Private Sub btnStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStatus.Click
        ' Show status, sends an "S" command to the NORLERO
        SerialPort1.Write("S")
    End Sub
    Private Sub btnErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnErase.Click
        ' Erase logged data, sends an "E" command to the NORLERO
        Try
            If MsgBox("Are you sure you want to ERASE LOGGED DATA?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "WARNING") = MsgBoxResult.Yes Then
                SerialPort1.Write("E")
                ' The erase goes out as "E" followed by "Y" 50 ms later.
                Threading.Thread.Sleep(50)
                SerialPort1.Write("Y")
            End If
        Catch ex As Exception
            MsgBox("Error sending erase command. " & ex.Message)
        End Try
    End Sub
    Private Sub btnSetDT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetDT.Click

        ' Set date and time command
        Try
            If MsgBox("Are you sure you want to synchronise time with PC?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "WARNING") = MsgBoxResult.Yes Then
                SerialPort1.Write("T")
                Threading.Thread.Sleep(50)
                ' The separators are escaped, so the PC's regional settings don't replace them: the
                ' text is 17 characters in the form dd/MM/yy,HH:mm:ss.
                SerialPort1.Write(Format(Now, "dd\/MM\/yy") & "," & Format(Now, "HH\:mm\:ss"))
                ' reset user fields to be clean
                inputdefaults()
            End If
        Catch ex As Exception
            MsgBox("ERROR: Could not set Date and Time. " & ex.Message)
        End Try
    End Sub
    Private Sub btnSetB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetB.Click

        ' Set Stabilisation Delay command
        Try
            ' And evaluates every term, so an empty or non-numeric field throws in CDbl and ends
            ' in the catch. TextLength = 2 requires leading zeros: "5" is refused and "05" passes.
            If CDbl(STABHRS.Text) < 100 And _
                CDbl(STABMINS.Text) < 100 And _
                CDbl(STABSECS.Text) < 100 And _
                STABHRS.TextLength = 2 And _
                STABMINS.TextLength = 2 And _
                STABSECS.TextLength = 2 _
                Then
                ' The command letter and its argument go as two writes 50 ms apart. Sleep runs on
                ' the UI thread, so the form is frozen for that time.
                SerialPort1.Write("B")
                Threading.Thread.Sleep(50)
                ' The argument is HH:MM:SS, for example "01:30:00", which is 8 characters.
                SerialPort1.Write(STABHRS.Text & ":" & STABMINS.Text & ":" & STABSECS.Text)
                ' reset user fields to be clean
                inputdefaults()
            Else
                MsgBox("ERROR: Could not set Stabilisation delay. Check values entered are in the range 00-99 and in HH:MM:SS format.")
            End If
        Catch ex As Exception
            MsgBox("ERROR: Could not set Stabilisation delay. Check values entered are in the range 00-99 and in HH:MM:SS format. " & ex.Message)
        End Try


    End Sub
    Private Sub btnSetD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetD.Click

        ' Set Detect Delay command
        Try


            If CDbl(DELHRS.Text) < 100 And _
                CDbl(DELMINS.Text) < 100 And _
                CDbl(DELSECS.Text) < 100 And _
                DELHRS.TextLength = 2 And _
                DELMINS.TextLength = 2 And _
                DELSECS.TextLength = 2 _
                Then
                SerialPort1.Write("D")
                Threading.Thread.Sleep(50)
                SerialPort1.Write(DELHRS.Text & ":" & DELMINS.Text & ":" & DELSECS.Text)
                ' reset user fields to be clean
                inputdefaults()
            Else
                MsgBox("ERROR: Could not set Detection delay. Check values entered are in range 00-99 and in HH:MM:SS format. A value of 00:00:00 puts the unit in DEBUG mode which will not LOG events. If HH=99 then the unit will latch in DETECTION mode.")
            End If
        Catch ex As Exception
            MsgBox("ERROR: Could not set Detection delay. Check values entered are in range 00-99 and in HH:MM:SS format. A value of 00:00:00 puts the unit in DEBUG mode which will not LOG events. If HH=99 then the unit will latch in DETECTION mode. " & ex.Message)
        End Try
    End Sub

    Private Sub btnSetP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetP.Click
        ' Set Power Mode mode command

        If ChkLPEN.CheckState = CheckState.Checked Then
            Try
                SerialPort1.Write("P")
                Threading.Thread.Sleep(50)
                SerialPort1.Write("1")
                ' reset user fields to be clean
                inputdefaults()
            Catch ex As Exception
                MsgBox("ERROR :Could not set Power Mode. " & ex.Message)
            End Try
        ElseIf ChkLPDI.CheckState = CheckState.Checked Then
            Try
                SerialPort1.Write("P")
                Threading.Thread.Sleep(50)
                SerialPort1.Write("0")
                ' reset user fields to be clean
                inputdefaults()
            Catch ex As Exception
                MsgBox("ERROR :Could not set Power Mode. " & ex.Message)
            End Try
        Else
            MsgBox("ERROR :Could not set Power Mode. Ensure that the LOW or STANDARD option is checked.")
        End If
    End Sub
    Private Sub btnSetL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetL.Click
        ' Set Low Detect levels command

        Try
            ' Accepts 3-digit text from "005" to "999". "50" is refused by the length check and
            ' "050" passes.
            If CDbl(THRESHOLD.Text) < 1000 And CDbl(THRESHOLD.Text) > 4 And THRESHOLD.TextLength = 3 Then
                SerialPort1.Write("L")
                Threading.Thread.Sleep(50)
                SerialPort1.Write(THRESHOLD.Text)
                ' reset user fields to be clean
                inputdefaults()
            Else
                MsgBox("ERROR :Could not set Threshold level. Check value entered is in range 005-999mG.")
            End If

        Catch ex As Exception
            MsgBox("ERROR :Could not set Threshold level. Check value entered is in range 005-999mG. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Empties the entry fields after each command so old values are not sent again. An empty field
    ''' then makes CDbl throw in the setter handlers, which report it as a range error.
    ''' </summary>
    Private Sub inputdefaults()
        ' Allow button responses (to be called after a button function e.g. connect) 

        STABHRS.Text = Nothing
        STABMINS.Text = Nothing

        STABSECS.Text = Nothing
        DELHRS.Text = Nothing
        DELMINS.Text = Nothing
        DELSECS.Text = Nothing
        ChkLPEN.CheckState = CheckState.Unchecked
        ChkLPDI.CheckState = CheckState.Unchecked
        ChkRAW.CheckState = CheckState.Unchecked
        ' Each call ends in Difference mode. If Raw was checked, unchecking it above fires its
        ' handler, which checks ChkDIFF and refills the graph history with DIFF. So every
        ' successful setting command also resets the plot.
        ChkDIFF.CheckState = CheckState.Checked
        THRESHOLD.Text = Nothing
    End Sub

    Private Sub DoGraph()
        Dim mx, mn As Integer


        ' Sub to graph the RMS Flux data

        'Scroll data in the Flux array to the left 
        For i = 0 To FLUXdata.Length - 2
            FLUXdata(i) = FLUXdata(i + 1)
        Next
        ' After the shift, the newest reading sits at the last index. mx and mn are taken over the
        ' whole array, including these older values.
        FLUXdata(FLUXdata.Length - 1) = FLUX         'Get the last Flux data into the array from serial port

        'Define limits for the Y axes of the graphics, as the nearest 10 of the max and min of the entire array
        mx = CInt(FLUXdata.Max() / 10)
        mx = (mx + 1) * 10
        mn = CInt(FLUXdata.Min() / 10)
        mn = (mn - 1) * 10


        'Add value to a point ending the graph from the right hand side
        Try
            Chart1.Series(0).Points.AddY(FLUX)

            'Auto-scroll graph
            If Chart1.Series(0).Points.Count = FLUXdata.Length Then
                Chart1.Series(0).Points.RemoveAt(0)
            End If

            ' Graph this data as a fast line type
            Chart1.Series(0).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine

            'Scales Y axes which are dinamically changing
            'set a manual range of basis axes
            Chart1.ChartAreas(0).AxisY.Maximum = mx

            ' mn is applied only to the raw plot.
            If ChkRAW.CheckState = CheckState.Checked Then
                Chart1.ChartAreas(0).AxisY.Minimum = mn
            Else
                Chart1.ChartAreas(0).AxisY.Minimum = 0      ' Zoom always zero in difference mode
            End If


        Catch ex As Exception
            MsgBox("Graphics DIFF error. " & ex.Message)
        End Try
    End Sub
    Private Sub pauseplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' The chart is updated only while graphicsflag is True.
        If graphicsflag = False Then

            btnPlay.Image = My.Resources.PAUSE
            graphicsflag = True

            ChkDIFF.Enabled = True
            ChkRAW.Enabled = True
        Else

            btnPlay.Image = My.Resources.PLAY
            graphicsflag = False


            ChkDIFF.Enabled = False
            ChkRAW.Enabled = False

        End If
    End Sub

    'Check boxes
    Private Sub ChkLPEN_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkLPEN.CheckedChanged
        ' CheckBox to select the LOW power mode
        If ChkLPEN.CheckState = CheckState.Checked Then      ' Check one uncheck the other
            ChkLPDI.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub ChkLPDI_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkLPDI.CheckedChanged
        ' CheckBox to select the STANDARD power mode
        If ChkLPDI.CheckState = CheckState.Checked Then      ' Check one uncheck the other
            ChkLPEN.CheckState = CheckState.Unchecked
        End If

    End Sub
    ''' <summary>
    ''' Setting the other box fires its handler, which re-sets this one with no further change.
    ''' Unchecking either box therefore checks the other, so the pair behave like option buttons.
    ''' </summary>
    Private Sub ChkRAW_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkRAW.CheckedChanged
        ' CheckBox to select the RAW flux
        If ChkRAW.CheckState = CheckState.Checked Then      ' Check one uncheck the other
            ChkDIFF.CheckState = CheckState.Unchecked

            Chart1.Series(0).Points.Clear()        'Clear the chart
            Chart1.Series(0).Points.AddY(RAW)       'Plot the raw data ...

            ' Filling the whole history with the current value makes the next DoGraph scale the Y
            ' axis from this mode's values only, not from readings of the other mode.
            For i = 0 To FLUXdata.Length - 1
                FLUXdata(i) = RAW                   'Fill the array FLUXdata with the raw data
            Next
        Else
            'We are already checking the other one
            ChkDIFF.CheckState = CheckState.Checked
        End If


    End Sub

    Private Sub ChkDIFF_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkDIFF.CheckedChanged
        ' CheckBox to select the difference of flux, always zoom the graph in zero 
        If ChkDIFF.CheckState = CheckState.Checked Then      ' Check one uncheck the other
            ChkRAW.CheckState = CheckState.Unchecked            'Uncheck the other cklbox

            Chart1.Series(0).Points.Clear()        'Clear the chart
            Chart1.Series(0).Points.AddY(DIFF)       'Plot the difference data ...

            For i = 0 To FLUXdata.Length - 1
                FLUXdata(i) = DIFF                   'Fill the array FLUXdata with the difference data
            Next
        Else
            'We are already checking the other one
            ChkRAW.CheckState = CheckState.Checked
        End If


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        LabRTC.Text = "Sync to PC time " & Format(Now, "dd/MM/yy") & ", " & Format(Now, "HH:mm:ss")
    End Sub
End Class
