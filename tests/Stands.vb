' Helpers that start the stand-in servers and the built monitor, and kill all of them afterwards.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Stands

    ' The stand-ins' build folder, from tests/bin/Debug/net48.
    Public ReadOnly StubDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/bin/Debug/net10.0"))
    Public ReadOnly Names As String() = {"LoginServer", "GameServer", "NpcServer"}

    ''' <summary>Kills every stand-in and waits until even their zombies are reaped.</summary>
    Public Sub KillAll()
        For Each Name As String In Names
            For Each p As Process In Process.GetProcessesByName(Name)
                Try
                    p.Kill()
                Catch
                End Try
            Next
        Next
        WaitFor(Function() Names.All(Function(Name) Process.GetProcessesByName(Name).Length = 0), 10)
    End Sub

    ''' <summary>The id of the one running process of that name, or 0.</summary>
    Public Function PidOf(ByVal Name As String) As Integer
        Dim pl As Process() = Process.GetProcessesByName(Name)
        Return If(pl.Length = 1, pl(0).Id, 0)
    End Function

    Public Function WaitFor(ByVal Condition As Func(Of Boolean), ByVal Seconds As Integer) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do Until Condition()
            If Now > Until Then Return False
            Threading.Thread.Sleep(100)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs the built L2ProcMonitor.exe under Mono from a new folder, with this ini beside it and a
    ''' third stand-in there, NpcServer. "{stubs}" and "{dir}" in the ini name the two folders.
    ''' </summary>
    Public Function StartMonitor(ByVal Ini As String, ByRef Dir As String) As Process
        KillAll()
        Dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Dir)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "L2ProcMonitor.exe"), Path.Combine(Dir, "L2ProcMonitor.exe"))
        For Each f As String In {"ServerStub.dll", "ServerStub.runtimeconfig.json"}
            File.Copy(Path.Combine(StubDir, f), Path.Combine(Dir, f))
        Next
        File.Copy(Path.Combine(StubDir, "ServerStub"), Path.Combine(Dir, "NpcServer"))
        File.WriteAllText(Path.Combine(Dir, "L2ProcMonitor.ini"), Ini.Replace("{stubs}", StubDir).Replace("{dir}", Dir))
        Dim si As New ProcessStartInfo("mono", "L2ProcMonitor.exe")
        si.UseShellExecute = False
        si.WorkingDirectory = Dir
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(si)
    End Function

    Public Sub StopMonitor(ByVal Monitor As Process, ByVal Dir As String)
        Try
            Monitor.Kill()
            Monitor.WaitForExit(5000)
        Catch
        End Try
        KillAll()
        Directory.Delete(Dir, True)
    End Sub

End Module
