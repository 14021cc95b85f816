Imports System.Windows.Forms

''' -----------------------------------------------------------------------------
''' Project	 : eDock
''' Class	 : ListViewXP
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Performance enhancements over standard listview
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class ListViewXP
    Inherits ListView

    ''' <summary>
    ''' Details view. The selection stays highlighted after focus leaves, and columns cannot be
    ''' dragged into a new order.
    ''' </summary>
    Public Sub New()
        DoubleBuffered = True
        View = View.Details
        AllowColumnReorder = False
        HideSelection = False
    End Sub

End Class
