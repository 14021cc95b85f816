''' <summary>
''' Progress panel for start-up and refreshes: lblStatus tells the step. It is shown on its own
''' (found by its caption "eDock Status") or placed inside a panel by its Name "frmStatus".
''' </summary>
Public Class frmStatus
End Class
