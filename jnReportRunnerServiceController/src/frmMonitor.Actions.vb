' Form logic for a monitor window that shows three request queue folders (input, error and
' processed), refreshes them on a timer and lets the user clear a folder, open tools or requeue a
' request. Load builds the three folder paths from the shared XuiEventCommon46 instance and stores
' them in fields that the clear and double-click handlers use later. Requeueing always reads the
' selected request, writes it into the input folder under its transaction ident plus the request
' extension, removes the source file where needed, refreshes the lists and logs the path.
Imports jnReportRunnerLibrary46
Imports System.IO
Imports jnGeneralLibrary46


Partial Public Class frmMonitor
    Inherits DevComponents.DotNetBar.Office2007Form

    Private Sub frmMonitor_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each queue path is the working directory, then the input folder, then the queue's own
        ' subfolder, so all three queues share one parent.
        strInputDirectory = jnGeneral.JoinPath(jnGeneral.JoinPath(XuiEventCommon46.Instance.strWorkingDirectory, XuiEventCommon46.Instance.driFolder.InputFolder), XuiEventCommon46.Instance.driFolder.InputFolder_Input)
        strErrorDirectory = jnGeneral.JoinPath(jnGeneral.JoinPath(XuiEventCommon46.Instance.strWorkingDirectory, XuiEventCommon46.Instance.driFolder.InputFolder), XuiEventCommon46.Instance.driFolder.InputFolder_Error)
        strProcessedDirectory = jnGeneral.JoinPath(jnGeneral.JoinPath(XuiEventCommon46.Instance.strWorkingDirectory, XuiEventCommon46.Instance.driFolder.InputFolder), XuiEventCommon46.Instance.driFolder.InputFolder_Processed)

        'set the starting directories
        listViewInput.CurrentDirectory = strInputDirectory
        listViewError.CurrentDirectory = strErrorDirectory
        listViewProcessed.CurrentDirectory = strProcessedDirectory

        ' A yellow status means either control file is present in the working directory; Or
        ' evaluates both existence checks, not just the first.
        If DoesFileExist(jnGeneral.JoinPath(XuiEventCommon46.Instance.strWorkingDirectory, reqInputFolder.ProessingControlFileName)) = True Or _
            DoesFileExist(jnGeneral.JoinPath(XuiEventCommon46.Instance.strWorkingDirectory, reqInputFolder.Qr1to2TransFileName)) = True Then
            ProcessingStatus(Color.Yellow)
        Else
            ProcessingStatus(Color.Transparent, Color.Black, eForeColor.Black)
        End If

        ' Filling the lists once here means they are not empty while waiting for the first timer
        ' tick.
        jnRefreshQueues()

        Timer1RefreshQueues.Start()

        'determine if there is a logfile to display
        updLastUpdateLogger.CurrentFilePath = JoinPath(XuiEventCommon46.Instance.driFolder.LogFolder, reqLogging.ErrorLogFileName)

        ' The log path is built from the log folder alone, not from the working directory, and the
        ' button is shown only when that file exists.
        If DoesFileExist(JoinPath(XuiEventCommon46.Instance.driFolder.LogFolder, reqLogging.ErrorLogFileName)) Then
            btnShowLogger.Visible = True
        Else
            btnShowLogger.Visible = False
        End If

        'set current tab to input queue
        ShowQueueRequests(Me)

    End Sub

    ''' <summary>
    ''' Each tick re-reads every queue, so files added or removed by other processes show up without
    ''' user action.
    ''' </summary>
    Private Sub Timer1RefreshQueues_Tick(sender As Object, e As EventArgs) Handles Timer1RefreshQueues.Tick
        jnRefreshQueues()
    End Sub

    Private Sub JnButtonClearInput_Click(sender As Object, e As EventArgs) Handles JnButtonClearInput.Click
        jnDeleteDirectoryFiles(strInputDirectory)
    End Sub

    Private Sub JnButtonClearError_Click(sender As Object, e As EventArgs) Handles JnButtonClearError.Click
        jnDeleteDirectoryFiles(strErrorDirectory)
    End Sub

    Private Sub JnButtonClearProcessed_Click(sender As Object, e As EventArgs) Handles JnButtonClearProcessed.Click
        jnDeleteDirectoryFiles(strProcessedDirectory)
    End Sub

    Private Sub JnButtonOpenInputQueue_Click(sender As Object, e As EventArgs) Handles JnButtonOpenQueues.Click
        ' The control file sits in an InputQueue_v2 subfolder of the input directory and opens
        ' with the program associated with it.
        Call Process.Start(JoinPath(strInputDirectory, "InputQueue_v2", reqInputFolder.ProessingControlFileName))
    End Sub
    ''' <summary>
    ''' The clear button for each of the three queues calls this with its folder.
    ''' </summary>
    Private Sub jnDeleteDirectoryFiles(ByVal strDirectory As String)

        Try

            ' Choosing Cancel returns before any file is listed or deleted.
            If MsgBox("Are you sure you want to delete all files in " & vbCrLf & strDirectory & "?", MsgBoxStyle.OkCancel, "Confirm Delete") = MsgBoxResult.Cancel Then Exit Sub

            Dim strFiles() As String
            Dim i As Integer

            'Get a list of the files to process.
            strFiles = IO.Directory.GetFiles(strDirectory, "*.rr")

            'Loop thru the array and delete it
            For i = 0 To strFiles.Length - 1
                DeleteFile(strFiles(i))
            Next

        Catch ex As Exception
            ' Any exception, from the listing or from a single delete, stops the loop, so files
            ' after the failing one remain.
            MsgBox("Error: " & ex.Message)
            ProcessFatalError()
        End Try
    End Sub

    Private Sub JnButtonOpenServices_Click(sender As Object, e As EventArgs) Handles JnButtonOpenServices.Click
        Try
            Call Process.Start("Services.msc")
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            ProcessFatalError()
        End Try
    End Sub

    Private Sub JnButtonOpenEventViewer_Click(sender As Object, e As EventArgs) Handles JnButtonOpenEventViewer.Click
        Try
            Call Process.Start("Eventvwr.msc")
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            ProcessFatalError()
        End Try
    End Sub

    ''' <summary>
    ''' The item's Name holds the file's full path; the list is disabled while the request is moved.
    ''' </summary>
    Private Sub ListViewError_DoubleClick(sender As Object, e As EventArgs) Handles ListViewError.DoubleClick
        Dim strFullPath As String = ""
        If listViewError.SelectedItems.Count > 0 Then
            strFullPath = listViewError.SelectedItems(0).Name
            listViewError.Enabled = False
            Dim req As reqInputFolder = reqInputFolder.DeserializeRequest(strFullPath)
            ' A request whose MainTxt24_TransIdent is ABC is written to the input folder as ABC
            ' followed by reqfileext.
            req.SerializeRequest(JoinPath(strInputDirectory, req.MainTxt24_TransIdent & reqInputFolder.reqfileext))
            ' The new copy is written before the source is deleted, so a failed write leaves the
            ' error file in place.
            IO.File.Delete(strFullPath)
            jnRefreshQueues()
            Call ProcessingLogEvent(Me, strFullPath)
            listViewError.Enabled = True
            Timer1RefreshQueues.Start()
        End If
    End Sub

    Private Sub ListViewInput_DoubleClick(sender As Object, e As EventArgs) Handles ListViewInput.DoubleClick
        Dim strFullPath As String = ""
        If listViewInput.SelectedItems.Count > 0 Then
            strFullPath = listViewInput.SelectedItems(0).Name
            listViewInput.Enabled = False
            Dim req As reqInputFolder = reqInputFolder.DeserializeRequest(strFullPath)
            ' When the selected file already has this name, the target equals the source; the
            ' comparison below ignores case.
            Dim strRequeuedPath As String = JoinPath(strInputDirectory, req.MainTxt24_TransIdent & reqInputFolder.reqfileext)
            req.SerializeRequest(strRequeuedPath)
            ' A request already named after its transaction ident was just rewritten in place.
            If String.Compare(strRequeuedPath, strFullPath, True) <> 0 Then IO.File.Delete(strFullPath)
            jnRefreshQueues()
            Call ProcessingLogEvent(Me, strFullPath)
            listViewInput.Enabled = True
            Timer1RefreshQueues.Start()
        End If
    End Sub

    Private Sub ListViewProcessed_DoubleClick(sender As Object, e As EventArgs) Handles ListViewProcessed.DoubleClick
        Dim strFullPath As String = ""
        If listViewProcessed.SelectedItems.Count > 0 Then
            strFullPath = listViewProcessed.SelectedItems(0).Name
            listViewProcessed.Enabled = False
            Dim req As reqInputFolder = reqInputFolder.DeserializeRequest(strFullPath)
            ' Processed requests are requeued into the input folder the same way error requests
            ' are.
            req.SerializeRequest(JoinPath(strInputDirectory, req.MainTxt24_TransIdent & reqInputFolder.reqfileext))
            IO.File.Delete(strFullPath)
            jnRefreshQueues()
            Call ProcessingLogEvent(Me, strFullPath)
            listViewProcessed.Enabled = True
            Timer1RefreshQueues.Start()
            ' After the move, the view switches back to the input queue, where the requeued
            ' request now appears.
            ShowQueueRequests(Me)

        End If
    End Sub


End Class
