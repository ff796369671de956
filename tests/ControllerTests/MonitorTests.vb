Imports System.Windows.Forms
Imports Xunit
Imports jnReportRunnerServiceController

' The WinForms tests share one thread's forms and message loop.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The monitor window opened on the queue folders of the test's working folder (App.config).
''' </summary>
Public Class MonitorTests
    Implements IDisposable

    ''' <summary>
    ''' This resolves to the work/Queues folder under the test output folder, the same path that
    ''' ControllerTests creates.
    ''' </summary>
    Private ReadOnly strQueues As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "work", "Queues")
    Private oMonitor As frmMonitor

    ''' <summary>
    ''' Each test gets a new instance, so the three queue folders are emptied and recreated before
    ''' every test; otherwise files left by earlier tests would change the counts and orders.
    ''' </summary>
    Public Sub New()
        For Each strQueue As String In {"Input", "Error", "Processed"}
            Dim strFolder As String = IO.Path.Combine(strQueues, strQueue)
            If IO.Directory.Exists(strFolder) Then IO.Directory.Delete(strFolder, True)
            IO.Directory.CreateDirectory(strFolder)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If oMonitor IsNot Nothing Then oMonitor.Dispose()
    End Sub

    ''' <summary>
    ''' The XML fits reqInputFolder; the lists show only the file name of ReportFile, so
    ''' "C:\r\A.rpt" appears as "A.rpt". The last-write time is set back intMinutesOld minutes so
    ''' that the tests can control the sort order.
    ''' </summary>
    Private Function Request(ByVal strQueue As String, ByVal strTransIdent As String, ByVal intMinutesOld As Integer) As String
        Dim strFile As String = IO.Path.Combine(strQueues, strQueue, "req_" & strTransIdent & ".xml")
        IO.File.WriteAllText(strFile, "<reqInputFolder><MainTxt24_TransIdent>" & strTransIdent & "</MainTxt24_TransIdent><ReportFile>C:\r\" & strTransIdent & ".rpt</ReportFile></reqInputFolder>")
        IO.File.SetLastWriteTime(strFile, Now.AddMinutes(-intMinutesOld))
        Return strFile
    End Function

    Private Sub Open()
        oMonitor = New frmMonitor
        oMonitor.Show()
    End Sub

    ''' <summary>
    ''' The private timer handler is called through reflection so that the test can re-read the
    ''' queues at once instead of waiting for the timer.
    ''' </summary>
    Private Sub TimerTick()
        GetType(frmMonitor).GetMethod("Timer1RefreshQueues_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMonitor, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Items are compared as their ToString text, which for jnListBoxItemObject is its Text.
    ''' </summary>
    Private Shared Function Shown(ByVal oList As ListBox) As String()
        Return oList.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub QueuesListTheRequestsWithTheirCountsInTheChosenOrder()
        Request("Input", "A", 20) : Request("Input", "B", 10)
        Request("Error", "E1", 5) : Request("Error", "E2", 15)
        Request("Processed", "P1", 5)
        Open()
        ' By default the lists are newest first: in Input, B is 10 minutes old and comes before A
        ' at 20; in Error, E1 at 5 minutes comes before E2 at 15.
        Assert.Equal({"B.rpt", "A.rpt"}, Shown(oMonitor.ListViewInput))
        Assert.Equal({"E1.rpt", "E2.rpt"}, Shown(oMonitor.ListViewError))
        Assert.Equal({"P1.rpt"}, Shown(oMonitor.ListViewProcessed))
        Assert.Equal("Input Queue (2)", oMonitor.GroupBoxInput.Text)
        Assert.Equal("Error Queue (2)", oMonitor.GroupBoxError.Text)
        ' With oldest-to-newest chosen, the next refresh lists A (20 minutes old) before B (10).
        oMonitor.rbInputSortOldestToNewest.Checked = True
        TimerTick()
        Assert.Equal({"A.rpt", "B.rpt"}, Shown(oMonitor.ListViewInput))
    End Sub

    <Theory>
    <InlineData(DialogResult.OK, False)>
    <InlineData(DialogResult.Cancel, True)>
    Public Sub ClearingAQueueDeletesItsRrFilesOnlyAfterOK(ByVal eAnswer As DialogResult, ByVal bKept As Boolean)
        ' The Error queue holds one .rr file and one request; clearing deletes the .rr file only
        ' when the answer is OK, and the .xml request survives either answer.
        Dim strRr As String = IO.Path.Combine(strQueues, "Error", "job.rr")
        IO.File.WriteAllText(strRr, "")
        Dim strXml As String = Request("Error", "E1", 1)
        Open()
        ' Setting DialogResult on a modal form closes it and makes ShowDialog return that answer.
        ControllerTests.WhenModalShows(Sub(oBox) oBox.DialogResult = eAnswer)
        oMonitor.JnButtonClearError.PerformClick()
        Assert.Equal(bKept, IO.File.Exists(strRr))
        Assert.True(IO.File.Exists(strXml))
    End Sub

    <Fact>
    Public Sub DoubleClickRequeuesAnErrorItemUnderItsTransactionIdent()
        ' Requeuing moves req_T42.xml from Error to Input under the name T42.xml, taken from
        ' MainTxt24_TransIdent. It also appends "Requeued <old path>" to the error log that
        ' updLastUpdateLogger shows.
        Dim strOriginal As String = Request("Error", "T42", 1)
        Open()
        oMonitor.ListViewError.SelectedIndex = 0
        GetType(frmMonitor).GetMethod("ListViewError_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMonitor, {oMonitor.ListViewError, EventArgs.Empty})
        Assert.False(IO.File.Exists(strOriginal))
        Assert.Contains("<ReportFile>C:\r\T42.rpt</ReportFile>", IO.File.ReadAllText(IO.Path.Combine(strQueues, "Input", "T42.xml")))
        Assert.Equal({"T42.rpt"}, Shown(oMonitor.ListViewInput))
        Assert.Empty(Shown(oMonitor.ListViewError))
        Assert.Contains("Requeued " & strOriginal, oMonitor.updLastUpdateLogger.Text)
    End Sub

    <Fact>
    Public Sub DoubleClickKeepsAnInputItemAlreadyNamedAfterItsTransactionIdent()
        ' This request is already named T7.xml, so double-clicking it must leave its content
        ' unchanged and keep exactly one entry listed.
        Dim strQueued As String = Request("Input", "T7", 1)
        IO.File.Move(strQueued, IO.Path.Combine(strQueues, "Input", "T7.xml"))
        Open()
        oMonitor.ListViewInput.SelectedIndex = 0
        GetType(frmMonitor).GetMethod("ListViewInput_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMonitor, {oMonitor.ListViewInput, EventArgs.Empty})
        Assert.Contains("<ReportFile>C:\r\T7.rpt</ReportFile>", IO.File.ReadAllText(IO.Path.Combine(strQueues, "Input", "T7.xml")))
        Assert.Equal({"T7.rpt"}, Shown(oMonitor.ListViewInput))
    End Sub

    <Fact>
    Public Sub OKClosesTheMonitor()
        Open()
        oMonitor.JnButtonOK.PerformClick()
        Assert.True(oMonitor.IsDisposed)
    End Sub

    <Fact>
    Public Sub AnEmptyQueueGetsTheEmptyCaptionAndTheProcessedListStopsAtItsLimit()
        ' The ages 1 to 101 minutes give every request a distinct time; the Input queue stays
        ' empty and should get the "(empty)" caption.
        For i As Integer = 1 To 101
            Request("Processed", "P" & i, i)
        Next
        Open()
        Assert.Equal("Input Queue (empty)", oMonitor.GroupBoxInput.Text)
        Assert.Empty(Shown(oMonitor.ListViewInput))
        ' QueueCounterLimit 0: each listed job adds 10, and listing stops past 1000.
        Assert.Equal(100, oMonitor.ListViewProcessed.Items.Count)
    End Sub

End Class
