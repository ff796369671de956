Imports jnWindowsControlsLibrary
Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMonitor
    Inherits DevComponents.DotNetBar.Office2007Form

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose even if disposing the components throws.
        Try
            ' The component container is only disposed when called from Dispose, not from the
            ' finalizer, because other managed objects may already have been finalized then.
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' At class level Dim declares Private fields, so only this form's code can read or set the
    ''' queue folder paths.
    ''' </summary>
    Dim strInputDirectory As String = ""
    Dim strErrorDirectory As String = ""
    Dim strProcessedDirectory As String = ""

    ''' <summary>
    ''' Shows the state of a queue run on the queue view: yellow while a run is in progress.
    ''' </summary>
    Private Sub ProcessingStatus(ByVal backColor As Color, Optional ByVal foreColor As Color = Nothing, Optional ByVal eFore As jnReportRunnerLibrary46.eForeColor = jnReportRunnerLibrary46.eForeColor.Black)
        PanelTop.BackColor = backColor
        If Not foreColor.IsEmpty Then PanelTop.ForeColor = foreColor
    End Sub

    ' Brings the input queue into view.
    Private Sub ShowQueueRequests(ByVal frm As frmMonitor)
        frm.ListViewInput.Select()
    End Sub

    ' Writes a dated line naming the requeued request to the error log that updLastUpdateLogger shows.
    Private Sub ProcessingLogEvent(ByVal frm As frmMonitor, ByVal strRequest As String)
        Dim strLog As String = IO.Path.Combine(jnReportRunnerLibrary46.XuiEventCommon46.Instance.driFolder.LogFolder, jnReportRunnerLibrary46.reqLogging.ErrorLogFileName)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strLog))
        IO.File.AppendAllText(strLog, Now.ToString("yyyy-MM-dd HH:mm:ss") & " Requeued " & strRequest & vbCrLf)
        frm.updLastUpdateLogger.CurrentFilePath = strLog
    End Sub

    ' A queue list that knows its folder.
    Friend Class QueueListBox
        Inherits ListBox
        Public Property CurrentDirectory As String
    End Class

    ' Shows the text of the file it is set to.
    Friend Class LogFileView
        Inherits TextBox
        Public WriteOnly Property CurrentFilePath As String
            Set(ByVal value As String)
                Text = If(IO.File.Exists(value), IO.File.ReadAllText(value), "")
            End Set
        End Property
    End Class

End Class
