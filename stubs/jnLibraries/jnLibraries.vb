' STAND-IN for the maker's libraries jnGeneralLibrary46, jnReportRunnerLibrary46, jnCommonModule and
' jnWindowsControlsLibrary, which are not part of these sources: only the members the monitor
' window calls, doing their work. The queue folders come from the appSettings WorkingDirectory,
' InputFolder, InputFolder_Input, InputFolder_Error, InputFolder_Processed and LogFolder of the
' program's config file (relative to its folder).
Imports System.Configuration
Imports System.Windows.Forms
Imports System.Xml.Serialization

Namespace jnGeneralLibrary46

    Public Module jnGeneral

        Public Function JoinPath(ByVal strPath1 As String, ByVal strPath2 As String, Optional ByVal strPath3 As String = "") As String
            Return IO.Path.Combine(strPath1, strPath2, strPath3)
        End Function

        Public Function DoesFileExist(ByVal strFile As String) As Boolean
            Return IO.File.Exists(strFile)
        End Function

        Public Sub DeleteFile(ByVal strFile As String)
            IO.File.Delete(strFile)
        End Sub

        ' Ends the program's process; the caller has shown the error. (Under Mono, Environment.Exit
        ' with windows open hangs: the finalizer thread blocks on the X connection.)
        Public Sub ProcessFatalError()
            Diagnostics.Process.GetCurrentProcess().Kill()
        End Sub

    End Module

End Namespace

Namespace jnReportRunnerLibrary46

    Public Enum eForeColor
        Black
    End Enum

    Public Class QueueFolders
        Public InputFolder As String = ConfigurationManager.AppSettings("InputFolder")
        Public InputFolder_Input As String = ConfigurationManager.AppSettings("InputFolder_Input")
        Public InputFolder_Error As String = ConfigurationManager.AppSettings("InputFolder_Error")
        Public InputFolder_Processed As String = ConfigurationManager.AppSettings("InputFolder_Processed")
        Public LogFolder As String = XuiEventCommon46.FullPath("LogFolder")
    End Class

    Public Class XuiEventCommon46
        Public Shared ReadOnly Instance As New XuiEventCommon46
        Public strWorkingDirectory As String = FullPath("WorkingDirectory")
        Public driFolder As New QueueFolders

        Friend Shared Function FullPath(ByVal strKey As String) As String
            Return IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings(strKey)))
        End Function
    End Class

    ''' <summary>A report request, kept as XML.</summary>
    Public Class reqInputFolder
        Public Const reqfileext As String = ".xml"
        Public Const ProessingControlFileName As String = "Processing.ctl"
        Public Const Qr1to2TransFileName As String = "Qr1to2Trans.ctl"

        Public Property MainTxt24_TransIdent As String
        Public Property ReportFile As String

        Public Shared Function DeserializeRequest(ByVal strFile As String) As reqInputFolder
            Using oReader As New IO.StreamReader(strFile)
                Return DirectCast(New XmlSerializer(GetType(reqInputFolder)).Deserialize(oReader), reqInputFolder)
            End Using
        End Function

        Public Sub SerializeRequest(ByVal strFile As String)
            Using oWriter As New IO.StreamWriter(strFile)
                Call New XmlSerializer(GetType(reqInputFolder)).Serialize(oWriter, Me)
            End Using
        End Sub
    End Class

    Public Class reqLogging
        Public Const ErrorLogFileName As String = "ErrorLog.txt"
    End Class

End Namespace

Namespace jnCommonModule

    Public Module jnCommon

        ' Field number intIndex (from 0) of strText split at strDelimiter; "" past the last one.
        Public Function jnGetDelimitedField(ByVal strText As String, ByVal intIndex As Integer, ByVal strDelimiter As String) As String
            Dim strFields() As String = strText.Split({strDelimiter}, StringSplitOptions.None)
            Return If(intIndex < strFields.Length, strFields(intIndex), "")
        End Function

        Public Sub jnGroupboxSetTitle(ByVal oGroupBox As GroupBox, ByVal strTitle As String)
            oGroupBox.Text = strTitle
        End Sub

    End Module

    ''' <summary>A list item shown as its text; Name holds the full path it stands for.</summary>
    Public Class jnListBoxItemObject
        Public ReadOnly Property Text As String
        Public ReadOnly Property Name As String

        Public Sub New(ByVal strText As String, ByVal strName As String)
            Text = strText
            Name = strName
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

End Namespace

Namespace jnWindowsControlsLibrary

    Public Class jnButtonControl
        Inherits Button
    End Class

End Namespace
