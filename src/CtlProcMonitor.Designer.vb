Partial Class CtlProcMonitor
    Inherits System.Windows.Forms.UserControl

    'CtlProcMonitor overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblVMemory As System.Windows.Forms.Label
    Friend WithEvents lblMemory As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblCpuTime As System.Windows.Forms.Label
    Friend WithEvents lblProc As System.Windows.Forms.Label
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents chkRestart As System.Windows.Forms.CheckBox
    Friend WithEvents chkResponding As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents trkPriority As System.Windows.Forms.TrackBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblCrashedCount As System.Windows.Forms.Label
    Friend WithEvents lblThreads As System.Windows.Forms.Label
    Friend WithEvents ttInfo As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblVMemory = New System.Windows.Forms.Label()
        Me.lblMemory = New System.Windows.Forms.Label()
        Me.lblCpuTime = New System.Windows.Forms.Label()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.lblThreads = New System.Windows.Forms.Label()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.lblProc = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkRestart = New System.Windows.Forms.CheckBox()
        Me.ttInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkResponding = New System.Windows.Forms.CheckBox()
        Me.trkPriority = New System.Windows.Forms.TrackBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblCrashedCount = New System.Windows.Forms.Label()
        CType(Me.trkPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVMemory
        '
        Me.lblVMemory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVMemory.Location = New System.Drawing.Point(99, 48)
        Me.lblVMemory.Name = "lblVMemory"
        Me.lblVMemory.Size = New System.Drawing.Size(117, 18)
        Me.lblVMemory.TabIndex = 4
        Me.lblVMemory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMemory
        '
        Me.lblMemory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMemory.Location = New System.Drawing.Point(99, 27)
        Me.lblMemory.Name = "lblMemory"
        Me.lblMemory.Size = New System.Drawing.Size(117, 18)
        Me.lblMemory.TabIndex = 4
        Me.lblMemory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCpuTime
        '
        Me.lblCpuTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCpuTime.Location = New System.Drawing.Point(99, 69)
        Me.lblCpuTime.Name = "lblCpuTime"
        Me.lblCpuTime.Size = New System.Drawing.Size(117, 18)
        Me.lblCpuTime.TabIndex = 4
        Me.lblCpuTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdStart
        '
        Me.cmdStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStart.Location = New System.Drawing.Point(6, 111)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(57, 21)
        Me.cmdStart.TabIndex = 1
        Me.cmdStart.Text = "Start"
        '
        'lblThreads
        '
        Me.lblThreads.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblThreads.Location = New System.Drawing.Point(99, 90)
        Me.lblThreads.Name = "lblThreads"
        Me.lblThreads.Size = New System.Drawing.Size(117, 18)
        Me.lblThreads.TabIndex = 4
        Me.lblThreads.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdStop
        '
        Me.cmdStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStop.Location = New System.Drawing.Point(66, 111)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(57, 21)
        Me.cmdStop.TabIndex = 2
        Me.cmdStop.Text = "Stop"
        '
        'lblProc
        '
        Me.lblProc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblProc.ForeColor = System.Drawing.Color.Black
        Me.lblProc.Location = New System.Drawing.Point(99, 6)
        Me.lblProc.Name = "lblProc"
        Me.lblProc.Size = New System.Drawing.Size(117, 18)
        Me.lblProc.TabIndex = 5
        Me.lblProc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttInfo.SetToolTip(Me.lblProc, "No Command Arguments")
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(42, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 18)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Memory:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 18)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Virtual Memory:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(9, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 18)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "CPU:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(30, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Threads:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkRestart
        '
        Me.chkRestart.ForeColor = System.Drawing.Color.White
        Me.chkRestart.Location = New System.Drawing.Point(6, 141)
        Me.chkRestart.Name = "chkRestart"
        Me.chkRestart.Size = New System.Drawing.Size(123, 18)
        Me.chkRestart.TabIndex = 10
        Me.chkRestart.Text = "Restart on Crash"
        Me.ttInfo.SetToolTip(Me.chkRestart, "Processes that started after this will be restarted too")
        '
        'chkResponding
        '
        Me.chkResponding.ForeColor = System.Drawing.Color.White
        Me.chkResponding.Location = New System.Drawing.Point(6, 162)
        Me.chkResponding.Name = "chkResponding"
        Me.chkResponding.Size = New System.Drawing.Size(150, 18)
        Me.chkResponding.TabIndex = 10
        Me.chkResponding.Text = "Restart if no Responding"
        Me.ttInfo.SetToolTip(Me.chkResponding, "If Proccess stops responding it will be killed, Processes that started after thi" & _
                "s will be restarted too")
        '
        'trkPriority
        '
        Me.trkPriority.Location = New System.Drawing.Point(219, 27)
        Me.trkPriority.Maximum = 4
        Me.trkPriority.Minimum = 1
        Me.trkPriority.Name = "trkPriority"
        Me.trkPriority.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trkPriority.Size = New System.Drawing.Size(42, 81)
        Me.trkPriority.TabIndex = 11
        Me.trkPriority.Value = 2
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(264, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 18)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Idle"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(264, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 18)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Normal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(264, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 18)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "High"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(264, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 18)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "RT"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(222, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 18)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Priority"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(192, 111)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 18)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Crashes:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCrashedCount
        '
        Me.lblCrashedCount.ForeColor = System.Drawing.Color.White
        Me.lblCrashedCount.Location = New System.Drawing.Point(264, 111)
        Me.lblCrashedCount.Name = "lblCrashedCount"
        Me.lblCrashedCount.Size = New System.Drawing.Size(45, 18)
        Me.lblCrashedCount.TabIndex = 12
        Me.lblCrashedCount.Text = "0"
        Me.lblCrashedCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CtlProcMonitor
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.trkPriority, Me.chkRestart, Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.lblProc, Me.cmdStart, Me.lblVMemory, Me.lblMemory, Me.lblCpuTime, Me.lblThreads, Me.cmdStop, Me.chkResponding, Me.Label6, Me.Label7, Me.Label8, Me.Label9, Me.Label10, Me.lblCrashedCount})
        Me.Name = "CtlProcMonitor"
        Me.Size = New System.Drawing.Size(315, 189)
        CType(Me.trkPriority, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
