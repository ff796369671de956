<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServiceController
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServiceController))
        Me.ServiceControllerEventServer = New System.ServiceProcess.ServiceController()
        Me.EventLog1 = New System.Diagnostics.EventLog()
        Me.NotifyIconServiceController = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStripServiceController = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.StartServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PauseServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DisplayMonitorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripServiceController.SuspendLayout()
        Me.SuspendLayout()
        '
        'ServiceControllerEventServer
        '
        Me.ServiceControllerEventServer.ServiceName = "JNRRB_ES"
        '
        'EventLog1
        '
        Me.EventLog1.SynchronizingObject = Me
        '
        'NotifyIconServiceController
        '
        Me.NotifyIconServiceController.ContextMenuStrip = Me.ContextMenuStripServiceController
        Me.NotifyIconServiceController.Icon = CType(resources.GetObject("NotifyIconServiceController.Icon"), System.Drawing.Icon)
        Me.NotifyIconServiceController.Text = "Service Controller"
        Me.NotifyIconServiceController.Visible = True
        '
        'ContextMenuStripServiceController
        '
        Me.ContextMenuStripServiceController.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.StartServiceToolStripMenuItem, Me.StopServiceToolStripMenuItem, Me.PauseServiceToolStripMenuItem, Me.ResumeToolStripMenuItem, Me.ToolStripSeparator2, Me.DisplayMonitorToolStripMenuItem, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem1})
        Me.ContextMenuStripServiceController.Name = "ContextMenuStripServiceController"
        Me.ContextMenuStripServiceController.Size = New System.Drawing.Size(239, 194)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem1.Text = "Service Controller"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(235, 6)
        '
        'StartServiceToolStripMenuItem
        '
        Me.StartServiceToolStripMenuItem.Image = My.Resources.ServiceStart
        Me.StartServiceToolStripMenuItem.Name = "StartServiceToolStripMenuItem"
        Me.StartServiceToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.StartServiceToolStripMenuItem.Text = "Start"
        '
        'StopServiceToolStripMenuItem
        '
        Me.StopServiceToolStripMenuItem.Image = My.Resources.ServiceStop
        Me.StopServiceToolStripMenuItem.Name = "StopServiceToolStripMenuItem"
        Me.StopServiceToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.StopServiceToolStripMenuItem.Text = "Stop"
        '
        'PauseServiceToolStripMenuItem
        '
        Me.PauseServiceToolStripMenuItem.Image = My.Resources.ServicePause
        Me.PauseServiceToolStripMenuItem.Name = "PauseServiceToolStripMenuItem"
        Me.PauseServiceToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.PauseServiceToolStripMenuItem.Text = "Pause"
        '
        'ResumeToolStripMenuItem
        '
        Me.ResumeToolStripMenuItem.Image = My.Resources.ServiceStart
        Me.ResumeToolStripMenuItem.Name = "ResumeToolStripMenuItem"
        Me.ResumeToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.ResumeToolStripMenuItem.Text = "Resume"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(235, 6)
        '
        'DisplayMonitorToolStripMenuItem
        '
        Me.DisplayMonitorToolStripMenuItem.Image = My.Resources.DisplayMonitor
        Me.DisplayMonitorToolStripMenuItem.Name = "DisplayMonitorToolStripMenuItem"
        Me.DisplayMonitorToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.DisplayMonitorToolStripMenuItem.Text = "Display Monitor"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(235, 6)
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(238, 22)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmServiceController
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(106, 40)
        Me.ControlBox = False
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MaximizeBox = False
        Me.Name = "frmServiceController"
        Me.Opacity = 0R
        Me.ShowInTaskbar = False
        Me.Text = "Service Controller"
        CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripServiceController.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ServiceControllerEventServer As System.ServiceProcess.ServiceController
    Friend WithEvents EventLog1 As System.Diagnostics.EventLog
    Friend WithEvents NotifyIconServiceController As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStripServiceController As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StartServiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PauseServiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResumeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopServiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer1 As Timer
    Friend WithEvents DisplayMonitorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
End Class
