Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblItemScaleTitleS As System.Windows.Forms.Label
    Friend WithEvents cboChkSheetSheetSize As eDock.tlComboBox
    Friend WithEvents Label203 As System.Windows.Forms.Label
    Friend WithEvents txtChkSheetCount As eDock.iTextBox
    Friend WithEvents Label205 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents chkPostDate As System.Windows.Forms.CheckBox
    Friend WithEvents cboPREquipNo As eDock.tlComboBox
    Friend WithEvents cboPRTruckNo As eDock.tlComboBox
    Friend WithEvents txtPREquipNo As eDock.iTextBox
    Friend WithEvents txtPRTruckNo As eDock.iTextBox
    Friend WithEvents txtChkSheetCondition As eDock.iTextBox
    Friend WithEvents txtChkSheetSize As eDock.iTextBox
    Friend WithEvents txtChkRollCondition As eDock.iTextBox
    Friend WithEvents chkRecyclingMode As System.Windows.Forms.CheckBox
    Friend WithEvents cboRecyclingMode As eDock.iCombo

    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtPSCarrier As eDock.iTextBox
    Friend WithEvents cboScaleUOM As eDock.iCombo
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents cmdChkPrint As System.Windows.Forms.Button

    Friend WithEvents txtChkPrintDisabled As eDock.DBLabel
    Friend WithEvents chkSearchItemNo As System.Windows.Forms.CheckBox
    Friend WithEvents cmdPSNote As eDock.BorderlessButton
    Friend WithEvents cmdSearchScaled As System.Windows.Forms.Button
    Friend WithEvents cmdSearchStarted As System.Windows.Forms.Button
    Friend WithEvents cmdSearchCompleted As System.Windows.Forms.Button
    Friend WithEvents cmdSearchReceiving As System.Windows.Forms.Button
    Friend WithEvents cmdSearchShipping As System.Windows.Forms.Button
    Friend WithEvents cmdSearchToday As System.Windows.Forms.Button
    Friend WithEvents cmdSearchThisWeek As System.Windows.Forms.Button
    Friend WithEvents cmdSearch30Days As System.Windows.Forms.Button
    Friend WithEvents cmdSearchAll As System.Windows.Forms.Button
    Friend WithEvents cmdSearchOpen As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdSearchGraded As System.Windows.Forms.Button
  Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtConnPassword As eDock.iTextBox
    Friend WithEvents chkRequireSerial As System.Windows.Forms.CheckBox
    Friend WithEvents txtChkRollCoreSize As eDock.iTextBox
    Friend WithEvents cboChkRollCoreSizeUOM As eDock.tlDropDown
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents Label167 As System.Windows.Forms.Label
    Friend WithEvents txtChkRollComments As eDock.iTextBox
    Friend WithEvents txtChkRollClass As eDock.iTextBox
    Friend WithEvents Label210 As System.Windows.Forms.Label
End Class
