''' <summary>
''' Shows an error reported by General.ErrorHandler. It is used from Catch blocks, so it holds no
''' code that can fail: OK, Enter, Esc and the window's X all just close it.
''' </summary>
Public Class frmErrorHandler
End Class
