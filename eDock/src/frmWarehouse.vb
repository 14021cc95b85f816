' Lets the user pick a warehouse from a list and reports the choice through public members.
' Clicking an item stores its text in Warehouse and sets Tag to Ok; the close button sets Tag to
' Cancel and leaves Warehouse empty. The caller reads Tag and Warehouse after the form closes.
Imports Telerik.WinControls.UI

Public Class frmWarehouse
    Public Warehouse As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs)
        Me.Tag = MsgBoxResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on any item mouse click and reads the selected item's text.
    ''' </summary>
    Private Sub LvwWarehouse_DoubleClick(sender As Object, e As EventArgs) Handles lvwWarehouse.ItemMouseClick
        Me.Tag = MsgBoxResult.Ok
        Warehouse = Me.lvwWarehouse.SelectedItem.Text
        Me.Close()
    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Tag = MsgBoxResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' The close button swaps between the X and XGrey images as hover feedback.
    ''' </summary>
    Private Sub CmdClose_MouseEnter(sender As Object, e As EventArgs) Handles cmdClose.MouseEnter
        cmdClose.Image = My.Resources.XGrey

    End Sub

    Private Sub CmdClose_MouseLeave(sender As Object, e As EventArgs) Handles cmdClose.MouseLeave
        cmdClose.Image = My.Resources.X

    End Sub

End Class
