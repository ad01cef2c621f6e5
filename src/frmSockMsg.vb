''' <summary>
''' The network monitor: frmMainMDI.UpdateUIListBox adds a row to ListView1 for every reader message.
''' </summary>
Public Class frmSockMsg

End Class
