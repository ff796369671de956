''' <summary>
''' Small borderless notice shown while the monitor window loads; its text is set by the caller.
''' </summary>
Public Class frmPleaseWait
End Class
