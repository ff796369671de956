Partial Class frmMonitor
    Inherits DevComponents.DotNetBar.Office2007Form

    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents ReflectionImage1 As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents JnButtonOK As jnWindowsControlsLibrary.jnButtonControl
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxInput As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxProcessed As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxError As System.Windows.Forms.GroupBox
    Friend WithEvents ReflectionImageProcessed As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents ReflectionImageError As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents ReflectionImageInput As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents Timer1RefreshQueues As System.Windows.Forms.Timer
    Friend WithEvents ListViewProcessed As QueueListBox
    Friend WithEvents ListViewError As QueueListBox
    Friend WithEvents ListViewInput As QueueListBox
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxPauseMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents LabelLogFileMessage As System.Windows.Forms.Label
    Friend WithEvents JnButtonClearProcessed As jnWindowsControlsLibrary.jnButtonControl
    Friend WithEvents JnButtonClearError As jnWindowsControlsLibrary.jnButtonControl
    Friend WithEvents JnButtonClearInput As jnWindowsControlsLibrary.jnButtonControl
    Friend WithEvents JnButtonOpenQueues As jnWindowsControlsLibrary.jnButtonControl
    Friend WithEvents JnButtonOpenMonitor As jnWindowsControlsLibrary.jnButtonControl
    Friend WithEvents JnButtonOpenEventViewer As jnWindowsControlsLibrary.jnButtonControl
    Friend WithEvents JnButtonOpenServices As jnWindowsControlsLibrary.jnButtonControl
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelFile As System.Windows.Forms.Label
    Friend WithEvents LabelMail As System.Windows.Forms.Label
    Friend WithEvents rbInputSortNewestToOldest As System.Windows.Forms.RadioButton
    Friend WithEvents rbInputSortOldestToNewest As System.Windows.Forms.RadioButton
    Friend WithEvents rbErrorSortNewestToOldest As System.Windows.Forms.RadioButton
    Friend WithEvents rbErrorSortOldestToNewest As System.Windows.Forms.RadioButton
    Friend WithEvents rbProcessedSortNewestToOldest As System.Windows.Forms.RadioButton
    Friend WithEvents rbProcessedSortOldestToNewest As System.Windows.Forms.RadioButton
    Friend WithEvents updLastUpdateLogger As LogFileView
    Friend WithEvents btnShowLogger As jnWindowsControlsLibrary.jnButtonControl
End Class
