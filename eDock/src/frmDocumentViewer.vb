''' <summary>
''' Report window: the callers load C1Report1, hand it to C1PrintPreviewControl1 and either show
''' the form or print from it.
''' </summary>
Public Class frmDocumentViewer
End Class
