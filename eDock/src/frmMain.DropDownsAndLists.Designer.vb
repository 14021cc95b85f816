Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboPSCarrier As [tlDropDown]
    Friend WithEvents cboPSItemGrade As [tlDropDown]
    Friend WithEvents cboPSItemUnittype As [tlDropDown]
    Friend WithEvents lvwOpen As [tlListView]
    Friend WithEvents lvwPRItems As [tlListView]
    Friend WithEvents lvwPSItems As [tlListView]
    Friend WithEvents txtPSShipDt As [tlDateTimePicker]
    Friend WithEvents txtPRReceiveDt As [tlDateTimePicker]
    Friend WithEvents cboPRItemEquip2 As [tlDropDown]
    Friend WithEvents txtPRItemEquipAdjWt2 As [iTextBox]
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents txtPRItemEquipUnit2 As [iTextBox]
    Friend WithEvents txtPRItemEquipWt2 As [iTextBox]
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label161 As System.Windows.Forms.Label
    Friend WithEvents txtPRItemEquipAdjWtTotal As [iTextBox]
    Friend WithEvents PanelLoginFields As System.Windows.Forms.Panel
    Friend WithEvents lblPRNetWt As System.Windows.Forms.Label
    Friend WithEvents Label180 As System.Windows.Forms.Label
    Friend WithEvents lblPRGrossWt As System.Windows.Forms.Label
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents lblPRTareWt As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents cmdPRBalance As [eDockButton]
    Friend WithEvents lblPRTicketAdjustment As System.Windows.Forms.Label
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents cboCarrier As [tlDropDown]
    Friend WithEvents txtReceiveDt As [tlDateTimePicker]
    Friend WithEvents cboStatus As [tlDropDown]
    Friend WithEvents cboGrade As [tlDropDown]
    Friend WithEvents cboInvClass As [tlDropDown]
    Friend WithEvents cboUnitType As [tlDropDown]
    Friend WithEvents cboPlasticsMelt As [tlDropDown]
    Friend WithEvents cboColor As [tlDropDown]
    Friend WithEvents cboFinish As [tlDropDown]
    Friend WithEvents cboLCondition As [tlDropDown]
    Friend WithEvents cboShipCarrier As [tlDropDown]
    Friend WithEvents txtShipDt As [tlDateTimePicker]
    Friend WithEvents cboShipStatus As [tlDropDown]
End Class
