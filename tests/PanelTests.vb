' One panel, driven as the window drives it, watching a stand-in.
Public Class PanelTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it after, so every test starts and
    ''' ends with none of the named servers running.
    ''' </summary>
    Public Sub New()
        KillAll()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        KillAll()
    End Sub

    Private Function NewPanel(ByVal Name As String, Optional ByVal Delay As Long = 0) As CtlProcMonitor
        Dim Panel As New CtlProcMonitor
        Panel.SetStartUpDelay(Delay)
        Panel.SetProcess(Path.Combine(StubDir, Name))
        Return Panel
    End Function

    Private Sub Click(ByVal Panel As CtlProcMonitor, ByVal Name As String)
        ' Looks the button up by its control name, so PerformClick runs the same handler a user's
        ' click does.
        CType(Panel.Controls(Name), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub StartTakesTheRunningOneAndStopKeepsItDownUncounted()
        Dim Panel As CtlProcMonitor = NewPanel("LoginServer")
        Click(Panel, "cmdStart")
        Dim Pid As Integer = PidOf("LoginServer")
        Assert.True(Pid > 0)
        ' A second Start must not launch another copy; with two running, PidOf would return 0
        ' instead of Pid.
        Click(Panel, "cmdStart")
        Assert.Equal(Pid, PidOf("LoginServer"))

        Click(Panel, "cmdStop")
        ' The same two refreshes that count a crash in the next test must count none after a Stop
        ' and request no restart.
        Panel.DoRefresh()
        Panel.DoRefresh()
        Assert.Empty(Process.GetProcessesByName("LoginServer"))
        Assert.Equal(0, Panel.GetCrashedCount())
        Assert.False(Panel.GetHasToRestart())
    End Sub

    <Fact>
    Public Sub AnExitCountsOneCrashAndAsksForRestartOnlyWithRestartOnCrash()
        Dim Login As CtlProcMonitor = NewPanel("LoginServer")
        Dim Game As CtlProcMonitor = NewPanel("GameServer")
        Login.SetRestartOnCrash(True)
        For Each Panel As CtlProcMonitor In {Login, Game}
            ' Argument 1 makes each process exit with code 1 after one second.
            Panel.SetArguments("1")
            Panel.StartProc()
        Next
        Assert.True(WaitFor(Function() Process.GetProcessesByName("LoginServer").Length + Process.GetProcessesByName("GameServer").Length = 0, 10))
        For Each Panel As CtlProcMonitor In {Login, Game}
            Panel.DoRefresh()
            Panel.DoRefresh()
            Assert.Equal(1, Panel.GetCrashedCount())
        Next
        ' Both exits were counted as crashes, but only the panel with RestartOnCrash set asks to
        ' be restarted.
        Assert.True(Login.GetHasToRestart())
        Assert.False(Game.GetHasToRestart())
    End Sub

    <Fact>
    Public Sub StatsShowARunningProcessInGreenAndAGoneOneInRed()
        Dim Panel As CtlProcMonitor = NewPanel("LoginServer")
        Panel.StartProc()
        ' One refresh reads memory and thread count from the live process and colours the panel
        ' green.
        Panel.DoRefresh()
        Assert.True(CLng(Panel.Controls("lblMemory").Text) > 0)
        Assert.True(CLng(Panel.Controls("lblThreads").Text) > 0)
        Assert.Equal(Color.DarkGreen, Panel.BackColor)

        Panel.DoKill()
        ' After DoKill the refresh finds no process, zeroes both labels and turns the panel red.
        Panel.DoRefresh()
        Assert.Equal("0", Panel.Controls("lblMemory").Text)
        Assert.Equal("0", Panel.Controls("lblThreads").Text)
        Assert.Equal(Color.DarkRed, Panel.BackColor)
    End Sub

    <Fact>
    Public Sub StartGivesTheProcessTheStoredPriority()
        Dim Panel As CtlProcMonitor = NewPanel("LoginServer")
        Panel.SetPriority(3)
        Panel.StartProc()
        ' Stored priority 3 becomes High on the process as StartProc launches it.
        Assert.Equal(ProcessPriorityClass.High, Process.GetProcessesByName("LoginServer")(0).PriorityClass)

        ' A class between the trackbar's steps, set from outside, shows on the next step away from
        ' Normal.
        Process.GetProcessesByName("LoginServer")(0).PriorityClass = ProcessPriorityClass.BelowNormal
        Panel.DoRefresh()
        ' The step it lands on is trackbar value 1.
        Assert.Equal(1, CType(Panel.Controls("trkPriority"), TrackBar).Value)
    End Sub

    <Fact>
    Public Sub TheTenthCheckOfAHungProcessKillsItAndAsksForRestart()
        ' Under Mono every process reads as not responding.
        Dim Panel As CtlProcMonitor = NewPanel("LoginServer")
        Panel.SetRestartIfNoResponding(True)
        Panel.StartProc()
        ' Nine hung checks leave the process running with no restart requested; the tenth reaches
        ' the limit, kills it and sets the restart flag.
        For i As Integer = 1 To 9
            Panel.DoRefresh()
        Next
        Assert.True(PidOf("LoginServer") > 0)
        Assert.False(Panel.GetHasToRestart())
        Panel.DoRefresh()
        Assert.Empty(Process.GetProcessesByName("LoginServer"))
        Assert.True(Panel.GetHasToRestart())
    End Sub

    <Fact>
    Public Sub StartupDelayWaitsAsItsSignSays()
        ' -2 expects a fixed wait of 2 to 3 seconds, 0 a start within 0.9 seconds, and 1 at least
        ' one second with up to 5 allowed.
        For Each Delay As Long In {-2, 0, 1}
            Dim Panel As CtlProcMonitor = NewPanel("LoginServer", Delay)
            Dim Watch As Stopwatch = Stopwatch.StartNew()
            Panel.StartProc()
            Dim Seconds As Double = Watch.Elapsed.TotalSeconds
            If Delay < 0 Then Assert.InRange(Seconds, 2, 3)
            If Delay = 0 Then Assert.InRange(Seconds, 0, 0.9)
            ' A stand-in's memory holds still, so two samples a second apart match.
            If Delay > 0 Then Assert.InRange(Seconds, 1, 5)
            ' Killing each process before the next round keeps one LoginServer at a time for the
            ' lookup.
            Panel.DoKill()
        Next

        ' A script runs under its shell's name, so the lookup by its own name finds nothing: the
        ' start leaves the panel without a process and does not wait for the script to end.
        Dim Script As String = Path.Combine(Path.GetTempPath(), "Launcher.sh")
        File.WriteAllText(Script, "#!/bin/sh" & vbLf & "sleep 5" & vbLf)
        ' WaitForExit ensures the script is executable before the panel starts it.
        Process.Start("chmod", "+x " & Script).WaitForExit()
        ' Script is a full path, which Path.Combine in NewPanel keeps as it is.
        Dim Launcher As CtlProcMonitor = NewPanel(Script, 1)
        Dim Started As Stopwatch = Stopwatch.StartNew()
        Launcher.StartProc()
        ' The script sleeps 5 seconds, so finishing within 3 shows the start did not wait for it
        ' even with delay 1.
        Assert.InRange(Started.Elapsed.TotalSeconds, 0, 3)
        Assert.False(Launcher.Valid())
        File.Delete(Script)
    End Sub

End Class
