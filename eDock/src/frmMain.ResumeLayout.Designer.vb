Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cboPSItemGrade.ThemeName = "Windows8"
        Me.txtPSItemNetWt.AutoCompleteMode = "0"
        Me.txtPSItemNetWt.AutoCompleteSource = "128"
        Me.txtPSItemNetWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPSItemNetWt.Font = New System.Drawing.Font("Segoe UI Light", 8.25!)
        Me.txtPSItemNetWt.Location = New System.Drawing.Point(766, 91)
        Me.txtPSItemNetWt.Multiline = False
        Me.txtPSItemNetWt.Name = "txtPSItemNetWt"
        Me.txtPSItemNetWt.OSKNumpad = True
        Me.txtPSItemNetWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPSItemNetWt.PlaceHolder = ""
        Me.txtPSItemNetWt.ReadOnlyText = True
        Me.txtPSItemNetWt.Size = New System.Drawing.Size(126, 40)
        Me.txtPSItemNetWt.TabIndex = 145
        Me.txtPSItemNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPSItemEquipAdjWt.AutoCompleteMode = "0"
        Me.txtPSItemEquipAdjWt.AutoCompleteSource = "128"
        Me.txtPSItemEquipAdjWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPSItemEquipAdjWt.Location = New System.Drawing.Point(636, 91)
        Me.txtPSItemEquipAdjWt.Multiline = False
        Me.txtPSItemEquipAdjWt.Name = "txtPSItemEquipAdjWt"
        Me.txtPSItemEquipAdjWt.OSKNumpad = True
        Me.txtPSItemEquipAdjWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPSItemEquipAdjWt.PlaceHolder = ""
        Me.txtPSItemEquipAdjWt.ReadOnlyText = True
        Me.txtPSItemEquipAdjWt.Size = New System.Drawing.Size(56, 40)
        Me.txtPSItemEquipAdjWt.TabIndex = 141
        Me.txtPSItemEquipAdjWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPSItemEquipWt.AutoCompleteMode = "0"
        Me.txtPSItemEquipWt.AutoCompleteSource = "128"
        Me.txtPSItemEquipWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPSItemEquipWt.Location = New System.Drawing.Point(574, 91)
        Me.txtPSItemEquipWt.Multiline = False
        Me.txtPSItemEquipWt.Name = "txtPSItemEquipWt"
        Me.txtPSItemEquipWt.OSKNumpad = True
        Me.txtPSItemEquipWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPSItemEquipWt.PlaceHolder = ""
        Me.txtPSItemEquipWt.ReadOnlyText = False
        Me.txtPSItemEquipWt.Size = New System.Drawing.Size(56, 40)
        Me.txtPSItemEquipWt.TabIndex = 5
        Me.txtPSItemEquipWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPSItemUOM.AutoCompleteMode = "0"
        Me.txtPSItemUOM.AutoCompleteSource = "128"
        Me.txtPSItemUOM.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPSItemUOM.Location = New System.Drawing.Point(467, 91)
        Me.txtPSItemUOM.Multiline = False
        Me.txtPSItemUOM.Name = "txtPSItemUOM"
        Me.txtPSItemUOM.OSKNumpad = False
        Me.txtPSItemUOM.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPSItemUOM.PlaceHolder = ""
        Me.txtPSItemUOM.ReadOnlyText = True
        Me.txtPSItemUOM.Size = New System.Drawing.Size(38, 40)
        Me.txtPSItemUOM.TabIndex = 134
        Me.txtPSItemUOM.Text = "LBS"
        Me.txtPSItemUOM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPSItemAltName.AutoCompleteMode = "0"
        Me.txtPSItemAltName.AutoCompleteSource = "128"
        Me.txtPSItemAltName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPSItemAltName.Location = New System.Drawing.Point(18, 194)
        Me.txtPSItemAltName.Multiline = False
        Me.txtPSItemAltName.Name = "txtPSItemAltName"
        Me.txtPSItemAltName.OSKNumpad = False
        Me.txtPSItemAltName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPSItemAltName.PlaceHolder = ""
        Me.txtPSItemAltName.ReadOnlyText = False
        Me.txtPSItemAltName.Size = New System.Drawing.Size(272, 40)
        Me.txtPSItemAltName.TabIndex = 1
        Me.txtPSItemAltName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPSItemWt.AutoCompleteMode = "0"
        Me.txtPSItemWt.AutoCompleteSource = "128"
        Me.txtPSItemWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPSItemWt.Location = New System.Drawing.Point(373, 91)
        Me.txtPSItemWt.Multiline = False
        Me.txtPSItemWt.Name = "txtPSItemWt"
        Me.txtPSItemWt.OSKNumpad = True
        Me.txtPSItemWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPSItemWt.PlaceHolder = ""
        Me.txtPSItemWt.ReadOnlyText = False
        Me.txtPSItemWt.Size = New System.Drawing.Size(95, 40)
        Me.txtPSItemWt.TabIndex = 4
        Me.txtPSItemWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPSItemUnits.AutoCompleteMode = "0"
        Me.txtPSItemUnits.AutoCompleteSource = "128"
        Me.txtPSItemUnits.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPSItemUnits.Location = New System.Drawing.Point(233, 255)
        Me.txtPSItemUnits.Multiline = False
        Me.txtPSItemUnits.Name = "txtPSItemUnits"
        Me.txtPSItemUnits.OSKNumpad = True
        Me.txtPSItemUnits.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPSItemUnits.PlaceHolder = ""
        Me.txtPSItemUnits.ReadOnlyText = False
        Me.txtPSItemUnits.Size = New System.Drawing.Size(56, 40)
        Me.txtPSItemUnits.TabIndex = 3
        Me.txtPSItemUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chkPSItemAdjust.Location = New System.Drawing.Point(574, 64)
        Me.chkPSItemAdjust.Name = "chkPSItemAdjust"
        Me.chkPSItemAdjust.Size = New System.Drawing.Size(28, 27)
        Me.chkPSItemAdjust.TabIndex = 6
        Me.chkPSItemAdjust.UseVisualStyleBackColor = True
        Me.ETextBox1.AutoSize = False
        Me.ETextBox1.Location = New System.Drawing.Point(262, 18)
        Me.ETextBox1.Name = "ETextBox1"
        Me.ETextBox1.Size = New System.Drawing.Size(36, 21)
        Me.ETextBox1.TabIndex = 65
        Me.ETextBox7.AutoSize = False
        Me.ETextBox7.Location = New System.Drawing.Point(176, 18)
        Me.ETextBox7.Name = "ETextBox7"
        Me.ETextBox7.Size = New System.Drawing.Size(36, 21)
        Me.ETextBox7.TabIndex = 63
        Me.ETextBox8.AutoSize = False
        Me.ETextBox8.Location = New System.Drawing.Point(89, 18)
        Me.ETextBox8.Name = "ETextBox8"
        Me.ETextBox8.Size = New System.Drawing.Size(36, 21)
        Me.ETextBox8.TabIndex = 61
        Me.ETextBox9.AutoSize = False
        Me.ETextBox9.Location = New System.Drawing.Point(2, 18)
        Me.ETextBox9.Name = "ETextBox9"
        Me.ETextBox9.Size = New System.Drawing.Size(36, 21)
        Me.ETextBox9.TabIndex = 59
        Me.ETextBox10.AutoSize = False
        Me.ETextBox10.Location = New System.Drawing.Point(2, 18)
        Me.ETextBox10.Name = "ETextBox10"
        Me.ETextBox10.Size = New System.Drawing.Size(36, 21)
        Me.ETextBox10.TabIndex = 0
        Me.cboOrderNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboOrderNo.AutoSize = False
        Me.cboOrderNo.DefaultItemsCountInDropDown = 8
        Me.cboOrderNo.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboOrderNo.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboOrderNo.Location = New System.Drawing.Point(183, 326)
        Me.cboOrderNo.Name = "cboOrderNo"
        Me.cboOrderNo.Size = New System.Drawing.Size(399, 40)
        Me.cboOrderNo.TabIndex = 135
        Me.cboOrderNo.ThemeName = "Windows8"
        Me.cboActivity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboActivity.AutoSize = False
        Me.cboActivity.DefaultItemsCountInDropDown = 8
        Me.cboActivity.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboActivity.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboActivity.Location = New System.Drawing.Point(183, 102)
        Me.cboActivity.Name = "cboActivity"
        Me.cboActivity.Size = New System.Drawing.Size(153, 40)
        Me.cboActivity.TabIndex = 133
        Me.cboActivity.ThemeName = "Windows8"
        Me.cboWksLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboWksLocation.AutoSize = False
        Me.cboWksLocation.DefaultItemsCountInDropDown = 8
        Me.cboWksLocation.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboWksLocation.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboWksLocation.Location = New System.Drawing.Point(183, 270)
        Me.cboWksLocation.Name = "cboWksLocation"
        Me.cboWksLocation.Size = New System.Drawing.Size(399, 40)
        Me.cboWksLocation.TabIndex = 2
        Me.cboWksLocation.ThemeName = "Windows8"
        Me.dtWksRcvDt.AutoSize = False
        Me.dtWksRcvDt.CalendarSize = New System.Drawing.Size(400, 400)
        Me.dtWksRcvDt.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.dtWksRcvDt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtWksRcvDt.Location = New System.Drawing.Point(183, 158)
        Me.dtWksRcvDt.Name = "dtWksRcvDt"
        Me.dtWksRcvDt.Size = New System.Drawing.Size(153, 40)
        Me.dtWksRcvDt.TabIndex = 1
        Me.dtWksRcvDt.TabStop = False
        Me.dtWksRcvDt.Text = "1/13/2015"
        Me.dtWksRcvDt.ThemeName = "Windows8"
        Me.dtWksRcvDt.Value = New Date(2015, 1, 13, 10, 30, 40, 332)
        Me.cboWksAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboWksAccount.AutoSize = False
        Me.cboWksAccount.DefaultItemsCountInDropDown = 8
        Me.cboWksAccount.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboWksAccount.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboWksAccount.Location = New System.Drawing.Point(183, 216)
        Me.cboWksAccount.Name = "cboWksAccount"
        Me.cboWksAccount.Size = New System.Drawing.Size(399, 40)
        Me.cboWksAccount.TabIndex = 0
        Me.cboWksAccount.ThemeName = "Windows8"
        Me.cmdCreateWks.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCreateWks.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCreateWks.FlatAppearance.BorderSize = 0
        Me.cmdCreateWks.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdCreateWks.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.cmdCreateWks.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCreateWks.Font = New System.Drawing.Font("Segoe UI Light", 9.5!, System.Drawing.FontStyle.Bold)
        Me.cmdCreateWks.Location = New System.Drawing.Point(183, 390)
        Me.cmdCreateWks.Name = "cmdCreateWks"
        Me.cmdCreateWks.Size = New System.Drawing.Size(167, 53)
        Me.cmdCreateWks.TabIndex = 119
        Me.cmdCreateWks.Text = "CREATE"
        Me.cmdCreateWks.UseVisualStyleBackColor = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1167, 671)
        Me.Controls.Add(Me.PanelPRItem)
        Me.Controls.Add(Me.PanelPlantRcv)
        Me.Controls.Add(Me.PanelLogin)
        Me.Controls.Add(Me.PanelReceiving)
        Me.Controls.Add(Me.PanelRcvItem)
        Me.Controls.Add(Me.pnlCheck)
        Me.Controls.Add(Me.PanelSettings)
        Me.Controls.Add(Me.PanelHeader)
        Me.Controls.Add(Me.PanelShipping)
        Me.Controls.Add(Me.PanelOpen)
        Me.Controls.Add(Me.PanelPlantShip)
        Me.Controls.Add(Me.PanelPSItem)
        Me.Controls.Add(Me.pnlNewWks)
        Me.Font = New System.Drawing.Font("Segoe UI Light", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EDOCK"
        Me.PanelSettings.ResumeLayout(False)
        Me.PanelSettings.PerformLayout()
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelHeader.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelReceiving.ResumeLayout(False)
        Me.PanelReceiving.PerformLayout()
        Me.PanelReceiveHeader.ResumeLayout(False)
        Me.PanelReceiveHeader.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.PanelReceiveScale.ResumeLayout(False)
        Me.PanelReceiveScale.PerformLayout()
        Me.mnuRcv.ResumeLayout(False)
        Me.PanelOpen.ResumeLayout(False)
        Me.PanelOpen.PerformLayout()
        Me.PanelRcvItem.ResumeLayout(False)
        Me.PanelItemsRcv.ResumeLayout(False)
        Me.PanelRcvItemButtons.ResumeLayout(False)
        Me.PanelRcvItemButtons.PerformLayout()
        Me.picBW.ResumeLayout(False)
        Me.picBW.PerformLayout()
        CType(Me.cboBWUOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picRoll2.ResumeLayout(False)
        Me.picRoll2.PerformLayout()
        CType(Me.cboRwUom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDiaUom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picSheet.ResumeLayout(False)
        Me.picSheet.PerformLayout()
        CType(Me.cboSheetSizeNotUsed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSheetGrain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSheetSizeUomNotUsed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picRoll1.ResumeLayout(False)
        Me.picRoll1.PerformLayout()
        Me.PanelRcvItemDetail.ResumeLayout(False)
        Me.PanelRcvItemDetail.PerformLayout()
        Me.PanelRcvItemPlastics.ResumeLayout(False)
        Me.PanelRcvItemPlastics.PerformLayout()
        CType(Me.imgLock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLock1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelShipping.ResumeLayout(False)
        Me.PanelShipping.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.mnuShip.ResumeLayout(False)
        Me.PanelPlantRcv.ResumeLayout(False)
        Me.PanelPlantRcv.PerformLayout()
        Me.PanelPRRouteLabels.ResumeLayout(False)
        Me.PanelPRRouteLabels.PerformLayout()
        Me.PanelPRLabels.ResumeLayout(False)
        Me.PanelPRLabels.PerformLayout()
        Me.PanelPRScale.ResumeLayout(False)
        Me.PanelPRScale.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.PanelPlantShip.ResumeLayout(False)
        Me.PanelPlantShip.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.PanelPRItem.ResumeLayout(False)
        Me.PanelPRItemDetail.ResumeLayout(False)
        Me.PanelPRItemDetail.PerformLayout()
        Me.PanelPRItemRoute.ResumeLayout(False)
        Me.PanelPRItemRoute.PerformLayout()
        Me.PanelPRItemFields.ResumeLayout(False)
        Me.PanelPRItemFields.PerformLayout()
        Me.PanelPRItemButtons.ResumeLayout(False)
        Me.PanelPRItemButtons.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        CType(Me.UltraComboEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        CType(Me.UltraComboEditor6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPSItem.ResumeLayout(False)
        Me.PanelPSItemButtons.ResumeLayout(False)
        Me.PanelPSItemButtons.PerformLayout()
        Me.PanelPSItemDetail.ResumeLayout(False)
        Me.PanelPSItemDetail.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        CType(Me.UltraComboEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        CType(Me.UltraComboEditor12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraComboEditor14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNewWks.ResumeLayout(False)
        Me.pnlCheck.ResumeLayout(False)
        Me.pnlCheck.PerformLayout()
        Me.pnlChkRoll.ResumeLayout(False)
        Me.pnlChkRoll.PerformLayout()
        Me.pnlChkSheet.ResumeLayout(False)
        Me.pnlChkSheet.PerformLayout()
        Me.pnlSession.ResumeLayout(False)
        Me.pnlSession.PerformLayout()
        Me.PanelLogin.ResumeLayout(False)
        Me.PanelLoginFields.ResumeLayout(False)
        Me.PanelLoginFields.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRItemCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRItemLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRItemClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRItemEquip2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRItemEquip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRItemUnitType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRItemGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPREquipNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRTruckNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPRReceiveDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwPRItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRTradeType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRDept, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRDriver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRCarrier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPREquipType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPRAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCarrier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReceiveDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSheets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRcvItemRolls.ResumeLayout(False)
        Me.PanelRcvItemRolls.PerformLayout()
        CType(Me.cboSheetSizeUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSheetSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboConditionRoll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFinishRoll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLinearLengthUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCoreSizeUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRollWidthUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDiameterUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBasisWtUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInvClassRoll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboColorRoll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPlasticsMelt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInvClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLCondition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFinish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRcvItemDefault.ResumeLayout(False)
        Me.PanelRcvItemDefault.PerformLayout()
        CType(Me.cboColorDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboConditionDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInvClassDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUnitType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollLenUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollFinish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollCoreSizeUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollCondition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollRWUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollBWUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkRollDiameterUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkSheetSheetSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkSheetCondition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkSheetSheetSizeUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkSheetBWUOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkPhysicalJob, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChkUnitType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWarehouse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwShipItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboShipCarrier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShipDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboShipStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPSShipDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwPSItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPSCarrier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPSStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPSItemUnittype, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPSItemGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ETextBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWksLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtWksRcvDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWksAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
