Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'lblPSTotalNetWt
        '
        Me.lblPSTotalNetWt.Name = "lblPSTotalNetWt"
        Me.lblPSTotalNetWt.Size = New System.Drawing.Size(121, 17)
        Me.lblPSTotalNetWt.TabIndex = 112
        Me.lblPSTotalNetWt.Text = "0"
        Me.lblPSTotalNetWt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label157
        '
        Me.Label157.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label157.ForeColor = System.Drawing.Color.DimGray
        Me.Label157.Location = New System.Drawing.Point(129, 7)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(100, 17)
        Me.Label157.TabIndex = 110
        Me.Label157.Text = "Adjustment"
        Me.Label157.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label155
        '
        Me.Label155.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label155.ForeColor = System.Drawing.Color.DimGray
        Me.Label155.Location = New System.Drawing.Point(273, 7)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(80, 17)
        Me.Label155.TabIndex = 110
        Me.Label155.Text = "Total Net Wt"
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label162
        '
        Me.Label162.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label162.ForeColor = System.Drawing.Color.DimGray
        Me.Label162.Location = New System.Drawing.Point(26, 94)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(86, 17)
        Me.Label162.TabIndex = 128
        Me.Label162.Text = "Load #"
        '
        'PanelPRItem
        '
        Me.PanelPRItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PanelPRItem.Controls.Add(Me.PanelItemsPR)
        Me.PanelPRItem.Controls.Add(Me.PanelPRItemDetail)
        Me.PanelPRItem.Controls.Add(Me.PanelPRItemButtons)
        Me.PanelPRItem.Controls.Add(Me.Panel36)
        Me.PanelPRItem.Controls.Add(Me.Panel40)
        Me.PanelPRItem.Controls.Add(Me.Panel41)
        Me.PanelPRItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPRItem.Location = New System.Drawing.Point(0, 0)
        Me.PanelPRItem.Name = "PanelPRItem"
        Me.PanelPRItem.Size = New System.Drawing.Size(1167, 671)
        Me.PanelPRItem.TabIndex = 48
        '
        'PanelItemsPR
        '
        Me.PanelItemsPR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelItemsPR.AutoScroll = True
        Me.PanelItemsPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PanelItemsPR.Location = New System.Drawing.Point(0, 5)
        Me.PanelItemsPR.Name = "PanelItemsPR"
        Me.PanelItemsPR.Size = New System.Drawing.Size(232, 665)
        Me.PanelItemsPR.TabIndex = 101
        '
        'PanelPRItemDetail
        '
        Me.PanelPRItemDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPRItemDetail.BackColor = System.Drawing.Color.White
        Me.PanelPRItemDetail.Controls.Add(Me.PanelPRItemRoute)
        Me.PanelPRItemDetail.Controls.Add(Me.Panel14)
        Me.PanelPRItemDetail.Controls.Add(Me.lblPRItemNew)
        Me.PanelPRItemDetail.Controls.Add(Me.lblPRItemTicketNo)
        Me.PanelPRItemDetail.Controls.Add(Me.lblItemScale)
        Me.PanelPRItemDetail.Controls.Add(Me.lblItemScaleTitle)
        Me.PanelPRItemDetail.Controls.Add(Me.lblPRItemDetailID)
        Me.PanelPRItemDetail.Controls.Add(Me.PanelPRItemFields)
        Me.PanelPRItemDetail.Location = New System.Drawing.Point(231, 5)
        Me.PanelPRItemDetail.Name = "PanelPRItemDetail"
        Me.PanelPRItemDetail.Size = New System.Drawing.Size(936, 588)
        Me.PanelPRItemDetail.TabIndex = 145
        '
        'PanelPRItemRoute
        '
        Me.PanelPRItemRoute.Controls.Add(Me.Label88)
        Me.PanelPRItemRoute.Controls.Add(Me.Label87)
        Me.PanelPRItemRoute.Controls.Add(Me.cboPRItemCustomer)
        Me.PanelPRItemRoute.Controls.Add(Me.cboPRItemLocation)
        Me.PanelPRItemRoute.Location = New System.Drawing.Point(14, 66)
        Me.PanelPRItemRoute.Name = "PanelPRItemRoute"
        Me.PanelPRItemRoute.Size = New System.Drawing.Size(766, 70)
        Me.PanelPRItemRoute.TabIndex = 176
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label88.Location = New System.Drawing.Point(285, 4)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(76, 23)
        Me.Label88.TabIndex = 177
        Me.Label88.Text = "Location"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label87.Location = New System.Drawing.Point(5, 2)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(75, 23)
        Me.Label87.TabIndex = 176
        Me.Label87.Text = "Account"
        '
        'Panel14
        '
        Me.Panel14.Location = New System.Drawing.Point(1, 587)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(935, 79)
        Me.Panel14.TabIndex = 149
        '
        'lblPRItemNew
        '
        Me.lblPRItemNew.Font = New System.Drawing.Font("Calibri", 20.0!)
        Me.lblPRItemNew.ForeColor = System.Drawing.Color.Red
        Me.lblPRItemNew.Location = New System.Drawing.Point(11, 13)
        Me.lblPRItemNew.Name = "lblPRItemNew"
        Me.lblPRItemNew.Size = New System.Drawing.Size(74, 33)
        Me.lblPRItemNew.TabIndex = 181
        Me.lblPRItemNew.Text = "NEW"
        '
        'lblPRItemTicketNo
        '
        Me.lblPRItemTicketNo.AutoSize = True
        Me.lblPRItemTicketNo.Font = New System.Drawing.Font("Calibri", 20.0!)
        Me.lblPRItemTicketNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.lblPRItemTicketNo.Location = New System.Drawing.Point(11, 12)
        Me.lblPRItemTicketNo.Name = "lblPRItemTicketNo"
        Me.lblPRItemTicketNo.Size = New System.Drawing.Size(86, 33)
        Me.lblPRItemTicketNo.TabIndex = 180
        Me.lblPRItemTicketNo.Text = "Item 1"
        '
        'lblPRItemDetailID
        '
        Me.lblPRItemDetailID.AutoSize = True
        Me.lblPRItemDetailID.Font = New System.Drawing.Font("Calibri", 20.0!)
        Me.lblPRItemDetailID.ForeColor = System.Drawing.Color.Gray
        Me.lblPRItemDetailID.Location = New System.Drawing.Point(131, 12)
        Me.lblPRItemDetailID.Name = "lblPRItemDetailID"
        Me.lblPRItemDetailID.Size = New System.Drawing.Size(115, 33)
        Me.lblPRItemDetailID.TabIndex = 179
        Me.lblPRItemDetailID.Text = "Detail ID."
        Me.lblPRItemDetailID.Visible = False
        '
        'PanelPRItemFields
        '
        Me.PanelPRItemFields.Controls.Add(Me.cmdPRItemScale)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemUnit)
        Me.PanelPRItemFields.Controls.Add(Me.Label41)
        Me.PanelPRItemFields.Controls.Add(Me.cboPRItemClass)
        Me.PanelPRItemFields.Controls.Add(Me.cmdPRItemBreakdown)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemEquipWt)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemEquipAdjWt)
        Me.PanelPRItemFields.Controls.Add(Me.Label112)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemWt)
        Me.PanelPRItemFields.Controls.Add(Me.Label43)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemAlloc)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemEquipAdjWtTotal)
        Me.PanelPRItemFields.Controls.Add(Me.cmdPRItemGrade)
        Me.PanelPRItemFields.Controls.Add(Me.cboPRItemEquip2)
        Me.PanelPRItemFields.Controls.Add(Me.cmdPRItemContract)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemEquipAdjWt2)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemAltName)
        Me.PanelPRItemFields.Controls.Add(Me.Label117)
        Me.PanelPRItemFields.Controls.Add(Me.cmdPRItemRead)
        Me.PanelPRItemFields.Controls.Add(Me.Label122)
        Me.PanelPRItemFields.Controls.Add(Me.Label194)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemEquipUnit2)
        Me.PanelPRItemFields.Controls.Add(Me.Label186)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemEquipWt2)
        Me.PanelPRItemFields.Controls.Add(Me.Label184)
        Me.PanelPRItemFields.Controls.Add(Me.Label126)
        Me.PanelPRItemFields.Controls.Add(Me.Label182)
        Me.PanelPRItemFields.Controls.Add(Me.Label161)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemUOM)
        Me.PanelPRItemFields.Controls.Add(Me.cboPRItemEquip)
        Me.PanelPRItemFields.Controls.Add(Me.Label76)
        Me.PanelPRItemFields.Controls.Add(Me.cboPRItemUnitType)
        Me.PanelPRItemFields.Controls.Add(Me.cboPRItemGrade)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemEquipUnit)
        Me.PanelPRItemFields.Controls.Add(Me.Label81)
        Me.PanelPRItemFields.Controls.Add(Me.Label139)
        Me.PanelPRItemFields.Controls.Add(Me.Label100)
        Me.PanelPRItemFields.Controls.Add(Me.Label138)
        Me.PanelPRItemFields.Controls.Add(Me.Label137)
        Me.PanelPRItemFields.Controls.Add(Me.cmdPRItemCalc)
        Me.PanelPRItemFields.Controls.Add(Me.txtPRItemNetWt)
        Me.PanelPRItemFields.Location = New System.Drawing.Point(14, 140)
        Me.PanelPRItemFields.Name = "PanelPRItemFields"
        Me.PanelPRItemFields.Size = New System.Drawing.Size(836, 252)
        Me.PanelPRItemFields.TabIndex = 178
        '
        'cmdPRItemScale
        '
        Me.cmdPRItemScale.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemScale.FlatAppearance.BorderSize = 0
        Me.cmdPRItemScale.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemScale.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemScale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemScale.ForeColor = System.Drawing.Color.Black
        Me.cmdPRItemScale.Location = New System.Drawing.Point(370, 75)
        Me.cmdPRItemScale.Name = "cmdPRItemScale"
        Me.cmdPRItemScale.Size = New System.Drawing.Size(53, 35)
        Me.cmdPRItemScale.TabIndex = 14
        Me.cmdPRItemScale.Text = "Scale"
        Me.cmdPRItemScale.UseVisualStyleBackColor = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(216, 187)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(39, 18)
        Me.Label41.TabIndex = 174
        Me.Label41.Text = "Class"
        '
        'cmdPRItemBreakdown
        '
        Me.cmdPRItemBreakdown.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemBreakdown.FlatAppearance.BorderSize = 0
        Me.cmdPRItemBreakdown.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemBreakdown.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemBreakdown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemBreakdown.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPRItemBreakdown.ForeColor = System.Drawing.Color.Red
        Me.cmdPRItemBreakdown.Location = New System.Drawing.Point(680, 108)
        Me.cmdPRItemBreakdown.Name = "cmdPRItemBreakdown"
        Me.cmdPRItemBreakdown.Size = New System.Drawing.Size(103, 35)
        Me.cmdPRItemBreakdown.TabIndex = 16
        Me.cmdPRItemBreakdown.Text = "Breakdown"
        Me.cmdPRItemBreakdown.UseVisualStyleBackColor = False
        Me.cmdPRItemBreakdown.Visible = False
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label112.Location = New System.Drawing.Point(3, 4)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(148, 23)
        Me.Label112.TabIndex = 152
        Me.Label112.Text = "Grade/ Packaging"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label43.Location = New System.Drawing.Point(632, 4)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(70, 23)
        Me.Label43.TabIndex = 171
        Me.Label43.Text = "Adj Wt."
        '
        'cmdPRItemGrade
        '
        Me.cmdPRItemGrade.BackColor = System.Drawing.Color.White
        Me.cmdPRItemGrade.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdPRItemGrade.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdPRItemGrade.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemGrade.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemGrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemGrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemGrade.Location = New System.Drawing.Point(97, 77)
        Me.cmdPRItemGrade.Name = "cmdPRItemGrade"
        Me.cmdPRItemGrade.Size = New System.Drawing.Size(94, 34)
        Me.cmdPRItemGrade.TabIndex = 109
        Me.cmdPRItemGrade.Text = "Grade"
        Me.cmdPRItemGrade.UseVisualStyleBackColor = False
        '
        'cmdPRItemContract
        '
        Me.cmdPRItemContract.BackColor = System.Drawing.Color.White
        Me.cmdPRItemContract.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdPRItemContract.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdPRItemContract.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemContract.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemContract.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemContract.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemContract.Location = New System.Drawing.Point(5, 77)
        Me.cmdPRItemContract.Name = "cmdPRItemContract"
        Me.cmdPRItemContract.Size = New System.Drawing.Size(94, 34)
        Me.cmdPRItemContract.TabIndex = 108
        Me.cmdPRItemContract.Text = "Contract"
        Me.cmdPRItemContract.UseVisualStyleBackColor = False
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label117.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label117.Location = New System.Drawing.Point(571, 188)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(50, 18)
        Me.Label117.TabIndex = 167
        Me.Label117.Text = "Adj Wt"
        '
        'cmdPRItemRead
        '
        Me.cmdPRItemRead.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemRead.FlatAppearance.BorderSize = 0
        Me.cmdPRItemRead.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemRead.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemRead.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemRead.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemRead.ForeColor = System.Drawing.Color.Red
        Me.cmdPRItemRead.Location = New System.Drawing.Point(295, 75)
        Me.cmdPRItemRead.Name = "cmdPRItemRead"
        Me.cmdPRItemRead.Size = New System.Drawing.Size(71, 35)
        Me.cmdPRItemRead.TabIndex = 13
        Me.cmdPRItemRead.Text = "Read"
        Me.cmdPRItemRead.UseVisualStyleBackColor = False
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label122.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label122.Location = New System.Drawing.Point(533, 187)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(15, 18)
        Me.Label122.TabIndex = 165
        Me.Label122.Text = "#"
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label194.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label194.Location = New System.Drawing.Point(5, 187)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(107, 18)
        Me.Label194.TabIndex = 98
        Me.Label194.Text = "Alternate Name"
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label186.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label186.Location = New System.Drawing.Point(2, 117)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(69, 18)
        Me.Label186.TabIndex = 62
        Me.Label186.Text = "Packaging"
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label184.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label184.Location = New System.Drawing.Point(296, 117)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(81, 18)
        Me.Label184.TabIndex = 86
        Me.Label184.Text = "Allocation%"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label126.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label126.Location = New System.Drawing.Point(445, 189)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(64, 18)
        Me.Label126.TabIndex = 164
        Me.Label126.Text = "Equip Wt"
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label182.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label182.Location = New System.Drawing.Point(242, 120)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(14, 15)
        Me.Label182.TabIndex = 80
        Me.Label182.Text = "#"
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label161.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label161.Location = New System.Drawing.Point(447, 131)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(76, 18)
        Me.Label161.TabIndex = 161
        Me.Label161.Text = "Equipment"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label76.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label76.Location = New System.Drawing.Point(445, 72)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(64, 18)
        Me.Label76.TabIndex = 138
        Me.Label76.Text = "Equip Wt"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label81.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label81.Location = New System.Drawing.Point(533, 70)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(15, 18)
        Me.Label81.TabIndex = 140
        Me.Label81.Text = "#"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label139.Location = New System.Drawing.Point(699, 4)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(101, 23)
        Me.Label139.TabIndex = 156
        Me.Label139.Text = "Net Weight"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label100.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label100.Location = New System.Drawing.Point(571, 71)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(50, 18)
        Me.Label100.TabIndex = 142
        Me.Label100.Text = "Adj Wt"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label138.Location = New System.Drawing.Point(448, 4)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(104, 23)
        Me.Label138.TabIndex = 155
        Me.Label138.Text = "Adjustment"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label137.Location = New System.Drawing.Point(292, 2)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(67, 23)
        Me.Label137.TabIndex = 154
        Me.Label137.Text = "Weight"
        '
        'cmdPRItemCalc
        '
        Me.cmdPRItemCalc.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemCalc.FlatAppearance.BorderSize = 0
        Me.cmdPRItemCalc.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemCalc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemCalc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemCalc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPRItemCalc.ForeColor = System.Drawing.Color.Red
        Me.cmdPRItemCalc.Location = New System.Drawing.Point(371, 135)
        Me.cmdPRItemCalc.Name = "cmdPRItemCalc"
        Me.cmdPRItemCalc.Size = New System.Drawing.Size(51, 40)
        Me.cmdPRItemCalc.TabIndex = 15
        Me.cmdPRItemCalc.Text = "Calc"
        Me.cmdPRItemCalc.UseVisualStyleBackColor = False
        '
        'PanelPRItemButtons
        '
        Me.PanelPRItemButtons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPRItemButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PanelPRItemButtons.Controls.Add(Me.cmdPRItemNew)
        Me.PanelPRItemButtons.Controls.Add(Me.cmdPRItemKboard)
        Me.PanelPRItemButtons.Controls.Add(Me.lblPRItemTotalWtText)
        Me.PanelPRItemButtons.Controls.Add(Me.cmdPRItemSave)
        Me.PanelPRItemButtons.Controls.Add(Me.lblPRItemTotalWtVal)
        Me.PanelPRItemButtons.Controls.Add(Me.lblPRItemOrderNo)
        Me.PanelPRItemButtons.Controls.Add(Me.cmdPRItemCancel)
        Me.PanelPRItemButtons.Controls.Add(Me.Label57)
        Me.PanelPRItemButtons.Controls.Add(Me.cmdPRItemDelete)
        Me.PanelPRItemButtons.Location = New System.Drawing.Point(232, 593)
        Me.PanelPRItemButtons.Name = "PanelPRItemButtons"
        Me.PanelPRItemButtons.Size = New System.Drawing.Size(934, 77)
        Me.PanelPRItemButtons.TabIndex = 149
        '
        'cmdPRItemNew
        '
        Me.cmdPRItemNew.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemNew.FlatAppearance.BorderSize = 0
        Me.cmdPRItemNew.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemNew.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemNew.Location = New System.Drawing.Point(502, 8)
        Me.cmdPRItemNew.Name = "cmdPRItemNew"
        Me.cmdPRItemNew.Size = New System.Drawing.Size(94, 34)
        Me.cmdPRItemNew.TabIndex = 146
        Me.cmdPRItemNew.Text = "New"
        Me.cmdPRItemNew.UseVisualStyleBackColor = False
        '
        'cmdPRItemKboard
        '
        Me.cmdPRItemKboard.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemKboard.FlatAppearance.BorderSize = 0
        Me.cmdPRItemKboard.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemKboard.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemKboard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemKboard.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemKboard.Location = New System.Drawing.Point(399, 8)
        Me.cmdPRItemKboard.Name = "cmdPRItemKboard"
        Me.cmdPRItemKboard.Size = New System.Drawing.Size(94, 34)
        Me.cmdPRItemKboard.TabIndex = 145
        Me.cmdPRItemKboard.Text = "Keyboard"
        Me.cmdPRItemKboard.UseVisualStyleBackColor = False
        '
        'lblPRItemTotalWtText
        '
        Me.lblPRItemTotalWtText.AutoSize = True
        Me.lblPRItemTotalWtText.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPRItemTotalWtText.ForeColor = System.Drawing.Color.DimGray
        Me.lblPRItemTotalWtText.Location = New System.Drawing.Point(28, 9)
        Me.lblPRItemTotalWtText.Name = "lblPRItemTotalWtText"
        Me.lblPRItemTotalWtText.Size = New System.Drawing.Size(93, 18)
        Me.lblPRItemTotalWtText.TabIndex = 2
        Me.lblPRItemTotalWtText.Text = "Total Wt (LBS)"
        '
        'cmdPRItemSave
        '
        Me.cmdPRItemSave.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemSave.FlatAppearance.BorderSize = 0
        Me.cmdPRItemSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemSave.Location = New System.Drawing.Point(720, 8)
        Me.cmdPRItemSave.Name = "cmdPRItemSave"
        Me.cmdPRItemSave.Size = New System.Drawing.Size(94, 34)
        Me.cmdPRItemSave.TabIndex = 148
        Me.cmdPRItemSave.Text = "Save && New"
        Me.cmdPRItemSave.UseVisualStyleBackColor = False
        '
        'lblPRItemTotalWtVal
        '
        Me.lblPRItemTotalWtVal.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPRItemTotalWtVal.Location = New System.Drawing.Point(30, 25)
        Me.lblPRItemTotalWtVal.Name = "lblPRItemTotalWtVal"
        Me.lblPRItemTotalWtVal.Size = New System.Drawing.Size(136, 19)
        Me.lblPRItemTotalWtVal.TabIndex = 3
        Me.lblPRItemTotalWtVal.Text = "999,999"
        '
        'lblPRItemOrderNo
        '
        Me.lblPRItemOrderNo.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPRItemOrderNo.ForeColor = System.Drawing.Color.Black
        Me.lblPRItemOrderNo.Location = New System.Drawing.Point(183, 24)
        Me.lblPRItemOrderNo.Name = "lblPRItemOrderNo"
        Me.lblPRItemOrderNo.Size = New System.Drawing.Size(177, 16)
        Me.lblPRItemOrderNo.TabIndex = 146
        Me.lblPRItemOrderNo.Text = "EQ#1111"
        '
        'cmdPRItemCancel
        '
        Me.cmdPRItemCancel.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemCancel.FlatAppearance.BorderSize = 0
        Me.cmdPRItemCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemCancel.Location = New System.Drawing.Point(820, 8)
        Me.cmdPRItemCancel.Name = "cmdPRItemCancel"
        Me.cmdPRItemCancel.Size = New System.Drawing.Size(94, 34)
        Me.cmdPRItemCancel.TabIndex = 149
        Me.cmdPRItemCancel.Text = "Close"
        Me.cmdPRItemCancel.UseVisualStyleBackColor = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label57.ForeColor = System.Drawing.Color.DimGray
        Me.Label57.Location = New System.Drawing.Point(183, 9)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(69, 18)
        Me.Label57.TabIndex = 147
        Me.Label57.Text = "Order No."
        '
        'cmdPRItemDelete
        '
        Me.cmdPRItemDelete.BackColor = System.Drawing.Color.LightGray
        Me.cmdPRItemDelete.FlatAppearance.BorderSize = 0
        Me.cmdPRItemDelete.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPRItemDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPRItemDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPRItemDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPRItemDelete.Location = New System.Drawing.Point(603, 8)
        Me.cmdPRItemDelete.Name = "cmdPRItemDelete"
        Me.cmdPRItemDelete.Size = New System.Drawing.Size(94, 34)
        Me.cmdPRItemDelete.TabIndex = 147
        Me.cmdPRItemDelete.Text = "Delete"
        Me.cmdPRItemDelete.UseVisualStyleBackColor = False
        '
        'Panel36
        '
        Me.Panel36.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel36.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.Panel36.ForeColor = System.Drawing.Color.White
        Me.Panel36.Location = New System.Drawing.Point(0, 0)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1167, 5)
        Me.Panel36.TabIndex = 118
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.Label172)
        Me.Panel40.Controls.Add(Me.Label173)
        Me.Panel40.Controls.Add(Me.Label174)
        Me.Panel40.Controls.Add(Me.Label175)
        Me.Panel40.Controls.Add(Me.UltraComboEditor2)
        Me.Panel40.Controls.Add(Me.ETextBox2)
        Me.Panel40.Controls.Add(Me.UltraComboEditor3)
        Me.Panel40.Controls.Add(Me.ETextBox3)
        Me.Panel40.Controls.Add(Me.UltraComboEditor4)
        Me.Panel40.Controls.Add(Me.ETextBox4)
        Me.Panel40.Controls.Add(Me.UltraComboEditor5)
        Me.Panel40.Controls.Add(Me.ETextBox5)
        Me.Panel40.Location = New System.Drawing.Point(1123, 740)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(348, 42)
        Me.Panel40.TabIndex = 98
        Me.Panel40.Visible = False
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(259, 5)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(39, 13)
        Me.Label172.TabIndex = 70
        Me.Label172.Text = "Length"
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Location = New System.Drawing.Point(173, 5)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(51, 13)
        Me.Label173.TabIndex = 69
        Me.Label173.Text = "Core Size"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(86, 5)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(55, 13)
        Me.Label174.TabIndex = 68
        Me.Label174.Text = "Roll Width:"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.Location = New System.Drawing.Point(3, 5)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(52, 13)
        Me.Label175.TabIndex = 67
        Me.Label175.Text = "Diameter:"
        '
        'UltraComboEditor2
        '
        Me.UltraComboEditor2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor2.AutoSize = False
        Me.UltraComboEditor2.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.UltraComboEditor2.Location = New System.Drawing.Point(299, 18)
        Me.UltraComboEditor2.Name = "UltraComboEditor2"
        Me.UltraComboEditor2.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor2.TabIndex = 66
        '
        'UltraComboEditor3
        '
        Me.UltraComboEditor3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor3.AutoSize = False
        Me.UltraComboEditor3.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.UltraComboEditor3.Location = New System.Drawing.Point(213, 18)
        Me.UltraComboEditor3.Name = "UltraComboEditor3"
        Me.UltraComboEditor3.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor3.TabIndex = 64
        '
        'UltraComboEditor4
        '
        Me.UltraComboEditor4.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor4.AutoSize = False
        Me.UltraComboEditor4.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.UltraComboEditor4.Location = New System.Drawing.Point(127, 18)
        Me.UltraComboEditor4.Name = "UltraComboEditor4"
        Me.UltraComboEditor4.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor4.TabIndex = 62
        '
        'UltraComboEditor5
        '
        Me.UltraComboEditor5.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor5.AutoSize = False
        Me.UltraComboEditor5.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.UltraComboEditor5.Location = New System.Drawing.Point(39, 18)
        Me.UltraComboEditor5.Name = "UltraComboEditor5"
        Me.UltraComboEditor5.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor5.TabIndex = 60
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.Label176)
        Me.Panel41.Controls.Add(Me.Label177)
        Me.Panel41.Controls.Add(Me.Label178)
        Me.Panel41.Controls.Add(Me.UltraComboEditor6)
        Me.Panel41.Controls.Add(Me.UltraComboEditor7)
        Me.Panel41.Controls.Add(Me.UltraComboEditor8)
        Me.Panel41.Controls.Add(Me.ETextBox6)
        Me.Panel41.Location = New System.Drawing.Point(1131, 699)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(289, 42)
        Me.Panel41.TabIndex = 99
        Me.Panel41.Visible = False
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(42, 5)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(54, 13)
        Me.Label176.TabIndex = 71
        Me.Label176.Text = "Sheet Size"
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(189, 5)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(31, 13)
        Me.Label177.TabIndex = 70
        Me.Label177.Text = "Grain"
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(3, 5)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(37, 13)
        Me.Label178.TabIndex = 67
        Me.Label178.Text = "Sheets"
        '
        'UltraComboEditor6
        '
        Me.UltraComboEditor6.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor6.AutoSize = False
        Me.UltraComboEditor6.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.UltraComboEditor6.Location = New System.Drawing.Point(188, 18)
        Me.UltraComboEditor6.Name = "UltraComboEditor6"
        Me.UltraComboEditor6.Size = New System.Drawing.Size(99, 21)
        Me.UltraComboEditor6.TabIndex = 3
        '
        'UltraComboEditor7
        '
        Me.UltraComboEditor7.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor7.AutoSize = False
        Me.UltraComboEditor7.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.UltraComboEditor7.Location = New System.Drawing.Point(138, 18)
        Me.UltraComboEditor7.Name = "UltraComboEditor7"
        Me.UltraComboEditor7.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor7.TabIndex = 2
        '
        'UltraComboEditor8
        '
        Me.UltraComboEditor8.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor8.AutoSize = False
        Me.UltraComboEditor8.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.UltraComboEditor8.Location = New System.Drawing.Point(39, 18)
        Me.UltraComboEditor8.Name = "UltraComboEditor8"
        Me.UltraComboEditor8.Size = New System.Drawing.Size(98, 21)
        Me.UltraComboEditor8.TabIndex = 1
        '
        'cmdPSItemRead
        '
        Me.cmdPSItemRead.BackColor = System.Drawing.Color.LightGray
        Me.cmdPSItemRead.FlatAppearance.BorderSize = 0
        Me.cmdPSItemRead.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemRead.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemRead.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemRead.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemRead.ForeColor = System.Drawing.Color.Red
        Me.cmdPSItemRead.Location = New System.Drawing.Point(373, 137)
        Me.cmdPSItemRead.Name = "cmdPSItemRead"
        Me.cmdPSItemRead.Size = New System.Drawing.Size(71, 35)
        Me.cmdPSItemRead.TabIndex = 99
        Me.cmdPSItemRead.Text = "Read"
        Me.cmdPSItemRead.UseVisualStyleBackColor = False
        '
        'PanelPSItem
        '
        Me.PanelPSItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PanelPSItem.Controls.Add(Me.PanelPSItemDetail)
        Me.PanelPSItem.Controls.Add(Me.PanelItemsPS)
        Me.PanelPSItem.Controls.Add(Me.PanelPSItemButtons)
        Me.PanelPSItem.Controls.Add(Me.Panel17)
        Me.PanelPSItem.Controls.Add(Me.Panel24)
        Me.PanelPSItem.Controls.Add(Me.Panel27)
        Me.PanelPSItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPSItem.Location = New System.Drawing.Point(0, 0)
        Me.PanelPSItem.Name = "PanelPSItem"
        Me.PanelPSItem.Size = New System.Drawing.Size(1167, 671)
        Me.PanelPSItem.TabIndex = 49
        '
        'PanelItemsPS
        '
        Me.PanelItemsPS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelItemsPS.AutoScroll = True
        Me.PanelItemsPS.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PanelItemsPS.Location = New System.Drawing.Point(0, 5)
        Me.PanelItemsPS.Name = "PanelItemsPS"
        Me.PanelItemsPS.Size = New System.Drawing.Size(232, 1336)
        Me.PanelItemsPS.TabIndex = 101
        '
        'PanelPSItemButtons
        '
        Me.PanelPSItemButtons.Controls.Add(Me.cmdPSItemNew)
        Me.PanelPSItemButtons.Controls.Add(Me.cmdPSItemKboard)
        Me.PanelPSItemButtons.Controls.Add(Me.lblPSItemTotalWtText)
        Me.PanelPSItemButtons.Controls.Add(Me.lblPSItemTotalWtVal)
        Me.PanelPSItemButtons.Controls.Add(Me.cmdPSItemClose)
        Me.PanelPSItemButtons.Controls.Add(Me.cmdPSItemDelete)
        Me.PanelPSItemButtons.Controls.Add(Me.cmdPSItemSave)
        Me.PanelPSItemButtons.Controls.Add(Me.Label124)
        Me.PanelPSItemButtons.Controls.Add(Me.lblPSItemOrder)
        Me.PanelPSItemButtons.Location = New System.Drawing.Point(232, 592)
        Me.PanelPSItemButtons.Name = "PanelPSItemButtons"
        Me.PanelPSItemButtons.Size = New System.Drawing.Size(935, 79)
        Me.PanelPSItemButtons.TabIndex = 149
        '
        'cmdPSItemNew
        '
        Me.cmdPSItemNew.BackColor = System.Drawing.Color.LightGray
        Me.cmdPSItemNew.FlatAppearance.BorderSize = 0
        Me.cmdPSItemNew.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemNew.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemNew.Location = New System.Drawing.Point(472, 10)
        Me.cmdPSItemNew.Name = "cmdPSItemNew"
        Me.cmdPSItemNew.Size = New System.Drawing.Size(94, 34)
        Me.cmdPSItemNew.TabIndex = 146
        Me.cmdPSItemNew.Text = "New"
        Me.cmdPSItemNew.UseVisualStyleBackColor = False
        '
        'cmdPSItemKboard
        '
        Me.cmdPSItemKboard.BackColor = System.Drawing.Color.LightGray
        Me.cmdPSItemKboard.FlatAppearance.BorderSize = 0
        Me.cmdPSItemKboard.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemKboard.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemKboard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemKboard.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemKboard.Location = New System.Drawing.Point(372, 10)
        Me.cmdPSItemKboard.Name = "cmdPSItemKboard"
        Me.cmdPSItemKboard.Size = New System.Drawing.Size(94, 34)
        Me.cmdPSItemKboard.TabIndex = 145
        Me.cmdPSItemKboard.Text = "Keyboard"
        Me.cmdPSItemKboard.UseVisualStyleBackColor = False
        '
        'lblPSItemTotalWtText
        '
        Me.lblPSItemTotalWtText.AutoSize = True
        Me.lblPSItemTotalWtText.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPSItemTotalWtText.ForeColor = System.Drawing.Color.DimGray
        Me.lblPSItemTotalWtText.Location = New System.Drawing.Point(17, 11)
        Me.lblPSItemTotalWtText.Name = "lblPSItemTotalWtText"
        Me.lblPSItemTotalWtText.Size = New System.Drawing.Size(93, 18)
        Me.lblPSItemTotalWtText.TabIndex = 2
        Me.lblPSItemTotalWtText.Text = "Total Wt (LBS)"
        '
        'lblPSItemTotalWtVal
        '
        Me.lblPSItemTotalWtVal.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPSItemTotalWtVal.Location = New System.Drawing.Point(19, 27)
        Me.lblPSItemTotalWtVal.Name = "lblPSItemTotalWtVal"
        Me.lblPSItemTotalWtVal.Size = New System.Drawing.Size(133, 19)
        Me.lblPSItemTotalWtVal.TabIndex = 3
        Me.lblPSItemTotalWtVal.Text = "999,999"
        '
        'cmdPSItemClose
        '
        Me.cmdPSItemClose.BackColor = System.Drawing.Color.LightGray
        Me.cmdPSItemClose.FlatAppearance.BorderSize = 0
        Me.cmdPSItemClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemClose.Location = New System.Drawing.Point(798, 10)
        Me.cmdPSItemClose.Name = "cmdPSItemClose"
        Me.cmdPSItemClose.Size = New System.Drawing.Size(94, 34)
        Me.cmdPSItemClose.TabIndex = 149
        Me.cmdPSItemClose.Text = "Close"
        Me.cmdPSItemClose.UseVisualStyleBackColor = False
        '
        'cmdPSItemDelete
        '
        Me.cmdPSItemDelete.BackColor = System.Drawing.Color.LightGray
        Me.cmdPSItemDelete.FlatAppearance.BorderSize = 0
        Me.cmdPSItemDelete.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemDelete.Location = New System.Drawing.Point(573, 10)
        Me.cmdPSItemDelete.Name = "cmdPSItemDelete"
        Me.cmdPSItemDelete.Size = New System.Drawing.Size(94, 34)
        Me.cmdPSItemDelete.TabIndex = 147
        Me.cmdPSItemDelete.Text = "Delete"
        Me.cmdPSItemDelete.UseVisualStyleBackColor = False
        '
        'cmdPSItemSave
        '
        Me.cmdPSItemSave.BackColor = System.Drawing.Color.LightGray
        Me.cmdPSItemSave.FlatAppearance.BorderSize = 0
        Me.cmdPSItemSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemSave.Location = New System.Drawing.Point(698, 10)
        Me.cmdPSItemSave.Name = "cmdPSItemSave"
        Me.cmdPSItemSave.Size = New System.Drawing.Size(94, 34)
        Me.cmdPSItemSave.TabIndex = 148
        Me.cmdPSItemSave.Text = "Save && New"
        Me.cmdPSItemSave.UseVisualStyleBackColor = False
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label124.ForeColor = System.Drawing.Color.DimGray
        Me.Label124.Location = New System.Drawing.Point(159, 11)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(69, 18)
        Me.Label124.TabIndex = 147
        Me.Label124.Text = "Order No."
        '
        'lblPSItemOrder
        '
        Me.lblPSItemOrder.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPSItemOrder.ForeColor = System.Drawing.Color.Black
        Me.lblPSItemOrder.Location = New System.Drawing.Point(159, 26)
        Me.lblPSItemOrder.Name = "lblPSItemOrder"
        Me.lblPSItemOrder.Size = New System.Drawing.Size(167, 16)
        Me.lblPSItemOrder.TabIndex = 146
        Me.lblPSItemOrder.Text = "EQ#1111"
        '
        'PanelPSItemDetail
        '
        Me.PanelPSItemDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPSItemDetail.BackColor = System.Drawing.Color.White
        Me.PanelPSItemDetail.Controls.Add(Me.cboPSItemUnittype)
        Me.PanelPSItemDetail.Controls.Add(Me.cboPSItemGrade)
        Me.PanelPSItemDetail.Controls.Add(Me.Label156)
        Me.PanelPSItemDetail.Controls.Add(Me.Label158)
        Me.PanelPSItemDetail.Controls.Add(Me.lblItemScaleS)
        Me.PanelPSItemDetail.Controls.Add(Me.lblItemScaleTitleS)
        Me.PanelPSItemDetail.Controls.Add(Me.lblPSItemAdjustment)
        Me.PanelPSItemDetail.Controls.Add(Me.Label165)
        Me.PanelPSItemDetail.Controls.Add(Me.Label168)
        Me.PanelPSItemDetail.Controls.Add(Me.txtPSItemNetWt)
        Me.PanelPSItemDetail.Controls.Add(Me.lblPSItemTicketNo)
        Me.PanelPSItemDetail.Controls.Add(Me.txtPSItemEquipAdjWt)
        Me.PanelPSItemDetail.Controls.Add(Me.txtPSItemEquipWt)
        Me.PanelPSItemDetail.Controls.Add(Me.txtPSItemUOM)
        Me.PanelPSItemDetail.Controls.Add(Me.lblPSItemNew)
        Me.PanelPSItemDetail.Controls.Add(Me.Label185)
        Me.PanelPSItemDetail.Controls.Add(Me.Label188)
        Me.PanelPSItemDetail.Controls.Add(Me.lblPSItemDetailID)
        Me.PanelPSItemDetail.Controls.Add(Me.Label190)
        Me.PanelPSItemDetail.Controls.Add(Me.cmdPSItemRead)
        Me.PanelPSItemDetail.Controls.Add(Me.cmdPSItemScale)
        Me.PanelPSItemDetail.Controls.Add(Me.txtPSItemAltName)
        Me.PanelPSItemDetail.Controls.Add(Me.cmdPSItemContract)
        Me.PanelPSItemDetail.Controls.Add(Me.cmdPSItemGrade)
        Me.PanelPSItemDetail.Controls.Add(Me.txtPSItemWt)
        Me.PanelPSItemDetail.Controls.Add(Me.txtPSItemUnits)
        Me.PanelPSItemDetail.Controls.Add(Me.chkPSItemAdjust)
        Me.PanelPSItemDetail.Location = New System.Drawing.Point(232, 3)
        Me.PanelPSItemDetail.Name = "PanelPSItemDetail"
        Me.PanelPSItemDetail.Size = New System.Drawing.Size(935, 588)
        Me.PanelPSItemDetail.TabIndex = 145
        '
        'Label156
        '
        Me.Label156.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold)
        Me.Label156.ForeColor = System.Drawing.Color.DimGray
        Me.Label156.Location = New System.Drawing.Point(615, 11)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(142, 32)
        Me.Label156.TabIndex = 157
        Me.Label156.Text = "Ticket No."
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label158.Location = New System.Drawing.Point(763, 65)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(101, 23)
        Me.Label158.TabIndex = 156
        Me.Label158.Text = "Net Weight"
        '
        'lblPSItemAdjustment
        '
        Me.lblPSItemAdjustment.AutoSize = True
        Me.lblPSItemAdjustment.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblPSItemAdjustment.Location = New System.Drawing.Point(593, 65)
        Me.lblPSItemAdjustment.Name = "lblPSItemAdjustment"
        Me.lblPSItemAdjustment.Size = New System.Drawing.Size(104, 23)
        Me.lblPSItemAdjustment.TabIndex = 155
        Me.lblPSItemAdjustment.Text = "Adjustment"
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label165.Location = New System.Drawing.Point(370, 64)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(67, 23)
        Me.Label165.TabIndex = 154
        Me.Label165.Text = "Weight"
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label168.Location = New System.Drawing.Point(16, 65)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(148, 23)
        Me.Label168.TabIndex = 152
        Me.Label168.Text = "Grade/ Packaging"
        '
        'lblPSItemTicketNo
        '
        Me.lblPSItemTicketNo.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold)
        Me.lblPSItemTicketNo.ForeColor = System.Drawing.Color.Black
        Me.lblPSItemTicketNo.Location = New System.Drawing.Point(757, 11)
        Me.lblPSItemTicketNo.Name = "lblPSItemTicketNo"
        Me.lblPSItemTicketNo.Size = New System.Drawing.Size(135, 32)
        Me.lblPSItemTicketNo.TabIndex = 0
        Me.lblPSItemTicketNo.Text = "Ticket# 99999"
        Me.lblPSItemTicketNo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPSItemNew
        '
        Me.lblPSItemNew.Font = New System.Drawing.Font("Calibri", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPSItemNew.ForeColor = System.Drawing.Color.Red
        Me.lblPSItemNew.Location = New System.Drawing.Point(14, 9)
        Me.lblPSItemNew.Name = "lblPSItemNew"
        Me.lblPSItemNew.Size = New System.Drawing.Size(70, 31)
        Me.lblPSItemNew.TabIndex = 113
        Me.lblPSItemNew.Text = "NEW"
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label185.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label185.Location = New System.Drawing.Point(254, 240)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(14, 15)
        Me.Label185.TabIndex = 80
        Me.Label185.Text = "#"
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label188.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label188.Location = New System.Drawing.Point(17, 237)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(69, 18)
        Me.Label188.TabIndex = 62
        Me.Label188.Text = "Packaging"
        '
        'lblPSItemDetailID
        '
        Me.lblPSItemDetailID.AutoSize = True
        Me.lblPSItemDetailID.Font = New System.Drawing.Font("Calibri", 20.0!)
        Me.lblPSItemDetailID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.lblPSItemDetailID.Location = New System.Drawing.Point(84, 9)
        Me.lblPSItemDetailID.Name = "lblPSItemDetailID"
        Me.lblPSItemDetailID.Size = New System.Drawing.Size(115, 33)
        Me.lblPSItemDetailID.TabIndex = 88
        Me.lblPSItemDetailID.Text = "Detail ID."
        '
        'Label190
        '
        Me.Label190.AutoSize = True
        Me.Label190.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label190.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label190.Location = New System.Drawing.Point(18, 176)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(107, 18)
        Me.Label190.TabIndex = 98
        Me.Label190.Text = "Alternate Name"
        '
        'cmdPSItemScale
        '
        Me.cmdPSItemScale.BackColor = System.Drawing.Color.LightGray
        Me.cmdPSItemScale.FlatAppearance.BorderSize = 0
        Me.cmdPSItemScale.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemScale.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemScale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemScale.ForeColor = System.Drawing.Color.Black
        Me.cmdPSItemScale.Location = New System.Drawing.Point(453, 137)
        Me.cmdPSItemScale.Name = "cmdPSItemScale"
        Me.cmdPSItemScale.Size = New System.Drawing.Size(53, 35)
        Me.cmdPSItemScale.TabIndex = 99
        Me.cmdPSItemScale.Text = "Scale"
        Me.cmdPSItemScale.UseVisualStyleBackColor = False
        '
        'cmdPSItemContract
        '
        Me.cmdPSItemContract.BackColor = System.Drawing.Color.White
        Me.cmdPSItemContract.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdPSItemContract.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdPSItemContract.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemContract.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemContract.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemContract.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemContract.Location = New System.Drawing.Point(18, 138)
        Me.cmdPSItemContract.Name = "cmdPSItemContract"
        Me.cmdPSItemContract.Size = New System.Drawing.Size(94, 34)
        Me.cmdPSItemContract.TabIndex = 108
        Me.cmdPSItemContract.Text = "Contract"
        Me.cmdPSItemContract.UseVisualStyleBackColor = False
        '
        'cmdPSItemGrade
        '
        Me.cmdPSItemGrade.BackColor = System.Drawing.Color.White
        Me.cmdPSItemGrade.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdPSItemGrade.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdPSItemGrade.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPSItemGrade.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPSItemGrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPSItemGrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSItemGrade.Location = New System.Drawing.Point(110, 138)
        Me.cmdPSItemGrade.Name = "cmdPSItemGrade"
        Me.cmdPSItemGrade.Size = New System.Drawing.Size(94, 34)
        Me.cmdPSItemGrade.TabIndex = 109
        Me.cmdPSItemGrade.Text = "Grade"
        Me.cmdPSItemGrade.UseVisualStyleBackColor = False
        '
        'Panel17
        '
        Me.Panel17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.Panel17.ForeColor = System.Drawing.Color.White
        Me.Panel17.Location = New System.Drawing.Point(0, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1167, 5)
        Me.Panel17.TabIndex = 118
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.Label129)
        Me.Panel24.Controls.Add(Me.Label143)
        Me.Panel24.Controls.Add(Me.Label144)
        Me.Panel24.Controls.Add(Me.Label146)
        Me.Panel24.Controls.Add(Me.UltraComboEditor1)
    End Sub

End Class
