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

End Class
