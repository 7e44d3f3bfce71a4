Option Explicit On
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbbCOMPorts = New System.Windows.Forms.ComboBox()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.btnDisconnect = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnStartCapture = New System.Windows.Forms.Button()
        Me.btnStopCapture = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChkLPDI = New System.Windows.Forms.CheckBox()
        Me.ChkLPEN = New System.Windows.Forms.CheckBox()
        Me.DELSECS = New System.Windows.Forms.TextBox()
        Me.STABSECS = New System.Windows.Forms.TextBox()
        Me.LabDebug = New System.Windows.Forms.Label()
        Me.THRESHOLD = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DELMINS = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DELHRS = New System.Windows.Forms.TextBox()
        Me.LabStatus = New System.Windows.Forms.Label()
        Me.LabRTC = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.STABMINS = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.STABHRS = New System.Windows.Forms.TextBox()
        Me.btnSetL = New System.Windows.Forms.Button()
        Me.btnUnload = New System.Windows.Forms.Button()
        Me.btnErase = New System.Windows.Forms.Button()
        Me.btnSetP = New System.Windows.Forms.Button()
        Me.btnSetD = New System.Windows.Forms.Button()
        Me.btnSetB = New System.Windows.Forms.Button()
        Me.btnSetDT = New System.Windows.Forms.Button()
        Me.btnStatus = New System.Windows.Forms.Button()
        Me.LabGraphics = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChkDIFF = New System.Windows.Forms.CheckBox()
        Me.ChkRAW = New System.Windows.Forms.CheckBox()
        Me.DATA1 = New System.Windows.Forms.TextBox()
        Me.textdatareceived = New System.Windows.Forms.RichTextBox()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Available COM Ports:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbbCOMPorts
        '
        Me.cbbCOMPorts.FormattingEnabled = True
        Me.cbbCOMPorts.Location = New System.Drawing.Point(183, 19)
        Me.cbbCOMPorts.Name = "cbbCOMPorts"
        Me.cbbCOMPorts.Size = New System.Drawing.Size(140, 21)
        Me.cbbCOMPorts.TabIndex = 1
        Me.cbbCOMPorts.TabStop = False
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(17, 46)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(140, 25)
        Me.btnConnect.TabIndex = 2
        Me.btnConnect.TabStop = False
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'btnDisconnect
        '
        Me.btnDisconnect.Location = New System.Drawing.Point(183, 46)
        Me.btnDisconnect.Name = "btnDisconnect"
        Me.btnDisconnect.Size = New System.Drawing.Size(140, 25)
        Me.btnDisconnect.TabIndex = 3
        Me.btnDisconnect.Text = "Disconnect"
        Me.btnDisconnect.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Location = New System.Drawing.Point(17, 80)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(306, 20)
        Me.lblMessage.TabIndex = 4
        Me.lblMessage.Text = "Disconnected. Please select COM Port and press Connect"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnStartCapture
        '
        Me.btnStartCapture.Location = New System.Drawing.Point(161, 205)
        Me.btnStartCapture.Name = "btnStartCapture"
        Me.btnStartCapture.Size = New System.Drawing.Size(96, 25)
        Me.btnStartCapture.TabIndex = 21
        Me.btnStartCapture.Text = "Start Capture"
        Me.btnStartCapture.UseVisualStyleBackColor = True
        '
        'btnStopCapture
        '
        Me.btnStopCapture.Location = New System.Drawing.Point(263, 205)
        Me.btnStopCapture.Name = "btnStopCapture"
        Me.btnStopCapture.Size = New System.Drawing.Size(97, 25)
        Me.btnStopCapture.TabIndex = 22
        Me.btnStopCapture.Text = "Stop Capture"
        Me.btnStopCapture.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkLPDI)
        Me.GroupBox1.Controls.Add(Me.ChkLPEN)
        Me.GroupBox1.Controls.Add(Me.DELSECS)
        Me.GroupBox1.Controls.Add(Me.STABSECS)
        Me.GroupBox1.Controls.Add(Me.LabDebug)
        Me.GroupBox1.Controls.Add(Me.THRESHOLD)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.DELMINS)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.DELHRS)
        Me.GroupBox1.Controls.Add(Me.LabStatus)
        Me.GroupBox1.Controls.Add(Me.LabRTC)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.STABMINS)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.STABHRS)
        Me.GroupBox1.Controls.Add(Me.btnSetL)
        Me.GroupBox1.Controls.Add(Me.btnUnload)
        Me.GroupBox1.Controls.Add(Me.btnStopCapture)
        Me.GroupBox1.Controls.Add(Me.btnErase)
        Me.GroupBox1.Controls.Add(Me.btnStartCapture)
        Me.GroupBox1.Controls.Add(Me.btnSetP)
        Me.GroupBox1.Controls.Add(Me.btnSetD)
        Me.GroupBox1.Controls.Add(Me.btnSetB)
        Me.GroupBox1.Controls.Add(Me.btnSetDT)
        Me.GroupBox1.Controls.Add(Me.btnStatus)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 225)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(374, 277)
        Me.GroupBox1.TabIndex = 43
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Controls"
        '
        'ChkLPDI
        '
        Me.ChkLPDI.AutoSize = True
        Me.ChkLPDI.Location = New System.Drawing.Point(236, 150)
        Me.ChkLPDI.Name = "ChkLPDI"
        Me.ChkLPDI.Size = New System.Drawing.Size(69, 17)
        Me.ChkLPDI.TabIndex = 79
        Me.ChkLPDI.Text = "Standard"
        Me.ChkLPDI.UseVisualStyleBackColor = True
        '
        'ChkLPEN
        '
        Me.ChkLPEN.AutoSize = True
        Me.ChkLPEN.Location = New System.Drawing.Point(165, 150)
        Me.ChkLPEN.Name = "ChkLPEN"
        Me.ChkLPEN.Size = New System.Drawing.Size(46, 17)
        Me.ChkLPEN.TabIndex = 78
        Me.ChkLPEN.Text = "Low"
        Me.ChkLPEN.UseVisualStyleBackColor = True
        '
        'DELSECS
        '
        Me.DELSECS.Location = New System.Drawing.Point(233, 115)
        Me.DELSECS.MaxLength = 2
        Me.DELSECS.Name = "DELSECS"
        Me.DELSECS.Size = New System.Drawing.Size(24, 20)
        Me.DELSECS.TabIndex = 13
        Me.DELSECS.Text = "SS"
        Me.DELSECS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'STABSECS
        '
        Me.STABSECS.Location = New System.Drawing.Point(233, 84)
        Me.STABSECS.MaxLength = 2
        Me.STABSECS.Name = "STABSECS"
        Me.STABSECS.Size = New System.Drawing.Size(24, 20)
        Me.STABSECS.TabIndex = 9
        Me.STABSECS.Text = "SS"
        Me.STABSECS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabDebug
        '
        Me.LabDebug.AutoSize = True
        Me.LabDebug.Location = New System.Drawing.Point(261, 118)
        Me.LabDebug.Name = "LabDebug"
        Me.LabDebug.Size = New System.Drawing.Size(90, 13)
        Me.LabDebug.TabIndex = 75
        Me.LabDebug.Text = "00:00:00 - Debug"
        '
        'THRESHOLD
        '
        Me.THRESHOLD.Location = New System.Drawing.Point(165, 177)
        Me.THRESHOLD.MaxLength = 3
        Me.THRESHOLD.Name = "THRESHOLD"
        Me.THRESHOLD.Size = New System.Drawing.Size(24, 20)
        Me.THRESHOLD.TabIndex = 19
        Me.THRESHOLD.Text = "LLL"
        Me.THRESHOLD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(223, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(10, 13)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = ":"
        '
        'DELMINS
        '
        Me.DELMINS.Location = New System.Drawing.Point(199, 115)
        Me.DELMINS.MaxLength = 2
        Me.DELMINS.Name = "DELMINS"
        Me.DELMINS.Size = New System.Drawing.Size(24, 20)
        Me.DELMINS.TabIndex = 12
        Me.DELMINS.Text = "MM"
        Me.DELMINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(189, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(10, 13)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = ":"
        '
        'DELHRS
        '
        Me.DELHRS.Location = New System.Drawing.Point(165, 115)
        Me.DELHRS.MaxLength = 2
        Me.DELHRS.Name = "DELHRS"
        Me.DELHRS.Size = New System.Drawing.Size(24, 20)
        Me.DELHRS.TabIndex = 11
        Me.DELHRS.Text = "HH"
        Me.DELHRS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabStatus
        '
        Me.LabStatus.AutoSize = True
        Me.LabStatus.Location = New System.Drawing.Point(161, 25)
        Me.LabStatus.Name = "LabStatus"
        Me.LabStatus.Size = New System.Drawing.Size(72, 13)
        Me.LabStatus.TabIndex = 62
        Me.LabStatus.Text = "System status"
        '
        'LabRTC
        '
        Me.LabRTC.AutoSize = True
        Me.LabRTC.Location = New System.Drawing.Point(161, 56)
        Me.LabRTC.Name = "LabRTC"
        Me.LabRTC.Size = New System.Drawing.Size(183, 13)
        Me.LabRTC.TabIndex = 61
        Me.LabRTC.Text = "Sync to PC time dd/mm/yy, hh:mm:ss"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(223, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 13)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = ":"
        '
        'STABMINS
        '
        Me.STABMINS.Location = New System.Drawing.Point(199, 84)
        Me.STABMINS.MaxLength = 2
        Me.STABMINS.Name = "STABMINS"
        Me.STABMINS.Size = New System.Drawing.Size(24, 20)
        Me.STABMINS.TabIndex = 8
        Me.STABMINS.Text = "MM"
        Me.STABMINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(189, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 13)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = ":"
        '
        'STABHRS
        '
        Me.STABHRS.Location = New System.Drawing.Point(165, 84)
        Me.STABHRS.MaxLength = 2
        Me.STABHRS.Name = "STABHRS"
        Me.STABHRS.Size = New System.Drawing.Size(24, 20)
        Me.STABHRS.TabIndex = 7
        Me.STABHRS.Text = "HH"
        Me.STABHRS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSetL
        '
        Me.btnSetL.Location = New System.Drawing.Point(15, 174)
        Me.btnSetL.Name = "btnSetL"
        Me.btnSetL.Size = New System.Drawing.Size(140, 25)
        Me.btnSetL.TabIndex = 18
        Me.btnSetL.Text = "Set Thresho (L) d"
        Me.btnSetL.UseVisualStyleBackColor = True
        '
        'btnUnload
        '
        Me.btnUnload.Location = New System.Drawing.Point(15, 205)
        Me.btnUnload.Name = "btnUnload"
        Me.btnUnload.Size = New System.Drawing.Size(140, 25)
        Me.btnUnload.TabIndex = 20
        Me.btnUnload.Text = "(U) nload Log"
        Me.btnUnload.UseVisualStyleBackColor = True
        '
        'btnErase
        '
        Me.btnErase.Location = New System.Drawing.Point(15, 236)
        Me.btnErase.Name = "btnErase"
        Me.btnErase.Size = New System.Drawing.Size(140, 25)
        Me.btnErase.TabIndex = 23
        Me.btnErase.Text = "(E) rase Log"
        Me.btnErase.UseVisualStyleBackColor = True
        '
        'btnSetP
        '
        Me.btnSetP.Location = New System.Drawing.Point(15, 143)
        Me.btnSetP.Name = "btnSetP"
        Me.btnSetP.Size = New System.Drawing.Size(140, 25)
        Me.btnSetP.TabIndex = 14
        Me.btnSetP.Text = "Set (P) ower Mode"
        Me.btnSetP.UseVisualStyleBackColor = True
        '
        'btnSetD
        '
        Me.btnSetD.Location = New System.Drawing.Point(15, 112)
        Me.btnSetD.Name = "btnSetD"
        Me.btnSetD.Size = New System.Drawing.Size(140, 25)
        Me.btnSetD.TabIndex = 10
        Me.btnSetD.Text = "Set (D) etection Delay"
        Me.btnSetD.UseVisualStyleBackColor = True
        '
        'btnSetB
        '
        Me.btnSetB.Location = New System.Drawing.Point(15, 81)
        Me.btnSetB.Name = "btnSetB"
        Me.btnSetB.Size = New System.Drawing.Size(140, 25)
        Me.btnSetB.TabIndex = 6
        Me.btnSetB.Text = "Set Sta (B) ilisation Delay"
        Me.btnSetB.UseVisualStyleBackColor = True
        '
        'btnSetDT
        '
        Me.btnSetDT.Location = New System.Drawing.Point(15, 50)
        Me.btnSetDT.Name = "btnSetDT"
        Me.btnSetDT.Size = New System.Drawing.Size(140, 25)
        Me.btnSetDT.TabIndex = 5
        Me.btnSetDT.Text = "Set Date and (T) ime"
        Me.btnSetDT.UseVisualStyleBackColor = True
        '
        'btnStatus
        '
        Me.btnStatus.Location = New System.Drawing.Point(15, 19)
        Me.btnStatus.Name = "btnStatus"
        Me.btnStatus.Size = New System.Drawing.Size(140, 25)
        Me.btnStatus.TabIndex = 4
        Me.btnStatus.Text = "Show (S) tatus"
        Me.btnStatus.UseVisualStyleBackColor = True
        '
        'LabGraphics
        '
        Me.LabGraphics.AutoSize = True
        Me.LabGraphics.Location = New System.Drawing.Point(243, 213)
        Me.LabGraphics.Name = "LabGraphics"
        Me.LabGraphics.Size = New System.Drawing.Size(49, 13)
        Me.LabGraphics.TabIndex = 77
        Me.LabGraphics.Text = "Graphics"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChkDIFF)
        Me.GroupBox2.Controls.Add(Me.ChkRAW)
        Me.GroupBox2.Controls.Add(Me.DATA1)
        Me.GroupBox2.Controls.Add(Me.LabGraphics)
        Me.GroupBox2.Controls.Add(Me.textdatareceived)
        Me.GroupBox2.Controls.Add(Me.btnPlay)
        Me.GroupBox2.Controls.Add(Me.Chart1)
        Me.GroupBox2.Location = New System.Drawing.Point(399, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(340, 494)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Data"
        '
        'ChkDIFF
        '
        Me.ChkDIFF.AutoSize = True
        Me.ChkDIFF.Location = New System.Drawing.Point(118, 212)
        Me.ChkDIFF.Name = "ChkDIFF"
        Me.ChkDIFF.Size = New System.Drawing.Size(75, 17)
        Me.ChkDIFF.TabIndex = 85
        Me.ChkDIFF.Text = "Difference"
        Me.ChkDIFF.UseVisualStyleBackColor = True
        '
        'ChkRAW
        '
        Me.ChkRAW.AutoSize = True
        Me.ChkRAW.Location = New System.Drawing.Point(21, 212)
        Me.ChkRAW.Name = "ChkRAW"
        Me.ChkRAW.Size = New System.Drawing.Size(70, 17)
        Me.ChkRAW.TabIndex = 80
        Me.ChkRAW.Text = "Raw Flux"
        Me.ChkRAW.UseVisualStyleBackColor = True
        '
        'DATA1
        '
        Me.DATA1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DATA1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DATA1.Location = New System.Drawing.Point(21, 177)
        Me.DATA1.MaxLength = 2
        Me.DATA1.Multiline = True
        Me.DATA1.Name = "DATA1"
        Me.DATA1.Size = New System.Drawing.Size(280, 20)
        Me.DATA1.TabIndex = 83
        Me.DATA1.TabStop = False
        Me.DATA1.Text = "00000 00000 00000"
        '
        'textdatareceived
        '
        Me.textdatareceived.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textdatareceived.Location = New System.Drawing.Point(17, 15)
        Me.textdatareceived.Name = "textdatareceived"
        Me.textdatareceived.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.textdatareceived.Size = New System.Drawing.Size(306, 184)
        Me.textdatareceived.TabIndex = 0
        Me.textdatareceived.TabStop = False
        Me.textdatareceived.Text = ""
        Me.textdatareceived.WordWrap = False
        '
        'Chart1
        '
        Me.Chart1.BackColor = System.Drawing.Color.Transparent
        Me.Chart1.BackSecondaryColor = System.Drawing.Color.Transparent
        Me.Chart1.BorderlineColor = System.Drawing.Color.Transparent
        Me.Chart1.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea1.AxisX.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[True]
        ChartArea1.AxisX.LabelAutoFitMaxFontSize = 8
        ChartArea1.AxisX.LabelStyle.Enabled = False
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.DarkGray
        ChartArea1.AxisX.MajorTickMark.Enabled = False
        ChartArea1.AxisX.MajorTickMark.LineColor = System.Drawing.Color.DarkGray
        ChartArea1.AxisX2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[True]
        ChartArea1.AxisX2.MajorGrid.Enabled = False
        ChartArea1.AxisX2.MajorTickMark.Enabled = False
        ChartArea1.AxisY.IsLabelAutoFit = False
        ChartArea1.AxisY.IsStartedFromZero = False
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.DarkGray
        ChartArea1.AxisY2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[True]
        ChartArea1.AxisY2.IsStartedFromZero = False
        ChartArea1.AxisY2.LabelStyle.Enabled = False
        ChartArea1.AxisY2.MajorGrid.Enabled = False
        ChartArea1.AxisY2.MajorTickMark.Enabled = False
        ChartArea1.InnerPlotPosition.Auto = False
        ChartArea1.InnerPlotPosition.Height = 93!
        ChartArea1.InnerPlotPosition.Width = 92!
        ChartArea1.InnerPlotPosition.X = 7!
        ChartArea1.InnerPlotPosition.Y = 4!
        ChartArea1.Name = "ChartArea1"
        ChartArea1.Position.Auto = False
        ChartArea1.Position.Height = 99!
        ChartArea1.Position.Width = 95!
        ChartArea1.Position.X = 4!
        ChartArea1.Position.Y = 1!
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.Location = New System.Drawing.Point(0, 228)
        Me.Chart1.Name = "Chart1"
        Series1.BorderWidth = 2
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Color = System.Drawing.Color.Red
        Series1.Name = "DIFFdata"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Size = New System.Drawing.Size(330, 260)
        Me.Chart1.TabIndex = 84
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnDisconnect)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.btnConnect)
        Me.GroupBox3.Controls.Add(Me.cbbCOMPorts)
        Me.GroupBox3.Controls.Add(Me.lblMessage)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 104)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(374, 115)
        Me.GroupBox3.TabIndex = 43
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Connection"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(44, Byte), Integer))
        Me.PictureBox2.BackgroundImage = My.Resources.Resources.IK_trax_logo_liggende_rgb_white
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox2.Location = New System.Drawing.Point(15, 18)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(368, 77)
        Me.PictureBox2.TabIndex = 45
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(11, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(44, Byte), Integer))
        Me.PictureBox1.Location = New System.Drawing.Point(12, 15)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(374, 83)
        Me.PictureBox1.TabIndex = 44
        Me.PictureBox1.TabStop = False
        '
        'btnPlay
        '
        Me.btnPlay.Image = My.Resources.Resources.PLAY
        Me.btnPlay.Location = New System.Drawing.Point(298, 207)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(25, 25)
        Me.btnPlay.TabIndex = 47
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(751, 515)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "See Form1Header"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbbCOMPorts As System.Windows.Forms.ComboBox
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnDisconnect As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnStartCapture As System.Windows.Forms.Button
    Friend WithEvents btnStopCapture As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents btnStatus As System.Windows.Forms.Button
    Friend WithEvents btnUnload As System.Windows.Forms.Button
    Friend WithEvents btnErase As System.Windows.Forms.Button
    Friend WithEvents btnSetP As System.Windows.Forms.Button
    Friend WithEvents btnSetD As System.Windows.Forms.Button
    Friend WithEvents btnSetB As System.Windows.Forms.Button
    Friend WithEvents btnSetDT As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents STABMINS As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents STABHRS As System.Windows.Forms.TextBox
    Friend WithEvents btnSetL As System.Windows.Forms.Button
    Friend WithEvents LabStatus As System.Windows.Forms.Label
    Friend WithEvents LabRTC As System.Windows.Forms.Label
    Friend WithEvents textdatareceived As System.Windows.Forms.RichTextBox
    Friend WithEvents LabDebug As System.Windows.Forms.Label
    Friend WithEvents THRESHOLD As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DELMINS As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DELHRS As System.Windows.Forms.TextBox
    Friend WithEvents DELSECS As System.Windows.Forms.TextBox
    Friend WithEvents STABSECS As System.Windows.Forms.TextBox
    Friend WithEvents DATA1 As System.Windows.Forms.TextBox
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents LabGraphics As System.Windows.Forms.Label
    Friend WithEvents ChkLPDI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkLPEN As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDIFF As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRAW As System.Windows.Forms.CheckBox
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

End Class
