' Fills three list views with the XML files found in the input, error and processed directories,
' sorted by last write time in the direction each radio button selects. jnRefreshQueues drives the
' refresh: jnLoadAndSortInputDirectoryFiles supplies the sorted paths,
' jnLoadXMLTextAndParseAndReturnRPTFileName reads each file for the name to show, and
' jnIsDirectoryEmpty picks each group box title. The OK button stops the refresh timer before
' closing the form.
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports jnCommonModule

Partial Public Class frmMonitor
    Inherits Office2007Form

#Region "Declarations"


#End Region


    Private Sub jnRefreshQueues()
        ListViewInput.BeginUpdate()
        ListViewInput.Items.Clear()

        Dim iProcessingCount As Integer
        For Each strFileName As String In jnLoadAndSortInputDirectoryFiles(strInputDirectory, rbInputSortNewestToOldest.Checked)

            iProcessingCount += 1
            ListViewInput.Items.Add(New jnListBoxItemObject(jnLoadXMLTextAndParseAndReturnRPTFileName(strFileName), strFileName))
            ' Each item reads a file from disk, so messages are pumped between files to keep the
            ' form responsive.
            Application.DoEvents()
        Next
        ListViewInput.EndUpdate()

        ' The empty caption is chosen from a fresh directory listing rather than from the loop
        ' count.
        If jnIsDirectoryEmpty(strInputDirectory) Then
            jnGroupboxSetTitle(GroupBoxInput, My.Resources.strInputQueueCaptionEmpty)
        Else
            jnGroupboxSetTitle(GroupBoxInput, String.Format(My.Resources.strInputQueueCaption, iProcessingCount))
        End If

        ListViewError.BeginUpdate()
        ListViewError.Items.Clear()

        Dim iErrorCount As Integer

        For Each strFileName As String In jnLoadAndSortInputDirectoryFiles(strErrorDirectory, rbErrorSortNewestToOldest.Checked)

            iErrorCount += 1
            ListViewError.Items.Add(New jnListBoxItemObject(jnLoadXMLTextAndParseAndReturnRPTFileName(strFileName), strFileName))
            Application.DoEvents()
        Next
        ListViewError.EndUpdate()

        If jnIsDirectoryEmpty(strErrorDirectory) Then
            jnGroupboxSetTitle(GroupBoxError, My.Resources.strErrorQueueCaptionEmpty)
        Else
            jnGroupboxSetTitle(GroupBoxError, String.Format(My.Resources.strErrorQueueCaption, iErrorCount))
        End If

        ' iCount starts at the configured limit and rises by 10 per file, ending the loop once it
        ' passes 1000. With a limit of 900, ten files are listed and the eleventh takes it to
        ' 1010.
        Dim iCount As Integer = My.Settings.QueueCounterLimit
        Dim iProcessedCount As Integer
        ListViewProcessed.BeginUpdate()
        ListViewProcessed.Items.Clear()
        For Each strFileName As String In jnLoadAndSortInputDirectoryFiles(strProcessedDirectory, rbProcessedSortNewestToOldest.Checked)

            iCount += 10
            If iCount > 1000 Then Exit For

            iProcessedCount += 1
            ListViewProcessed.Items.Add(New jnListBoxItemObject(jnLoadXMLTextAndParseAndReturnRPTFileName(strFileName), strFileName))
            Application.DoEvents()
        Next
        ListViewProcessed.EndUpdate()

        If jnIsDirectoryEmpty(strProcessedDirectory) Then
            jnGroupboxSetTitle(GroupBoxProcessed, My.Resources.strCompletedQueueCaptionEmpty)
        Else
            ' This caption is joined to the count instead of being formatted like the other two.
            jnGroupboxSetTitle(GroupBoxProcessed, My.Resources.strCompletedQueueCaption + iProcessedCount.ToString)
        End If
    End Sub

    Private Function jnLoadAndSortInputDirectoryFiles(ByVal strDirectory As String, ByVal bNewestToOldest As Boolean) As Array
        Dim strWorkSpool() As String = IO.Directory.GetFiles(strDirectory, "*.xml")

        Dim strWorkSpoolSortList() As String = {}
        Dim strWorkSpoolSortDateList() As Date = {}

        Dim i As Integer
        For Each strFileName As String In strWorkSpool

            Dim file As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strFileName)
            ' Both arrays grow by one per file so a name and its date share index i.
            ReDim Preserve strWorkSpoolSortList(i)
            ReDim Preserve strWorkSpoolSortDateList(i)

            strWorkSpoolSortList(i) = strFileName
            strWorkSpoolSortDateList(i) = file.LastWriteTime

            i += 1
        Next

        ' Sorts the dates ascending and reorders the names in step, giving oldest first. Reversing
        ' the names alone then gives newest first. An empty directory yields an empty array.
        Array.Sort(strWorkSpoolSortDateList, strWorkSpoolSortList)
        If bNewestToOldest Then Array.Reverse(strWorkSpoolSortList)

        Return strWorkSpoolSortList
    End Function

    Private Function jnIsDirectoryEmpty(ByVal strDirectory As String) As Boolean
        Dim strWorkSpool() As String = IO.Directory.GetFiles(strDirectory, "*.xml")
        Return strWorkSpool.Length = 0
    End Function


    Private Function jnLoadXMLTextAndParseAndReturnRPTFileName(ByVal strFileName As String) As String
        ' The text after the opening ReportFile tag is cut at the closing tag. GetFileName then
        ' drops any directory part of the value.
        Return IO.Path.GetFileName(jnGetDelimitedField(jnGetDelimitedField(IO.File.ReadAllText(strFileName), 1, "<ReportFile>"), 0, "</ReportFile>"))
    End Function

    Private Sub JnButtonOK_Click(sender As Object, e As EventArgs) Handles JnButtonOK.Click
        ' The timer is stopped so no refresh fires while the form closes.
        Timer1RefreshQueues.Stop()

        Me.Close()
    End Sub


End Class
