' The built program, run under Mono with its own ini, watching the stand-ins.
Public Class MonitorTests

    <Fact>
    Public Sub LoadStartsEachListedProcessWithItsFields()
        Dim Dir As String = Nothing
        ' Rows follow the header's field order: one server with dir and args set, a path that does
        ' not exist, and one with every field after the path empty.
        Dim Monitor As Process = StartMonitor(
            "// process;dir;args;commands;priority;affinity;restart;responding;delay" & vbLf & vbLf &
            "{stubs}/LoginServer;{dir};600;;;;;;0" & vbLf &
            "{dir}/NoSuchServer;;;;;;;;0" & vbLf &
            "{stubs}/GameServer;;;;;;;;" & vbLf, Dir)
        Try
            Assert.True(WaitFor(Function() PidOf("LoginServer") > 0 And PidOf("GameServer") > 0, 30))
            Dim Login As String = "/proc/" & PidOf("LoginServer")
            Dim Game As String = "/proc/" & PidOf("GameServer")
            ' /proc cmdline ends each argument with NUL, so the split gives the path, the args
            ' field 600, then an empty string.
            Assert.Equal({StubDir & "/LoginServer", "600", ""}, File.ReadAllText(Login & "/cmdline").Split(Chr(0)))
            Assert.True(File.Exists(Login & "/cwd/L2ProcMonitor.ini"))
            Assert.Equal({StubDir & "/GameServer", ""}, File.ReadAllText(Game & "/cmdline").Split(Chr(0)))
            ' An empty dir field runs the process from its executable's folder, where LoginServer
            ' sits, while LoginServer's set dir was used as given.
            Assert.True(File.Exists(Game & "/cwd/LoginServer"))
            Assert.False(Monitor.HasExited)
        Finally
            StopMonitor(Monitor, Dir)
        End Try
    End Sub

    <Fact>
    Public Sub CrashRestartsItAndEveryLaterProcessInOrder()
        Dim Dir As String = Nothing
        Dim Monitor As Process = StartMonitor(
            "{dir}/NpcServer;;;;;;;;0" & vbLf &
            "{stubs}/LoginServer;;5;;;;True;;0" & vbLf &
            "{stubs}/GameServer;;;;;;;;0" & vbLf, Dir)
        Try
            Assert.True(WaitFor(Function() PidOf("NpcServer") > 0 And PidOf("LoginServer") > 0 And PidOf("GameServer") > 0, 30))
            Dim Npc As Integer = PidOf("NpcServer")
            Dim Login As Integer = PidOf("LoginServer")
            Dim Game As Integer = PidOf("GameServer")
            ' LoginServer exits with code 1 after 5 seconds; each new pid must be neither 0, which
            ' PidOf gives for none or several, nor the old one.
            Assert.True(WaitFor(Function() Not {0, Login}.Contains(PidOf("LoginServer")) And Not {0, Game}.Contains(PidOf("GameServer")), 20))
            Assert.Equal(Npc, PidOf("NpcServer"))
            ' With pids rising per start, this checks that LoginServer was restarted before
            ' GameServer.
            Assert.True(PidOf("LoginServer") < PidOf("GameServer"))
        Finally
            StopMonitor(Monitor, Dir)
        End Try
    End Sub

End Class
