' Holds the state for a Windows service built on ServiceBase: polling intervals and last-check
' times, a timer, twenty numbered process slots plus five dedicated ones, and an in-use flag for
' each. Every setting and starting flag is read from ConstantTable during field initialization,
' before the constructor body runs. The constructor then calls InitializeComponent and makes two
' calls using StringTable entries.
Imports System.Threading
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports Instances

Partial Public Class jnServiceReportRunnerEventServer
    Inherits System.ServiceProcess.ServiceBase
#Region " Service Attributes "

    Friend Const strEventLogSource As String = "JNRRB_ES"
    Friend Const strEventLogSourceLog As String = "JNRRB_ES Log"

    Private strInputDirectoryToWatch As String = ""
    Private strExecutablePathAndFileName As String = ""
    ''' <summary>
    ''' These three integers are read once per instance and keep their values unless other code
    ''' reassigns them.
    ''' </summary>
    Private intMaxBatchProcesses As Integer = ConstantTable.ReadInt32(2020)
    Private intIntervalMinutesFilesSQL As Integer = ConstantTable.ReadInt32(2024)
    Private intIntervalMinutesMail As Integer = ConstantTable.ReadInt32(2028)
    ''' <summary>
    ''' Each of these fields calls SingletonHolder015.Invoke separately, so the two last-checked
    ''' times come from two distinct calls made in declaration order.
    ''' </summary>
    Private dtLastTimeFilesSQLChecked As Date = SingletonHolder015.Invoke()
    Private dtLastTimeMailChecked As Date = SingletonHolder015.Invoke()
    ''' <summary>
    ''' Any nonzero table value gives True, so both 1 and -1 set the flag and only 0 clears it. The
    ''' same rule holds for every Boolean read below.
    ''' </summary>
    Private bServiceIsPausedOrStopped As Boolean = ConstantTable.ReadInt32(2032) <> 0
    Private bLogCheckIncrements As Boolean = ConstantTable.ReadInt32(2036) <> 0

    'add a timer
    Private mvTimer As New System.Timers.Timer(ConstantTable.ReadDouble(2040))

    ''' <summary>
    ''' These names line up by number with the Process fields and the in-use flags, so a change to
    ''' one slot must keep all three in step.
    ''' </summary>
    Private strProcess1 As String
    Private strProcess2 As String
    Private strProcess3 As String
    Private strProcess4 As String
    Private strProcess5 As String
    Private strProcess6 As String
    Private strProcess7 As String
    Private strProcess8 As String
    Private strProcess9 As String
    Private strProcess10 As String
    Private strProcess11 As String
    Private strProcess12 As String
    Private strProcess13 As String
    Private strProcess14 As String
    Private strProcess15 As String
    Private strProcess16 As String
    Private strProcess17 As String
    Private strProcess18 As String
    Private strProcess19 As String
    Private strProcess20 As String

    ''' <summary>
    ''' New Process only builds an object and starts nothing. Start throws InvalidOperationException
    ''' until a file name is set.
    ''' </summary>
    Private _process1 As New Process
    Private _process2 As New Process
    Private _process3 As New Process
    Private _process4 As New Process
    Private _process5 As New Process
    Private _process6 As New Process
    Private _process7 As New Process
    Private _process8 As New Process
    Private _process9 As New Process
    Private _process10 As New Process
    Private _process11 As New Process
    Private _process12 As New Process
    Private _process13 As New Process
    Private _process14 As New Process
    Private _process15 As New Process
    Private _process16 As New Process
    Private _process17 As New Process
    Private _process18 As New Process
    Private _process19 As New Process
    Private _process20 As New Process

    ''' <summary>
    ''' These five stand apart from the numbered slots, making twenty-five Process objects per
    ''' service instance.
    ''' </summary>
    Private myProcess_AutoPrintEvents As New Process
    Private myProcess_RPTEvents As New Process
    Private myProcess_MailEvents As New Process
    Private myProcess_FileEvents As New Process
    Private myProcess_SQLEvents As New Process

    ''' <summary>
    ''' Starting values come from table entries four apart: slot 1 reads 2048 and slot 20 reads 2048
    ''' + 4 × 19 = 2124.
    ''' </summary>
    Private myProcess_1_InUse As Boolean = ConstantTable.ReadInt32(2048) <> 0
    Private myProcess_2_InUse As Boolean = ConstantTable.ReadInt32(2052) <> 0
    Private myProcess_3_InUse As Boolean = ConstantTable.ReadInt32(2056) <> 0
    Private myProcess_4_InUse As Boolean = ConstantTable.ReadInt32(2060) <> 0
    Private myProcess_5_InUse As Boolean = ConstantTable.ReadInt32(2064) <> 0
    Private myProcess_6_InUse As Boolean = ConstantTable.ReadInt32(2068) <> 0
    Private myProcess_7_InUse As Boolean = ConstantTable.ReadInt32(2072) <> 0
    Private myProcess_8_InUse As Boolean = ConstantTable.ReadInt32(2076) <> 0
    Private myProcess_9_InUse As Boolean = ConstantTable.ReadInt32(2080) <> 0
    Private myProcess_10_InUse As Boolean = ConstantTable.ReadInt32(2084) <> 0
    Private myProcess_11_InUse As Boolean = ConstantTable.ReadInt32(2088) <> 0
    Private myProcess_12_InUse As Boolean = ConstantTable.ReadInt32(2092) <> 0
    Private myProcess_13_InUse As Boolean = ConstantTable.ReadInt32(2096) <> 0
    Private myProcess_14_InUse As Boolean = ConstantTable.ReadInt32(2100) <> 0
    Private myProcess_15_InUse As Boolean = ConstantTable.ReadInt32(2104) <> 0
    Private myProcess_16_InUse As Boolean = ConstantTable.ReadInt32(2108) <> 0
    Private myProcess_17_InUse As Boolean = ConstantTable.ReadInt32(2112) <> 0
    Private myProcess_18_InUse As Boolean = ConstantTable.ReadInt32(2116) <> 0
    Private myProcess_19_InUse As Boolean = ConstantTable.ReadInt32(2120) <> 0
    Private myProcess_20_InUse As Boolean = ConstantTable.ReadInt32(2124) <> 0
    ''' <summary>
    ''' The flags for the dedicated processes continue the same step of four, from 2128 through
    ''' 2144.
    ''' </summary>
    Private myProcess_AutoPrintEvents_InUse As Boolean = ConstantTable.ReadInt32(2128) <> 0
    Private myProcess_RPTEvents_InUse As Boolean = ConstantTable.ReadInt32(2132) <> 0
    Private myProcess_MailEvents_InUse As Boolean = ConstantTable.ReadInt32(2136) <> 0
    Private myProcess_FileEvents_InUse As Boolean = ConstantTable.ReadInt32(2140) <> 0
    Private myProcess_SQLEvents_InUse As Boolean = ConstantTable.ReadInt32(2144) <> 0

    Private bSearchAutoPrintFolder As Boolean = ConstantTable.ReadInt32(2148) <> 0

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Visual Basic runs every field initializer before this body, so all table reads and object
    ''' creation are already done. A timer interval of zero or less from ReadDouble(2040) would make
    ''' System.Timers.Timer throw ArgumentException before this point.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        ' InstanceHolder29 receives entries 156 and 11665, and it runs only when
        ' SingletonHolder046 returns False for entry 156.
        If Not SingletonHolder046.Invoke(StringTable.ReadString(156)) Then
            InstanceHolder29.Invoke(StringTable.ReadString(156), StringTable.ReadString(11665))
        End If
        ' This call runs whichever way the check went. CType accepts any integer as an
        ' EventLogEntryType without checking that it names a defined member.
        SingletonHolder004.Invoke(StringTable.ReadString(156), StringTable.ReadString(11690), CType(ConstantTable.ReadInt32(2152), EventLogEntryType))

    End Sub
#End Region

End Class
