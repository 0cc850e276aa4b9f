' On load, the form shows itself, then reads L2ProcMonitor.ini from the startup folder. It creates
' one CtlProcMonitor per usable line, lays them out in columns and starts each process. Every
' monitor is kept in Procs, which the refresh timer walks on each tick. A tick refreshes each
' monitor, and if one needs a restart, kills and restarts it together with every monitor after it
' in Procs. The timer is disabled for the length of a tick and re-enabled at its end.
Partial Public Class frmL2Proc
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Holds the monitors in file order, and ProcMain relies on that order to decide which ones to
    ''' kill.
    ''' </summary>
    Dim Procs As New ArrayList
    Sub LoadProcs()

        Dim CTMonitor As CtlProcMonitor
        Dim xProcsPerColumn As Long
        Dim xProcsAddedInThisColumn As Long
        Dim xNonScrollingArea As Long
        Dim xTopFixed, xLeftFixed As Long
        Dim xHeightFixed As Long

        xHeightFixed = 186
        xNonScrollingArea = 100
        xTopFixed = 10
        xLeftFixed = 10
        xProcsAddedInThisColumn = 0
        ' Example: for a screen 1080 high, (1080 - 100) / 186 = 5.27, floored to 5 monitors per
        ' column.
        xProcsPerColumn = Math.Floor((Screen.FromHandle(Me.Handle).Bounds.Height - xNonScrollingArea) / xHeightFixed)

        ' FileMode.Open needs the file to exist, and each line describes one process as
        ' semicolon-separated fields.
        Using sr As New IO.StreamReader(New IO.FileStream(Application.StartupPath & "\L2ProcMonitor.ini", IO.FileMode.Open))
            Dim Line As String
            Dim Items() As String

            While sr.Peek() <> -1
                Line = sr.ReadLine.Trim
                ' Blank lines and lines starting with // are skipped.
                If Line.Length > 0 And Not Line.StartsWith("//") Then

                    Items = Line.Split(";")
                    CTMonitor = New CtlProcMonitor
                    With CTMonitor
                        .Top = xTopFixed
                        .Left = xLeftFixed
                        .Width = 315
                        .Height = xHeightFixed
                        .Visible = True
                    End With

                    xProcsAddedInThisColumn = xProcsAddedInThisColumn + 1
                    ' With 5 per column, tops run 10, 206, 402, 598, 794, and the sixth monitor
                    ' starts a new column at left 335, top 10.
                    If xProcsAddedInThisColumn = xProcsPerColumn Then
                        xProcsAddedInThisColumn = 0
                        xLeftFixed = xLeftFixed + CTMonitor.Width + 10
                        xTopFixed = 10
                    Else
                        xTopFixed = xTopFixed + xHeightFixed + 10
                    End If

                    Me.Controls.Add(CTMonitor)
                    Procs.Add(CTMonitor)
                    With CTMonitor
                        ' Fields in order are process, working directory, arguments, startup
                        ' commands, priority, affinity, restart on crash, restart if not
                        ' responding and startup delay, and missing or blank ones are left unset.
                        If Items.Length >= 1 AndAlso Items(0).Trim.Length > 0 Then .SetProcess(Items(0))
                        If Items.Length >= 2 AndAlso Items(1).Trim.Length > 0 Then .SetWorkingDir(Items(1))
                        If Items.Length >= 3 AndAlso Items(2).Trim.Length > 0 Then .SetArguments(Items(2))
                        If Items.Length >= 4 AndAlso Items(3).Trim.Length > 0 Then .SetStartupCommands(Items(3))
                        ' Text that CLng or CBool cannot convert throws, so the remaining lines
                        ' are not loaded.
                        If Items.Length >= 5 AndAlso Items(4).Trim.Length > 0 Then .SetPriority(CLng(Items(4)))
                        If Items.Length >= 6 AndAlso Items(5).Trim.Length > 0 Then .SetAffinity(CLng(Items(5)))
                        If Items.Length >= 7 AndAlso Items(6).Trim.Length > 0 Then .SetRestartOnCrash(CBool(Items(6)))
                        If Items.Length >= 8 AndAlso Items(7).Trim.Length > 0 Then .SetRestartIfNoResponding(CBool(Items(7)))
                        If Items.Length >= 9 AndAlso Items(8).Trim.Length > 0 Then .SetStartUpDelay(CLng(Items(8)))
                        .StartProc()
                    End With
                    ' Repaints each monitor as it is added, so the form shows progress while
                    ' loading continues.
                    CTMonitor.Refresh()
                    L2ProcMain.DoEvents()

                End If
            End While

        End Using

    End Sub

    Private Sub frmL2Proc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is shown before loading so it stays visible while the processes start one by
        ' one.
        Me.Show()
        L2ProcMain.DoEvents()
        LoadProcs()
        StartChecks()
    End Sub
    Public Sub StartChecks()
        tmrProcRefresh.Enabled = True
    End Sub
    Public Sub StopChecks()
        tmrProcRefresh.Enabled = False
    End Sub
    Private Sub ProcMain(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrProcRefresh.Tick

        ' Disabled for the whole pass, so the DoEvents calls cannot let another tick run this
        ' handler again.
        StopChecks()
        Dim CTMonitor As CtlProcMonitor
        Dim lFirstRestarting As Boolean
        For Each CTMonitor In Procs
            With CTMonitor
                .DoRefresh()
                ' From the first monitor that must restart onward, every monitor is killed and
                ' flagged, while earlier ones keep running.
                If .GetHasToRestart And Not lFirstRestarting Then
                    lFirstRestarting = True
                    'Wait a little while before kill the others processes, so, this case will not happen, process gontroller crashed but the others no because the timer
                End If
                If lFirstRestarting Then
                    .DoKill()
                    .DoRefresh()
                    .SetHasToRestart(True)
                End If
            End With
        Next

        ' Restarts happen only after every kill above, and each flagged monitor is started in list
        ' order with its flag cleared.
        If lFirstRestarting = True Then
            For Each CTMonitor In Procs
                With CTMonitor
                    If .GetHasToRestart Then
                        .DoStart()
                        .DoRefresh()
                        .SetHasToRestart(False)
                    End If
                End With
            Next
        End If

        Me.Invalidate()
        L2ProcMain.DoEvents()
        StartChecks()
    End Sub
End Class
