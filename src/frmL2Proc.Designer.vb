Partial Public Class frmL2Proc
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents ntfL2Proc As System.Windows.Forms.NotifyIcon
    Friend WithEvents CtlProcMonitor1 As L2ProcMonitor.CtlProcMonitor
    Friend WithEvents tmrProcRefresh As System.Windows.Forms.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.CtlProcMonitor1 = New L2ProcMonitor.CtlProcMonitor
        Me.tmrProcRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.ntfL2Proc = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SuspendLayout()
        '
        'CtlProcMonitor1
        '
        Me.CtlProcMonitor1.Location = New System.Drawing.Point(66, 51)
        Me.CtlProcMonitor1.Name = "CtlProcMonitor1"
        Me.CtlProcMonitor1.Size = New System.Drawing.Size(315, 186)
        Me.CtlProcMonitor1.TabIndex = 0
        Me.CtlProcMonitor1.Visible = False
        '
        'tmrProcRefresh
        '
        Me.tmrProcRefresh.Interval = 1000
        '
        'ntfL2Proc
        '
        Me.ntfL2Proc.Text = "L2ProcMonitor"
        Me.ntfL2Proc.Visible = True
        '
        'frmL2Proc
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.ClientSize = New System.Drawing.Size(522, 296)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CtlProcMonitor1})
        Me.Name = "frmL2Proc"
        Me.Text = "Lineage Process Monitor (support@mail.example)"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
