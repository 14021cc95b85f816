Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents PanelShipping As System.Windows.Forms.Panel
    Friend WithEvents cmdShipDelete As eDockButton
    Friend WithEvents cmdShipLkup As eDockButton
    Friend WithEvents cmdBOL As eDockButton
    Friend WithEvents cmdShipAdd As eDockButton
    Friend WithEvents cmdShipRefresh As eDock.BorderlessButton
    Friend WithEvents cmdShipSave As eDock.BorderlessButton
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents cmdPackingList As eDockButton
    Friend WithEvents cmdOpenRefresh As eDock.BorderlessButton
    Friend WithEvents mnuShip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuShipDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRcv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRcvAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRcvEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRcvDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShipAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imListview As System.Windows.Forms.ImageList
    Friend WithEvents cmdLoadList As eDockButton
    Friend WithEvents cmdClearList As eDockButton
    Friend WithEvents PanelItemsRcv As System.Windows.Forms.Panel
    Friend WithEvents cmdItemSaveClose As System.Windows.Forms.Button
    Friend WithEvents cmdItemGrade As System.Windows.Forms.Button
    Friend WithEvents cmdItemContract As System.Windows.Forms.Button
    Friend WithEvents imOpenTicket As System.Windows.Forms.ImageList
    Friend WithEvents chkWebcam As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmdAddBulk As eDockButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cboFloorScale As iCombo
    Friend WithEvents cboTruckScale As iCombo
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents txtUnits As iTextBox
    Friend WithEvents txtTarePer As iTextBox
    Friend WithEvents txtWt_Adj As iTextBox
    Friend WithEvents txtQty As iTextBox
    Friend WithEvents txtWhseLoc As iTextBox
    Friend WithEvents txtComment As iTextBox
    Friend WithEvents txtRollNo As iTextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents PanelTabColor As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents cmdTicket As eDockButton

End Class
