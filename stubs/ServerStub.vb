' Stand-in for the game servers that L2ProcMonitor watches; no real server is rebuilt here.
' The build copies it as LoginServer and GameServer. It runs until it is killed, or, given a
' number of seconds, exits with code 1 after that long, acting out a crash.
Module ServerStub

    Function Main(ByVal args As String()) As Integer
        Threading.Thread.Sleep(If(args.Length > 0, CInt(args(0)) * 1000, Threading.Timeout.Infinite))
        Return 1
    End Function

End Module
