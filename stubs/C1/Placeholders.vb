' Stands in for two ComponentOne namespaces eDock only imports (C1.C1Excel in General.ScalesAndWarehouses.vb,
' C1.Win.C1Report in General.InitForm.vb) and never uses; the real library can't be had here. One empty
' type each lets those Imports resolve.

Namespace C1.C1Excel
    Public NotInheritable Class ExcelNamespace
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace C1.Win.C1Report
    Public NotInheritable Class WinReportNamespace
        Private Sub New()
        End Sub
    End Class
End Namespace
