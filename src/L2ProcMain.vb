''' <summary>
''' Shows the monitor form modally at startup, and pumps window messages while discarding any
''' exception raised.
''' </summary>
Module L2ProcMain

    <STAThread()> _
    Sub Main()
        Dim frm As New frmL2Proc
        frm.ShowDialog()
    End Sub

    Public Sub DoEvents()
        Try
            Application.DoEvents()
        Catch
            'Nothing
        End Try
    End Sub

End Module
