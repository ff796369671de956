Imports System.Windows.Forms
Imports Xunit
Imports jnReportRunnerServiceController

''' <summary>
''' The tray form as the program creates it, its menu items clicked, driving a real service run
''' under mono-service through the ServiceController stand-in.
''' </summary>
Public Class ControllerTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh tray form and no menu
    ''' state is carried over.
    ''' </summary>
    Private ReadOnly oForm As New frmServiceController

    Public Sub New()
        ' The folder that the service's ini watches, so that the service starts.
        IO.Directory.CreateDirectory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../build/work/Queues/Input"))
        ' The monitor's queues.
        For Each strQueue As String In {"Input", "Error", "Processed"}
            IO.Directory.CreateDirectory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "work", "Queues", strQueue))
        Next
        ' The form is made visible first so that the last test's check that it ends up hidden is
        ' meaningful.
        oForm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A test that fails after starting the service would leave it running, and the stub's
        ' Start throws when the status is not Stopped, so stopping it here keeps the next test's
        ' Start from failing.
        If oForm.ServiceControllerEventServer.Status <> ServiceProcess.ServiceControllerStatus.Stopped Then oForm.ServiceControllerEventServer.Stop()
        oForm.Dispose()
    End Sub

    ' Runs onShown on this thread's message loop once a modal window is up, then closes it.
    Friend Shared Sub WhenModalShows(ByVal onShown As Action(Of Form))
        ' ShowDialog blocks the clicking test until the dialog closes, so this timer on the same
        ' thread ticks inside the modal window's message loop and finds the window by polling
        ' every 200 ms.
        Dim oTimer As New Timer With {.Interval = 200}
        AddHandler oTimer.Tick, Sub()
                                    For Each oOpen As Form In Application.OpenForms
                                        If oOpen.Modal Then
                                            ' The timer is stopped before the callback runs so
                                            ' that a tick during the callback cannot call it a
                                            ' second time.
                                            oTimer.Stop()
                                            onShown(oOpen)
                                            Return
                                        End If
                                    Next
                                End Sub
        oTimer.Start()
    End Sub

    Private Shared Function EventLogHas(ByVal strText As String) As Boolean
        ' MONO_EVENTLOG_TYPE must be set in the form local:FOLDER; the prefix is cut off to get
        ' the folder, and the call throws when the variable is unset.
        Dim strLogFolder As String = Environment.GetEnvironmentVariable("MONO_EVENTLOG_TYPE").Substring("local:".Length)
        Return IO.Directory.GetFiles(strLogFolder, "*.log", IO.SearchOption.AllDirectories).Any(Function(f) IO.File.ReadAllText(f).Contains(strText))
    End Function

    <Fact>
    Public Sub StartPauseResumeAndStopDriveTheServiceAndTheTooltipFollows()
        ' The order matters: the stub sends USR1 only from Running and USR2 only from Paused, so
        ' each click must find the state that the previous one left.
        oForm.StartServiceToolStripMenuItem.PerformClick()
        Assert.Equal("Running", oForm.NotifyIconServiceController.Text)
        oForm.PauseServiceToolStripMenuItem.PerformClick()
        Assert.Equal("Paused", oForm.NotifyIconServiceController.Text)
        oForm.ResumeToolStripMenuItem.PerformClick()
        Assert.Equal("Running", oForm.NotifyIconServiceController.Text)
        oForm.StopServiceToolStripMenuItem.PerformClick()
        Assert.Equal("Stopped", oForm.NotifyIconServiceController.Text)
        ' The service writes these lines to the event-log folder, and they are checked only after
        ' Stop because they have all been written by then.
        Assert.True(EventLogHas("OnStart Event Batch Table Handler Service"))
        Assert.True(EventLogHas("Pausing Event Batch Table Handler Service"))
        Assert.True(EventLogHas("Continuing Event Batch Table Handler Service"))
        Assert.True(EventLogHas("Stopping Event Batch Table Handler Service"))
    End Sub

    <Fact>
    Public Sub DisplayMonitorOpensTheMonitorAsADialogAndReenablesItsItem()
        Dim strShown As String = ""
        ' The callback is registered before the click because PerformClick does not return until
        ' the monitor dialog is closed; clicking OK inside the callback closes it.
        WhenModalShows(Sub(oMonitor)
                           strShown = oMonitor.GetType().Name
                           Assert.False(oForm.DisplayMonitorToolStripMenuItem.Enabled)
                           DirectCast(oMonitor, frmMonitor).JnButtonOK.PerformClick()
                       End Sub)
        oForm.DisplayMonitorToolStripMenuItem.PerformClick()
        Assert.Equal("frmMonitor", strShown)
        Assert.True(oForm.DisplayMonitorToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub ExitHidesTheIconAndClosesTheForm()
        oForm.ExitToolStripMenuItem1.PerformClick()
        Assert.False(oForm.NotifyIconServiceController.Visible)
        Assert.True(oForm.IsDisposed)
    End Sub

    <Fact>
    Public Sub ACommandThatDoesNotFitTheStateIsReportedAndEndsTheProgram()
        Dim strShown As String = ""
        ' Pause on a stopped service makes the stub throw InvalidOperationException, and the test
        ' expects the form to show a message box of type MessageBoxForm and then be hidden.
        WhenModalShows(Sub(oBox)
                           strShown = oBox.GetType().Name
                           oBox.Close()
                       End Sub)
        oForm.PauseServiceToolStripMenuItem.PerformClick()
        Assert.Equal("MessageBoxForm", strShown)
        Assert.False(oForm.Visible)
    End Sub

End Class
