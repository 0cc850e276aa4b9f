Imports System.IO
Imports System.Threading

Public Class CtlProcMonitor

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    Private m_Proc As System.Diagnostics.Process = Nothing
    Private m_ProcSInfo As System.Diagnostics.ProcessStartInfo = Nothing
    Private m_FI As System.IO.FileInfo = Nothing
    Private Perf As PerformanceCounter

    Private m_ProcName As String
    Private m_Filename As String
    Private m_bHasToRestart As Boolean
    Private m_bLoaded As Boolean

    Private m_CrashedCount As Long
    Private m_KilledCount As Long
    Private m_CheckResponding As Long
    Private m_StartUpDelay As Long = 10
    Private m_ProcessAffinity As Long = 0
    Private m_ProcessPriority As Long = 2
    Private m_WorkingDir As String
    Private m_Arguments As String
    Private m_AutokillSeconds As Long = 0
    Private m_StartupCommands As String

    Public Sub SetProcess(ByVal Filename As String)
        m_FI = New System.IO.FileInfo(Filename)

        ' A missing file leaves the previous target unchanged.
        If m_FI.Exists Then
            m_Filename = Filename
            Dim len As Long = m_FI.Extension.Length
            If Not len <= 0 Then
                ' GetProcessesByName expects the name without its extension, for example "server"
                ' for "server.exe".
                m_ProcName = m_FI.Name.Substring(0, CInt(m_FI.Name.Length - len))
            Else
                m_ProcName = m_FI.Name
            End If
            lblProc.Text = m_ProcName
            CheckProc()
        End If
    End Sub
    Public Function Valid() As Boolean
        Return Not m_Proc Is Nothing
    End Function
    Private Sub CheckForCrash()
        CheckProc()
        If Me.Valid Then

            With m_Proc
                For Each pt As ProcessThread In .Threads
                    pt = Nothing
                Next
            End With
        End If
    End Sub
    Public Sub StartProc()
        CheckProc()
        If m_Proc Is Nothing AndAlso m_FI.Exists Then
            Dim OrigMemSize As Long
            Dim Waited As Integer = 0

            m_ProcSInfo = New ProcessStartInfo(m_FI.FullName)
            With m_ProcSInfo
                If m_WorkingDir = "" Then
                    .WorkingDirectory = m_FI.DirectoryName
                Else
                    .WorkingDirectory = m_WorkingDir
                End If
                If m_Arguments <> "" Then
                    .Arguments = m_Arguments
                End If
            End With
            m_Proc = Process.Start(m_ProcSInfo)
            ' Under Mono the new process takes its file's name only once it has exec'd: wait for it,
            ' for at most a second, as a program that runs under another name never takes it.
            Do Until m_Proc.HasExited OrElse Process.GetProcessesByName(m_ProcName).Length > 0 OrElse Waited = 100
                Thread.Sleep(10)
                Waited += 1
            Loop
            ' From here on m_Proc is whatever process the name lookup finds, not the handle
            ' returned by Process.Start, and Nothing when it finds none.
            CheckProc()
            With m_Proc
                If Valid() Then .PriorityClass = GetPriorityFromLong(m_ProcessPriority)

                ' A positive delay samples the working set every m_StartUpDelay seconds until two
                ' samples match or the process exits. With a delay of 10 and memory that grows for
                ' three samples and then holds, this waits about 40 seconds. A negative delay
                ' waits its absolute value once, and zero does not wait. All of this sleeps on the
                ' caller's thread, which is the UI thread when Start is clicked. A process that the
                ' lookup did not find is not waited for.
                Do
                    If m_StartUpDelay > 0 AndAlso Valid() Then
                        OrigMemSize = m_Proc.WorkingSet
                        Thread.Sleep(m_StartUpDelay * 1000)
                        m_Proc.Refresh()
                        If m_Proc.HasExited Then Exit Do
                        If Not OrigMemSize = m_Proc.WorkingSet Then
                            RefreshStats()
                        Else
                            Exit Do
                        End If
                    ElseIf m_StartUpDelay < 0 Then
                        Thread.Sleep(Math.Abs(m_StartUpDelay) * 1000)
                        Exit Do
                    Else
                        RefreshStats()
                        Exit Do
                    End If

                Loop
            End With
        End If
        'activatewnd support
        CheckProc()
        SendStartupCommands()
        SetHasToRestart(False)
    End Sub
    Public Sub SetStartupCommands(ByVal Args As String)
        m_StartupCommands = Args
    End Sub
    ''' <summary>
    ''' Brings the process window forward by its id and types m_StartupCommands in SendKeys syntax.
    ''' Any failure is ignored.
    ''' </summary>
    Public Sub SendStartupCommands()
        If Valid() = True Then
            Try
                AppActivate(m_Proc.Id)
                SendKeys.Flush()
                SendKeys.SendWait(m_StartupCommands)
                SendKeys.Flush()
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Clears m_Proc before the lookup, so Valid() is False whenever no process with m_ProcName is
    ''' running. When several are running, the first one returned is used.
    ''' </summary>
    Private Sub CheckProc()
        If Not m_Proc Is Nothing Then m_Proc.Dispose()
        m_Proc = Nothing
        m_bLoaded = False

        Dim pl As Process() = System.Diagnostics.Process.GetProcessesByName(m_ProcName)
        If pl.Length > 0 Then
            m_bLoaded = True

            m_Proc = pl(0)

            ttInfo.SetToolTip(lblProc, m_Proc.StartInfo.Arguments)

            ' An affinity of 0 leaves the process as it is. Any other value is a processor
            ' bitmask, for example 3 for the first two processors.
            If m_ProcessAffinity > 0 Then
                With m_Proc
                    .ProcessorAffinity = New System.IntPtr(m_ProcessAffinity)
                End With
            End If

            If Not Perf Is Nothing Then Perf.Dispose()
            Perf = New PerformanceCounter("Process", "% Processor Time", m_ProcName)
        End If
    End Sub
    Public Sub SetArguments(ByVal pArgs As String)
        m_Arguments = pArgs
    End Sub
    Public Sub SetWorkingDir(ByVal pDir As String)
        m_WorkingDir = pDir
    End Sub
    Public Function GetCrashedCount() As Long
        Return m_CrashedCount
    End Function
    Public Sub SetStartUpDelay(ByVal pSec As Long)
        m_StartUpDelay = pSec
    End Sub

    ''' <summary>
    ''' Reports a hang only on the tenth consecutive call that finds the process not responding,
    ''' then resets the count. An exited process counts as responding.
    ''' </summary>
    Private Function IsResponding() As Boolean
        If Valid() Then
            With m_Proc
                If .HasExited Then
                Else
                    If .Responding = False Then
                        m_CheckResponding += 1
                        If m_CheckResponding = 10 Then
                            m_CheckResponding = 0
                            Return False
                        End If
                    Else
                        m_CheckResponding = 0
                    End If
                End If
            End With
        End If
        Return True
    End Function

    ''' <summary>
    ''' An exit only counts a crash and sets the restart flag; the caller must read GetHasToRestart
    ''' and start the process. A process ended through DoKill is not counted, because DoKill's
    ''' CheckProc leaves m_Proc empty when no other process of that name is running. A hang found
    ''' with Restart if no Responding kills the process and sets the restart flag too.
    ''' </summary>
    Public Function DoRefresh()
        If Not m_Proc Is Nothing Then
            With m_Proc
                If .HasExited Then
                    m_CrashedCount += 1
                    CheckProc()
                    If chkRestart.Checked Then
                        m_bHasToRestart = True
                    End If
                    Exit Function
                Else
                    .Refresh()

                    If m_bLoaded And chkResponding.Checked Then
                        If Not IsResponding() Then
                            DoKill()
                            m_bHasToRestart = True
                            Exit Function
                        End If
                    End If
                    RefreshStats()
                End If
            End With
        Else
            RefreshStats()
            CheckProc()
        End If

        Call L2ProcMain.DoEvents()
    End Function
    Private Function RefreshStats()
        If Valid() = True Then

            Me.BackColor = Color.DarkGreen

            With m_Proc
                lblMemory.Text = .WorkingSet.ToString
                lblVMemory.Text = .PagedMemorySize.ToString
                ' The first NextValue on a new counter reads 0. Values can exceed 100 on machines
                ' with several processors.
                lblCpuTime.Text = CInt(Perf.NextValue()).ToString()
                lblThreads.Text = .Threads.Count.ToString()
                trkPriority.Value = CInt(Me.GetPriority)
            End With

        Else
            ' Red means no process is found and green means one is.
            Me.BackColor = Color.DarkRed
            lblMemory.Text = "0"
            lblVMemory.Text = "0"
            lblCpuTime.Text = "0"
            lblThreads.Text = "0"
        End If
        lblCrashedCount.Text = m_CrashedCount.ToString

        Me.Invalidate()

    End Function
    ''' <summary>
    ''' Returns 1 to 4 to match the trackbar's range: Below Normal shares Idle's 1 and Above Normal
    ''' High's 3. Without a process it returns the default 0.
    ''' </summary>
    Public Function GetPriority() As Long
        If Valid() = True Then


            Select Case m_Proc.PriorityClass
                Case ProcessPriorityClass.Idle, ProcessPriorityClass.BelowNormal
                    Return 1
                Case ProcessPriorityClass.Normal
                    Return 2
                Case ProcessPriorityClass.High, ProcessPriorityClass.AboveNormal
                    Return 3
                Case ProcessPriorityClass.RealTime
                    Return 4
            End Select

        End If
    End Function
    Public Function GetPriorityFromLong(ByVal pNum As Long) As System.Diagnostics.ProcessPriorityClass
        Select Case pNum
            Case 1
                Return ProcessPriorityClass.Idle
            Case 2
                Return ProcessPriorityClass.Normal
            Case 3
                Return ProcessPriorityClass.High
            Case 4
                Return ProcessPriorityClass.RealTime
        End Select

        ' Values outside 1 to 4 map to Normal.
        Return ProcessPriorityClass.Normal
    End Function
    Public Sub SetRestartOnCrash(ByVal pState As Boolean)
        chkRestart.Checked = pState
    End Sub
    Public Sub SetRestartIfNoResponding(ByVal pState As Boolean)
        chkResponding.Checked = pState
    End Sub
    ''' <summary>
    ''' The value is stored even when no process is running, and CheckProc applies it to each
    ''' process it finds.
    ''' </summary>
    Public Sub SetAffinity(ByVal pState As Long)
        If Valid() = True Then
            m_Proc.ProcessorAffinity = New System.IntPtr(pState)
        End If
        m_ProcessAffinity = pState
    End Sub
    Public Sub SetPriority(ByVal pState As Long)

        If Valid() = True Then
            Select Case pState
                Case 1
                    m_Proc.PriorityClass = ProcessPriorityClass.Idle
                Case 2
                    m_Proc.PriorityClass = ProcessPriorityClass.Normal
                Case 3
                    m_Proc.PriorityClass = ProcessPriorityClass.High
                Case 4
                    m_Proc.PriorityClass = ProcessPriorityClass.RealTime
            End Select
        End If
        m_ProcessPriority = pState
    End Sub
    Public Sub DoKill()

        If Valid() = True Then
            With m_Proc
                If .HasExited() = False Then
                    .Kill()
                    m_KilledCount += 1
                    ' Kill returns before the process has ended, so this waits before looking it
                    ' up again by name.
                    Thread.Sleep(1000)

                End If
                CheckProc()
            End With
        End If

    End Sub

    Public Function DoStart()
        CheckProc()
        StartProc()
    End Function

    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        SetHasToRestart(False)
        DoKill()
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        StartProc()
    End Sub
    Public Function GetHasToRestart()
        Return m_bHasToRestart
    End Function
    Public Sub SetHasToRestart(ByVal pState As Boolean)
        m_bHasToRestart = pState
    End Sub

    Private Sub trkPriority_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkPriority.Scroll
        SetPriority(trkPriority.Value)
    End Sub
    Private Sub txtSTR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CtlProcMonitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
