''' <summary>
''' Gives a tray menu to start, stop, pause and resume one Windows service, and reports that
''' service's state through the tray icon's hover text, balloon tip and menu enabling. Each command
''' handler calls the controller, then polls and refreshes the status once a second until the target
''' state is reached or a time limit expires, and updates the display as it goes. The last seen
''' status is stored in strSaveServiceStatus, which Timer1 compares against so that a balloon
''' appears only when the state changes. Any exception from a command shows an error and ends the
''' whole application.
''' </summary>
Public Class frmServiceController
    ''' <summary>
    ''' Assigned to EventLog1 at load together with the log name below; the service is reached only
    ''' through ServiceControllerEventServer.
    ''' </summary>
    Private Const strEventLogSource As String = "JNRRB_ES"
    Private Const strEventLogSourceLog As String = "JNRRB_ES Log"
    ''' <summary>
    ''' Holds the status name last shown to the user; Load, every command handler and Timer1_Tick
    ''' write it so that the next tick sees no change.
    ''' </summary>
    Private strSaveServiceStatus As String = ""

    Private Sub StartServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartServiceToolStripMenuItem.Click
        Try
            ' Start only asks the service to start, so the loop below polls until the status reads
            ' Running.
            ServiceControllerEventServer.Start()
            Dim intCounter As Integer = 0
            ' Refresh is needed because the controller's Status is not reread on its own; the loop
            ' stops at the target state or once intCounter reaches 31, so the wait is about 31
            ' seconds at most, on the UI thread.
            While ServiceControllerEventServer.Status <> ServiceProcess.ServiceControllerStatus.Running
                intCounter = intCounter + 1
                jnSetServerStatusIconHover()
                jnSetServerStatus()
                System.Threading.Thread.Sleep(1000)
                ServiceControllerEventServer.Refresh()
                If intCounter > 30 Then
                    Exit While
                End If
            End While
            jnSetServerStatusIconHover()
            jnSetServerStatus()
            ' Saving the final status here keeps the next Timer1 tick from showing the same
            ' balloon again.
            strSaveServiceStatus = ServiceControllerEventServer.Status.ToString
        Catch ex As Exception
            ' Any failure, such as the service refusing the command, shows a message made of goMsg
            ' text around ex.Message and then quits the program instead of keeping the form open.
            MsgBox(goMsg.getMessage(5001) & ex.Message & goMsg.getMessage(5066), MsgBoxStyle.Critical)
            Application.Exit()
        End Try
    End Sub

    Private Sub StopServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopServiceToolStripMenuItem.Click
        Try
            ' Same polling pattern as Start, waiting for Stopped.
            ServiceControllerEventServer.Stop()
            Dim intCounter As Integer = 0
            While ServiceControllerEventServer.Status <> ServiceProcess.ServiceControllerStatus.Stopped
                intCounter = intCounter + 1
                jnSetServerStatusIconHover()
                jnSetServerStatus()
                System.Threading.Thread.Sleep(1000)
                ServiceControllerEventServer.Refresh()
                If intCounter > 30 Then
                    Exit While
                End If
            End While

            jnSetServerStatusIconHover()
            jnSetServerStatus()
            strSaveServiceStatus = ServiceControllerEventServer.Status.ToString
        Catch ex As Exception
            MsgBox(goMsg.getMessage(5986) & ex.Message & goMsg.getMessage(6051), MsgBoxStyle.Critical)
            Application.Exit()
        End Try
    End Sub

    Private Sub PauseServiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PauseServiceToolStripMenuItem.Click
        Try
            ' Same polling pattern, waiting for Paused; only the target status and the message ids
            ' differ.
            ServiceControllerEventServer.Pause()
            Dim intCounter As Integer = 0
            While ServiceControllerEventServer.Status <> ServiceProcess.ServiceControllerStatus.Paused
                intCounter = intCounter + 1
                jnSetServerStatusIconHover()
                jnSetServerStatus()
                System.Threading.Thread.Sleep(1000)
                ServiceControllerEventServer.Refresh()
                If intCounter > 30 Then
                    Exit While
                End If
            End While

            jnSetServerStatusIconHover()
            jnSetServerStatus()
            strSaveServiceStatus = ServiceControllerEventServer.Status.ToString
        Catch ex As Exception
            MsgBox(goMsg.getMessage(6621) & ex.Message & goMsg.getMessage(6051), MsgBoxStyle.Critical)
            Application.Exit()
        End Try
    End Sub

    Private Sub ResumeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResumeToolStripMenuItem.Click
        Try
            ' Continue resumes a paused service, so the loop waits for Running again.
            ServiceControllerEventServer.Continue()
            Dim intCounter As Integer = 0
            While ServiceControllerEventServer.Status <> ServiceProcess.ServiceControllerStatus.Running
                intCounter = intCounter + 1
                jnSetServerStatusIconHover()
                jnSetServerStatus()
                System.Threading.Thread.Sleep(1000)
                ServiceControllerEventServer.Refresh()
                If intCounter > 30 Then
                    Exit While
                End If
            End While

            jnSetServerStatusIconHover()
            jnSetServerStatus()
            strSaveServiceStatus = ServiceControllerEventServer.Status.ToString
        Catch ex As Exception
            MsgBox(goMsg.getMessage(6684) & ex.Message & goMsg.getMessage(6051), MsgBoxStyle.Critical)
            Application.Exit()
        End Try
    End Sub

    Private Sub frmServiceController_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the timer first means no tick updates the tray icon while the form is closing.
        Me.Timer1.Stop()
    End Sub

    Private Sub frmServiceController_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The event log source and log name are set here, before anything else runs.
        Me.EventLog1.Source = strEventLogSource
        Me.EventLog1.Log = strEventLogSourceLog
        ServiceControllerEventServer.Refresh()
        ' The first status is taken before the timer starts, so the first tick compares against a
        ' real value and not the empty initial string.
        strSaveServiceStatus = ServiceControllerEventServer.Status.ToString
        jnSetServerStatusIconHover()
        Call jnSetServerStatus()
        Me.Timer1.Start()
    End Sub

    Private Sub jnSetServerStatusIconHover()
        ' Refresh before reading Status so that the hover text shows the current state, not a
        ' cached one.
        Me.ServiceControllerEventServer.Refresh()
        Me.NotifyIconServiceController.Text = goMsg.getMessage(6791) & Me.ServiceControllerEventServer.Status.ToString & goMsg.getMessage(3633)
    End Sub

    Private Sub jnShowBalloonTip()
        ' Shows whatever title, text and icon jnSetServerStatus last assigned.
        Me.NotifyIconServiceController.ShowBalloonTip(500)
    End Sub

    Private Sub jnSetServerStatus()
        Me.ServiceControllerEventServer.Refresh()
        ' The upper-cased status name is matched case-insensitively against goMsg texts; if no
        ' branch matches, the balloon text and icon keep the values from the previous call.
        Me.NotifyIconServiceController.BalloonTipTitle = goMsg.getMessage(6864)

        Dim sStatusStr As String
        Dim sStatus As ServiceProcess.ServiceControllerStatus
        sStatus = Me.ServiceControllerEventServer.Status
        sStatusStr = UCase(sStatus.ToString())

        If sStatusStr = UCase(goMsg.getMessage(6947)) Then
            Me.NotifyIconServiceController.BalloonTipText = Me.ServiceControllerEventServer.Status.ToString()
            Me.NotifyIconServiceController.BalloonTipIcon = ToolTipIcon.Info
        ElseIf sStatusStr = UCase(goMsg.getMessage(6962)) Then
            Me.NotifyIconServiceController.BalloonTipText = Me.ServiceControllerEventServer.Status.ToString()
            Me.NotifyIconServiceController.BalloonTipIcon = ToolTipIcon.Error
        ElseIf sStatusStr = UCase(goMsg.getMessage(6975)) Then
            Me.NotifyIconServiceController.BalloonTipText = Me.ServiceControllerEventServer.Status.ToString()
            Me.NotifyIconServiceController.BalloonTipIcon = ToolTipIcon.Warning
        ElseIf sStatusStr = UCase(goMsg.getMessage(6990)) Then
            Me.NotifyIconServiceController.BalloonTipText = goMsg.getMessage(7021)
            Me.NotifyIconServiceController.BalloonTipIcon = ToolTipIcon.Error
        ElseIf sStatusStr = UCase(goMsg.getMessage(7050)) Then
            Me.NotifyIconServiceController.BalloonTipText = goMsg.getMessage(7075)
            Me.NotifyIconServiceController.BalloonTipIcon = ToolTipIcon.Error
        ElseIf sStatusStr = UCase(goMsg.getMessage(7102)) Then
            Me.NotifyIconServiceController.BalloonTipText = goMsg.getMessage(7127)
            Me.NotifyIconServiceController.BalloonTipIcon = ToolTipIcon.Warning
        ElseIf sStatusStr = UCase(goMsg.getMessage(7154)) Then
            Me.NotifyIconServiceController.BalloonTipText = goMsg.getMessage(7177)
            Me.NotifyIconServiceController.BalloonTipIcon = ToolTipIcon.Warning
        End If

        ' Status is read again here without another Refresh, and the menu items are enabled to
        ' suit it; a status that matches no branch leaves the menu items as they were.
        jnShowBalloonTip()
        sStatus = Me.ServiceControllerEventServer.Status
        sStatusStr = UCase(sStatus.ToString())
        If sStatusStr = UCase(goMsg.getMessage(6947)) Then
            Me.StartServiceToolStripMenuItem.Enabled = False
            Me.StopServiceToolStripMenuItem.Enabled = True
            Me.ResumeToolStripMenuItem.Enabled = False
            Me.PauseServiceToolStripMenuItem.Enabled = True
        ElseIf sStatusStr = UCase(goMsg.getMessage(6975)) Then
            Me.StartServiceToolStripMenuItem.Enabled = True
            Me.StopServiceToolStripMenuItem.Enabled = False
            Me.ResumeToolStripMenuItem.Enabled = False
            Me.PauseServiceToolStripMenuItem.Enabled = False
        ElseIf sStatusStr = UCase(goMsg.getMessage(6962)) Then
            Me.StartServiceToolStripMenuItem.Enabled = False
            Me.StopServiceToolStripMenuItem.Enabled = True
            Me.ResumeToolStripMenuItem.Enabled = True
            Me.PauseServiceToolStripMenuItem.Enabled = False
        ElseIf sStatusStr = UCase(goMsg.getMessage(6975)) Then
            Me.StartServiceToolStripMenuItem.Enabled = True
            Me.StopServiceToolStripMenuItem.Enabled = False
            Me.ResumeToolStripMenuItem.Enabled = False
            Me.PauseServiceToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        jnSetServerStatusIconHover()
        ' Only a change in the status name triggers the balloon and menu update, so an unchanged
        ' service does not pop a balloon on every tick.
        If strSaveServiceStatus <> ServiceControllerEventServer.Status.ToString Then
            jnSetServerStatus()
            strSaveServiceStatus = ServiceControllerEventServer.Status.ToString
        End If
    End Sub

    Private Sub DisplayMonitorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayMonitorToolStripMenuItem.Click
        ' Disabling the item stops a second click from opening the monitor again while it is
        ' already open.
        Me.DisplayMonitorToolStripMenuItem.Enabled = False
        My.Forms.frmPleaseWait.lblMessage.Text = goMsg.getMessage(488)
        My.Forms.frmPleaseWait.Show(Me)
        ' DoEvents lets the wait form paint before frmMonitor is created and shown modally, which
        ' can take time.
        My.Application.DoEvents()
        Dim dlgResult As DialogResult = My.Forms.frmMonitor.ShowDialog(Me)
        Me.DisplayMonitorToolStripMenuItem.Enabled = True
        ' Disposing the default instances makes My.Forms create fresh forms on the next click, not
        ' reuse disposed ones.
        My.Forms.frmMonitor.Dispose()
        My.Forms.frmPleaseWait.Dispose()
    End Sub

    Private Sub ExitToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem1.Click
        ' Hiding the tray icon before closing stops it from staying in the notification area after
        ' the program ends.
        NotifyIconServiceController.Visible = False
        Me.Close()
    End Sub
End Class
