Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblOrderNo.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderNo.ForeColor = System.Drawing.Color.Crimson
        Me.lblOrderNo.Location = New System.Drawing.Point(32, 76)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(0, 18)
        Me.lblOrderNo.TabIndex = 119
        Me.lblOrderNo.Visible = False
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label109.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.ForeColor = System.Drawing.Color.DimGray
        Me.Label109.Location = New System.Drawing.Point(712, 16)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(49, 13)
        Me.Label109.TabIndex = 117
        Me.Label109.Text = "PICK ONE"
        '
        'cmdSearchGraded
        '
        Me.cmdSearchGraded.BackColor = System.Drawing.Color.White
        Me.cmdSearchGraded.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchGraded.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchGraded.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchGraded.Location = New System.Drawing.Point(337, 31)
        Me.cmdSearchGraded.Name = "cmdSearchGraded"
        Me.cmdSearchGraded.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchGraded.TabIndex = 66
        Me.cmdSearchGraded.Text = "GRADED"
        Me.cmdSearchGraded.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchGraded.UseVisualStyleBackColor = False
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label54.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Crimson
        Me.Label54.Location = New System.Drawing.Point(654, 14)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(53, 15)
        Me.Label54.TabIndex = 116
        Me.Label54.Text = "CREATED"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label36.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Crimson
        Me.Label36.Location = New System.Drawing.Point(243, 14)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(44, 15)
        Me.Label36.TabIndex = 115
        Me.Label36.Text = "STATUS"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label33.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Crimson
        Me.Label33.Location = New System.Drawing.Point(32, 14)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(32, 15)
        Me.Label33.TabIndex = 114
        Me.Label33.Text = "TYPE"
        '
        'cmdSearchScaled
        '
        Me.cmdSearchScaled.BackColor = System.Drawing.Color.White
        Me.cmdSearchScaled.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchScaled.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchScaled.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchScaled.Location = New System.Drawing.Point(337, 31)
        Me.cmdSearchScaled.Name = "cmdSearchScaled"
        Me.cmdSearchScaled.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchScaled.TabIndex = 61
        Me.cmdSearchScaled.Text = "SCALED"
        Me.cmdSearchScaled.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchScaled.UseVisualStyleBackColor = False
        '
        'cmdSearchStarted
        '
        Me.cmdSearchStarted.BackColor = System.Drawing.Color.White
        Me.cmdSearchStarted.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchStarted.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchStarted.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchStarted.Location = New System.Drawing.Point(434, 31)
        Me.cmdSearchStarted.Name = "cmdSearchStarted"
        Me.cmdSearchStarted.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchStarted.TabIndex = 68
        Me.cmdSearchStarted.Text = "STARTED"
        Me.cmdSearchStarted.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchStarted.UseVisualStyleBackColor = False
        '
        'cmdSearchCompleted
        '
        Me.cmdSearchCompleted.BackColor = System.Drawing.Color.White
        Me.cmdSearchCompleted.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchCompleted.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchCompleted.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchCompleted.Location = New System.Drawing.Point(531, 31)
        Me.cmdSearchCompleted.Name = "cmdSearchCompleted"
        Me.cmdSearchCompleted.Size = New System.Drawing.Size(102, 38)
        Me.cmdSearchCompleted.TabIndex = 70
        Me.cmdSearchCompleted.Text = "COMPLETED"
        Me.cmdSearchCompleted.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchCompleted.UseVisualStyleBackColor = False
        '
        'cmdSearchReceiving
        '
        Me.cmdSearchReceiving.BackColor = System.Drawing.Color.White
        Me.cmdSearchReceiving.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchReceiving.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchReceiving.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchReceiving.Location = New System.Drawing.Point(29, 31)
        Me.cmdSearchReceiving.Name = "cmdSearchReceiving"
        Me.cmdSearchReceiving.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchReceiving.TabIndex = 60
        Me.cmdSearchReceiving.Text = "RECEIVING"
        Me.cmdSearchReceiving.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchReceiving.UseVisualStyleBackColor = False
        '
        'cmdSearchShipping
        '
        Me.cmdSearchShipping.BackColor = System.Drawing.Color.White
        Me.cmdSearchShipping.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchShipping.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchShipping.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchShipping.Location = New System.Drawing.Point(126, 31)
        Me.cmdSearchShipping.Name = "cmdSearchShipping"
        Me.cmdSearchShipping.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchShipping.TabIndex = 62
        Me.cmdSearchShipping.Text = "SHIPPING"
        Me.cmdSearchShipping.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchShipping.UseVisualStyleBackColor = False
        '
        'cmdSearchToday
        '
        Me.cmdSearchToday.BackColor = System.Drawing.Color.White
        Me.cmdSearchToday.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchToday.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchToday.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchToday.Location = New System.Drawing.Point(651, 31)
        Me.cmdSearchToday.Name = "cmdSearchToday"
        Me.cmdSearchToday.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchToday.TabIndex = 72
        Me.cmdSearchToday.Text = "TODAY"
        Me.cmdSearchToday.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchToday.UseVisualStyleBackColor = False
        '
        'cmdSearchThisWeek
        '
        Me.cmdSearchThisWeek.BackColor = System.Drawing.Color.White
        Me.cmdSearchThisWeek.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchThisWeek.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchThisWeek.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchThisWeek.Location = New System.Drawing.Point(748, 31)
        Me.cmdSearchThisWeek.Name = "cmdSearchThisWeek"
        Me.cmdSearchThisWeek.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchThisWeek.TabIndex = 74
        Me.cmdSearchThisWeek.Text = "THIS WEEK"
        Me.cmdSearchThisWeek.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchThisWeek.UseVisualStyleBackColor = False
        '
        'cmdSearch30Days
        '
        Me.cmdSearch30Days.BackColor = System.Drawing.Color.White
        Me.cmdSearch30Days.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearch30Days.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearch30Days.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch30Days.Location = New System.Drawing.Point(845, 31)
        Me.cmdSearch30Days.Name = "cmdSearch30Days"
        Me.cmdSearch30Days.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearch30Days.TabIndex = 76
        Me.cmdSearch30Days.Text = "30 DAYS"
        Me.cmdSearch30Days.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearch30Days.UseVisualStyleBackColor = False
        '
        'cmdSearchAll
        '
        Me.cmdSearchAll.BackColor = System.Drawing.Color.White
        Me.cmdSearchAll.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchAll.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchAll.Location = New System.Drawing.Point(942, 31)
        Me.cmdSearchAll.Name = "cmdSearchAll"
        Me.cmdSearchAll.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchAll.TabIndex = 78
        Me.cmdSearchAll.Text = "ALL"
        Me.cmdSearchAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchAll.UseVisualStyleBackColor = False
        '
        'cmdSearchOpen
        '
        Me.cmdSearchOpen.BackColor = System.Drawing.Color.White
        Me.cmdSearchOpen.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSearchOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearchOpen.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearchOpen.Location = New System.Drawing.Point(240, 31)
        Me.cmdSearchOpen.Name = "cmdSearchOpen"
        Me.cmdSearchOpen.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearchOpen.TabIndex = 64
        Me.cmdSearchOpen.Text = "OPEN"
        Me.cmdSearchOpen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearchOpen.UseVisualStyleBackColor = False
        '
        'imOpenTicket
        '
        Me.imOpenTicket.ImageStream = CType(resources.GetObject("imOpenTicket.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imOpenTicket.TransparentColor = System.Drawing.Color.Transparent
        Me.imOpenTicket.Images.SetKeyName(0, "ReceivingTrans.png")
        Me.imOpenTicket.Images.SetKeyName(1, "ShippingTrans.png")
        '
        'PanelRcvItem
        '
        Me.PanelRcvItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PanelRcvItem.Controls.Add(Me.PanelItemsRcv)
        Me.PanelRcvItem.Controls.Add(Me.PanelRcvItemButtons)
        Me.PanelRcvItem.Controls.Add(Me.Panel32)
        Me.PanelRcvItem.Controls.Add(Me.picBW)
        Me.PanelRcvItem.Controls.Add(Me.picRoll2)
        Me.PanelRcvItem.Controls.Add(Me.picSheet)
        Me.PanelRcvItem.Controls.Add(Me.picRoll1)
        Me.PanelRcvItem.Controls.Add(Me.PanelRcvItemDetail)
        Me.PanelRcvItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRcvItem.Location = New System.Drawing.Point(0, 0)
        Me.PanelRcvItem.Name = "PanelRcvItem"
        Me.PanelRcvItem.Size = New System.Drawing.Size(1167, 671)
        Me.PanelRcvItem.TabIndex = 44
        '
        'PanelItemsRcv
        '
        Me.PanelItemsRcv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelItemsRcv.AutoScroll = True
        Me.PanelItemsRcv.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PanelItemsRcv.Controls.Add(Me.lblItemLoadNo)
        Me.PanelItemsRcv.Location = New System.Drawing.Point(0, 5)
        Me.PanelItemsRcv.Name = "PanelItemsRcv"
        Me.PanelItemsRcv.Size = New System.Drawing.Size(232, 665)
        Me.PanelItemsRcv.TabIndex = 101
        '
        'lblItemLoadNo
        '
        Me.lblItemLoadNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblItemLoadNo.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemLoadNo.ForeColor = System.Drawing.Color.Black
        Me.lblItemLoadNo.Location = New System.Drawing.Point(-3045, 14)
        Me.lblItemLoadNo.Name = "lblItemLoadNo"
        Me.lblItemLoadNo.Size = New System.Drawing.Size(131, 32)
        Me.lblItemLoadNo.TabIndex = 133
        Me.lblItemLoadNo.Text = "Ticket#"
        Me.lblItemLoadNo.Visible = False
        '
        'PanelRcvItemButtons
        '
        Me.PanelRcvItemButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelRcvItemButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PanelRcvItemButtons.Controls.Add(Me.cmdRcvItemNew)
        Me.PanelRcvItemButtons.Controls.Add(Me.cmdItemKeyboard)
        Me.PanelRcvItemButtons.Controls.Add(Me.lblItemTotalWtText)
        Me.PanelRcvItemButtons.Controls.Add(Me.cmdRcvItemBack)
        Me.PanelRcvItemButtons.Controls.Add(Me.lblItemTotalWtVal)
        Me.PanelRcvItemButtons.Controls.Add(Me.cmdDelete)
        Me.PanelRcvItemButtons.Controls.Add(Me.lblItemTotalItems)
        Me.PanelRcvItemButtons.Controls.Add(Me.cmdItemSaveClose)
        Me.PanelRcvItemButtons.Controls.Add(Me.Label73)
        Me.PanelRcvItemButtons.Controls.Add(Me.cmdItemPrint)
        Me.PanelRcvItemButtons.Location = New System.Drawing.Point(232, 608)
        Me.PanelRcvItemButtons.Name = "PanelRcvItemButtons"
        Me.PanelRcvItemButtons.Size = New System.Drawing.Size(934, 64)
        Me.PanelRcvItemButtons.TabIndex = 150
        '
        'cmdRcvItemNew
        '
        Me.cmdRcvItemNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRcvItemNew.BackColor = System.Drawing.Color.LightGray
        Me.cmdRcvItemNew.FlatAppearance.BorderSize = 0
        Me.cmdRcvItemNew.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdRcvItemNew.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdRcvItemNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRcvItemNew.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRcvItemNew.Location = New System.Drawing.Point(511, 18)
        Me.cmdRcvItemNew.Name = "cmdRcvItemNew"
        Me.cmdRcvItemNew.Size = New System.Drawing.Size(94, 34)
        Me.cmdRcvItemNew.TabIndex = 147
        Me.cmdRcvItemNew.Text = "New"
        Me.cmdRcvItemNew.UseVisualStyleBackColor = False
        '
        'cmdItemKeyboard
        '
        Me.cmdItemKeyboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdItemKeyboard.BackColor = System.Drawing.Color.LightGray
        Me.cmdItemKeyboard.FlatAppearance.BorderSize = 0
        Me.cmdItemKeyboard.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemKeyboard.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemKeyboard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemKeyboard.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemKeyboard.Location = New System.Drawing.Point(317, 18)
        Me.cmdItemKeyboard.Name = "cmdItemKeyboard"
        Me.cmdItemKeyboard.Size = New System.Drawing.Size(94, 34)
        Me.cmdItemKeyboard.TabIndex = 145
        Me.cmdItemKeyboard.Text = "Keyboard"
        Me.cmdItemKeyboard.UseVisualStyleBackColor = False
        '
        'lblItemTotalWtText
        '
        Me.lblItemTotalWtText.AutoSize = True
        Me.lblItemTotalWtText.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblItemTotalWtText.ForeColor = System.Drawing.Color.DimGray
        Me.lblItemTotalWtText.Location = New System.Drawing.Point(20, 9)
        Me.lblItemTotalWtText.Name = "lblItemTotalWtText"
        Me.lblItemTotalWtText.Size = New System.Drawing.Size(93, 18)
        Me.lblItemTotalWtText.TabIndex = 2
        Me.lblItemTotalWtText.Text = "Total Wt (LBS)"
        '
        'cmdRcvItemBack
        '
        Me.cmdRcvItemBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRcvItemBack.BackColor = System.Drawing.Color.LightGray
        Me.cmdRcvItemBack.FlatAppearance.BorderSize = 0
        Me.cmdRcvItemBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdRcvItemBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdRcvItemBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRcvItemBack.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRcvItemBack.Location = New System.Drawing.Point(810, 18)
        Me.cmdRcvItemBack.Name = "cmdRcvItemBack"
        Me.cmdRcvItemBack.Size = New System.Drawing.Size(94, 34)
        Me.cmdRcvItemBack.TabIndex = 150
        Me.cmdRcvItemBack.Text = "Close"
        Me.cmdRcvItemBack.UseVisualStyleBackColor = False
        '
        'lblItemTotalWtVal
        '
        Me.lblItemTotalWtVal.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblItemTotalWtVal.Location = New System.Drawing.Point(22, 25)
        Me.lblItemTotalWtVal.Name = "lblItemTotalWtVal"
        Me.lblItemTotalWtVal.Size = New System.Drawing.Size(127, 19)
        Me.lblItemTotalWtVal.TabIndex = 3
        Me.lblItemTotalWtVal.Text = "999,999"
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.BackColor = System.Drawing.Color.LightGray
        Me.cmdDelete.FlatAppearance.BorderSize = 0
        Me.cmdDelete.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.Location = New System.Drawing.Point(608, 18)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(94, 34)
        Me.cmdDelete.TabIndex = 148
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'lblItemTotalItems
        '
        Me.lblItemTotalItems.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblItemTotalItems.ForeColor = System.Drawing.Color.Black
        Me.lblItemTotalItems.Location = New System.Drawing.Point(167, 24)
        Me.lblItemTotalItems.Name = "lblItemTotalItems"
        Me.lblItemTotalItems.Size = New System.Drawing.Size(129, 16)
        Me.lblItemTotalItems.TabIndex = 146
        Me.lblItemTotalItems.Text = "EQ#1111"
        '
        'cmdItemSaveClose
        '
        Me.cmdItemSaveClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdItemSaveClose.BackColor = System.Drawing.Color.LightGray
        Me.cmdItemSaveClose.FlatAppearance.BorderSize = 0
        Me.cmdItemSaveClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemSaveClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemSaveClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemSaveClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemSaveClose.Location = New System.Drawing.Point(705, 18)
        Me.cmdItemSaveClose.Name = "cmdItemSaveClose"
        Me.cmdItemSaveClose.Size = New System.Drawing.Size(102, 34)
        Me.cmdItemSaveClose.TabIndex = 149
        Me.cmdItemSaveClose.Text = "Save"
        Me.cmdItemSaveClose.UseVisualStyleBackColor = False
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label73.ForeColor = System.Drawing.Color.DimGray
        Me.Label73.Location = New System.Drawing.Point(167, 9)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(43, 18)
        Me.Label73.TabIndex = 147
        Me.Label73.Text = "Items"
        '
        'cmdItemPrint
        '
        Me.cmdItemPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdItemPrint.BackColor = System.Drawing.Color.LightGray
        Me.cmdItemPrint.FlatAppearance.BorderSize = 0
        Me.cmdItemPrint.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemPrint.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemPrint.Location = New System.Drawing.Point(414, 18)
        Me.cmdItemPrint.Name = "cmdItemPrint"
        Me.cmdItemPrint.Size = New System.Drawing.Size(94, 34)
        Me.cmdItemPrint.TabIndex = 146
        Me.cmdItemPrint.Text = "Print Label"
        Me.cmdItemPrint.UseVisualStyleBackColor = False
        '
        'Panel32
        '
        Me.Panel32.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.Panel32.ForeColor = System.Drawing.Color.White
        Me.Panel32.Location = New System.Drawing.Point(0, 0)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(1167, 5)
        Me.Panel32.TabIndex = 118
        '
        'picBW
        '
        Me.picBW.Controls.Add(Me.Label39)
        Me.picBW.Controls.Add(Me.cboBWUOM)
        Me.picBW.Location = New System.Drawing.Point(1123, 607)
        Me.picBW.Name = "picBW"
        Me.picBW.Size = New System.Drawing.Size(96, 42)
        Me.picBW.TabIndex = 97
        Me.picBW.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(3, 5)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(66, 13)
        Me.Label39.TabIndex = 55
        Me.Label39.Text = "Basis Weight:"
        '
        'cboBWUOM
        '
        Me.cboBWUOM.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.cboBWUOM.AutoSize = False
        Me.cboBWUOM.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboBWUOM.Location = New System.Drawing.Point(41, 19)
        Me.cboBWUOM.Name = "cboBWUOM"
        Me.cboBWUOM.Size = New System.Drawing.Size(53, 21)
        Me.cboBWUOM.TabIndex = 54
        '
        'picRoll2
        '
        Me.picRoll2.Controls.Add(Me.Label47)
        Me.picRoll2.Controls.Add(Me.Label48)
        Me.picRoll2.Controls.Add(Me.Label40)
        Me.picRoll2.Controls.Add(Me.Label49)
        Me.picRoll2.Controls.Add(Me.cboRwUom)
        Me.picRoll2.Controls.Add(Me.cboDiaUom)
        Me.picRoll2.Location = New System.Drawing.Point(1123, 740)
        Me.picRoll2.Name = "picRoll2"
        Me.picRoll2.Size = New System.Drawing.Size(348, 42)
        Me.picRoll2.TabIndex = 98
        Me.picRoll2.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(259, 5)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(39, 13)
        Me.Label47.TabIndex = 70
        Me.Label47.Text = "Length"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(173, 5)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(51, 13)
        Me.Label48.TabIndex = 69
        Me.Label48.Text = "Core Size"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(86, 5)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(55, 13)
        Me.Label40.TabIndex = 68
        Me.Label40.Text = "Roll Width:"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(3, 5)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(52, 13)
        Me.Label49.TabIndex = 67
        Me.Label49.Text = "Diameter:"
        '
        'cboRwUom
        '
        Me.cboRwUom.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.cboRwUom.AutoSize = False
        Me.cboRwUom.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboRwUom.Location = New System.Drawing.Point(127, 18)
        Me.cboRwUom.Name = "cboRwUom"
        Me.cboRwUom.Size = New System.Drawing.Size(48, 21)
        Me.cboRwUom.TabIndex = 62
        '
        'cboDiaUom
        '
        Me.cboDiaUom.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.cboDiaUom.AutoSize = False
        Me.cboDiaUom.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboDiaUom.Location = New System.Drawing.Point(39, 18)
        Me.cboDiaUom.Name = "cboDiaUom"
        Me.cboDiaUom.Size = New System.Drawing.Size(48, 21)
        Me.cboDiaUom.TabIndex = 60
        '
        'picSheet
        '
        Me.picSheet.Controls.Add(Me.cboSheetSizeNotUsed)
        Me.picSheet.Controls.Add(Me.Label50)
        Me.picSheet.Controls.Add(Me.Label51)
        Me.picSheet.Controls.Add(Me.Label52)
        Me.picSheet.Controls.Add(Me.cboSheetGrain)
        Me.picSheet.Controls.Add(Me.cboSheetSizeUomNotUsed)
        Me.picSheet.Controls.Add(Me.txtSheets)
        Me.picSheet.Location = New System.Drawing.Point(1131, 699)
        Me.picSheet.Name = "picSheet"
        Me.picSheet.Size = New System.Drawing.Size(289, 42)
        Me.picSheet.TabIndex = 99
        Me.picSheet.Visible = False
        '
        'cboSheetSizeNotUsed
        '
        Me.cboSheetSizeNotUsed.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.cboSheetSizeNotUsed.AutoSize = False
        Me.cboSheetSizeNotUsed.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboSheetSizeNotUsed.Location = New System.Drawing.Point(-145, -317)
        Me.cboSheetSizeNotUsed.Name = "cboSheetSizeNotUsed"
        Me.cboSheetSizeNotUsed.Size = New System.Drawing.Size(117, 21)
        Me.cboSheetSizeNotUsed.TabIndex = 1
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(42, 5)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(54, 13)
        Me.Label50.TabIndex = 71
        Me.Label50.Text = "Sheet Size"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(189, 5)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(31, 13)
        Me.Label51.TabIndex = 70
        Me.Label51.Text = "Grain"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(3, 5)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(37, 13)
        Me.Label52.TabIndex = 67
        Me.Label52.Text = "Sheets"
        '
        'cboSheetGrain
        '
        Me.cboSheetGrain.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.cboSheetGrain.AutoSize = False
        Me.cboSheetGrain.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboSheetGrain.Location = New System.Drawing.Point(188, 18)
        Me.cboSheetGrain.Name = "cboSheetGrain"
        Me.cboSheetGrain.Size = New System.Drawing.Size(99, 21)
        Me.cboSheetGrain.TabIndex = 3
        '
        'cboSheetSizeUomNotUsed
        '
        Me.cboSheetSizeUomNotUsed.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.cboSheetSizeUomNotUsed.AutoSize = False
        Me.cboSheetSizeUomNotUsed.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboSheetSizeUomNotUsed.Location = New System.Drawing.Point(-21, -158)
        Me.cboSheetSizeUomNotUsed.Name = "cboSheetSizeUomNotUsed"
        Me.cboSheetSizeUomNotUsed.Size = New System.Drawing.Size(48, 21)
        Me.cboSheetSizeUomNotUsed.TabIndex = 2
        '
        'picRoll1
        '
        Me.picRoll1.Controls.Add(Me.Label53)
        Me.picRoll1.Location = New System.Drawing.Point(1123, 651)
        Me.picRoll1.Name = "picRoll1"
        Me.picRoll1.Size = New System.Drawing.Size(48, 42)
        Me.picRoll1.TabIndex = 100
        Me.picRoll1.Visible = False
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(3, 5)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(39, 13)
        Me.Label53.TabIndex = 71
        Me.Label53.Text = "Caliper"
        '
        'PanelRcvItemDetail
        '
        Me.PanelRcvItemDetail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelRcvItemDetail.BackColor = System.Drawing.Color.White
        Me.PanelRcvItemDetail.Controls.Add(Me.PanelRcvItemRolls)
        Me.PanelRcvItemDetail.Controls.Add(Me.PanelRcvItemPlastics)
        Me.PanelRcvItemDetail.Controls.Add(Me.PanelRcvItemDefault)
        Me.PanelRcvItemDetail.Controls.Add(Me.Label55)
        Me.PanelRcvItemDetail.Controls.Add(Me.txtItemGross)
        Me.PanelRcvItemDetail.Controls.Add(Me.Label199)
        Me.PanelRcvItemDetail.Controls.Add(Me.Label200)
        Me.PanelRcvItemDetail.Controls.Add(Me.Label201)
        Me.PanelRcvItemDetail.Controls.Add(Me.lblLotNo)
        Me.PanelRcvItemDetail.Controls.Add(Me.txtWhseLoc)
        Me.PanelRcvItemDetail.Controls.Add(Me.lblItemNew)
        Me.PanelRcvItemDetail.Controls.Add(Me.lblComment)
        Me.PanelRcvItemDetail.Controls.Add(Me.Label206)
        Me.PanelRcvItemDetail.Controls.Add(Me.Label207)
        Me.PanelRcvItemDetail.Controls.Add(Me.cmdItemGross)
        Me.PanelRcvItemDetail.Controls.Add(Me.Label208)
        Me.PanelRcvItemDetail.Controls.Add(Me.txtTarePer)
        Me.PanelRcvItemDetail.Controls.Add(Me.txtComment)
        Me.PanelRcvItemDetail.Controls.Add(Me.cboGrade)
        Me.PanelRcvItemDetail.Controls.Add(Me.txtQty)
        Me.PanelRcvItemDetail.Controls.Add(Me.cmdItemContract)
        Me.PanelRcvItemDetail.Controls.Add(Me.cmdItemGrade)
        Me.PanelRcvItemDetail.Controls.Add(Me.txtWt_Adj)
        Me.PanelRcvItemDetail.Controls.Add(Me.cboUnitType)
        Me.PanelRcvItemDetail.Controls.Add(Me.Label209)
        Me.PanelRcvItemDetail.Controls.Add(Me.lblItemNet)
        Me.PanelRcvItemDetail.Controls.Add(Me.txtUnits)
        Me.PanelRcvItemDetail.Controls.Add(Me.txtRollNo)
        Me.PanelRcvItemDetail.Location = New System.Drawing.Point(232, 5)
        Me.PanelRcvItemDetail.Name = "PanelRcvItemDetail"
        Me.PanelRcvItemDetail.Size = New System.Drawing.Size(938, 665)
        Me.PanelRcvItemDetail.TabIndex = 151
        '
        'PanelRcvItemPlastics
        '
        Me.PanelRcvItemPlastics.Controls.Add(Me.lblFinish)
        Me.PanelRcvItemPlastics.Controls.Add(Me.cboPlasticsMelt)
        Me.PanelRcvItemPlastics.Controls.Add(Me.Label197)
        Me.PanelRcvItemPlastics.Controls.Add(Me.lblPlasticsMelt)
        Me.PanelRcvItemPlastics.Controls.Add(Me.cboColor)
        Me.PanelRcvItemPlastics.Controls.Add(Me.cboInvClass)
        Me.PanelRcvItemPlastics.Controls.Add(Me.cboLCondition)
        Me.PanelRcvItemPlastics.Controls.Add(Me.lblColor)
        Me.PanelRcvItemPlastics.Controls.Add(Me.cboFinish)
        Me.PanelRcvItemPlastics.Controls.Add(Me.lblCondition)
        Me.PanelRcvItemPlastics.Location = New System.Drawing.Point(0, 140)
        Me.PanelRcvItemPlastics.Name = "PanelRcvItemPlastics"
        Me.PanelRcvItemPlastics.Size = New System.Drawing.Size(937, 140)
        Me.PanelRcvItemPlastics.TabIndex = 135
        '
        'lblFinish
        '
        Me.lblFinish.AutoSize = True
        Me.lblFinish.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblFinish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblFinish.Location = New System.Drawing.Point(28, 5)
        Me.lblFinish.Name = "lblFinish"
        Me.lblFinish.Size = New System.Drawing.Size(82, 15)
        Me.lblFinish.TabIndex = 87
        Me.lblFinish.Text = "GRADE/TYPE"
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label197.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label197.Location = New System.Drawing.Point(28, 74)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(46, 15)
        Me.Label197.TabIndex = 85
        Me.Label197.Text = "CLASS"
        '
        'lblPlasticsMelt
        '
        Me.lblPlasticsMelt.AutoSize = True
        Me.lblPlasticsMelt.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblPlasticsMelt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblPlasticsMelt.Location = New System.Drawing.Point(699, 5)
        Me.lblPlasticsMelt.Name = "lblPlasticsMelt"
        Me.lblPlasticsMelt.Size = New System.Drawing.Size(37, 15)
        Me.lblPlasticsMelt.TabIndex = 70
        Me.lblPlasticsMelt.Text = "MELT"
        '
        'lblColor
        '
        Me.lblColor.AutoSize = True
        Me.lblColor.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblColor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblColor.Location = New System.Drawing.Point(483, 5)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(50, 15)
        Me.lblColor.TabIndex = 69
        Me.lblColor.Text = "COLOR"
        '
        'lblCondition
        '
        Me.lblCondition.AutoSize = True
        Me.lblCondition.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblCondition.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCondition.Location = New System.Drawing.Point(255, 5)
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.Size = New System.Drawing.Size(41, 15)
        Me.lblCondition.TabIndex = 56
        Me.lblCondition.Text = "FORM"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label55.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label55.Location = New System.Drawing.Point(309, 74)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(68, 15)
        Me.Label55.TabIndex = 175
        Me.Label55.Text = "UNIT-TARE"
        '
        'Label199
        '
        Me.Label199.AutoSize = True
        Me.Label199.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label199.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label199.Location = New System.Drawing.Point(721, 14)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(66, 15)
        Me.Label199.TabIndex = 86
        Me.Label199.Text = "LOCATION"
        '
        'Label200
        '
        Me.Label200.AutoSize = True
        Me.Label200.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label200.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label200.Location = New System.Drawing.Point(397, 74)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(50, 15)
        Me.Label200.TabIndex = 162
        Me.Label200.Text = "GROSS"
        '
        'Label201
        '
        Me.Label201.AutoSize = True
        Me.Label201.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label201.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label201.Location = New System.Drawing.Point(28, 13)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(67, 15)
        Me.Label201.TabIndex = 161
        Me.Label201.Text = "PRODUCT"
        '
        'lblLotNo
        '
        Me.lblLotNo.AutoSize = True
        Me.lblLotNo.Font = New System.Drawing.Font("Calibri", 12.0!)
        Me.lblLotNo.ForeColor = System.Drawing.Color.Gray
        Me.lblLotNo.Location = New System.Drawing.Point(810, 34)
        Me.lblLotNo.Name = "lblLotNo"
        Me.lblLotNo.Size = New System.Drawing.Size(64, 19)
        Me.lblLotNo.TabIndex = 153
        Me.lblLotNo.Text = "Item No."
        '
        'lblItemNew
        '
        Me.lblItemNew.Font = New System.Drawing.Font("Calibri", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemNew.ForeColor = System.Drawing.Color.Red
        Me.lblItemNew.Location = New System.Drawing.Point(809, 1)
        Me.lblItemNew.Name = "lblItemNew"
        Me.lblItemNew.Size = New System.Drawing.Size(70, 31)
        Me.lblItemNew.TabIndex = 154
        Me.lblItemNew.Text = "NEW"
        '
        'lblComment
        '
        Me.lblComment.AutoSize = True
        Me.lblComment.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblComment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblComment.Location = New System.Drawing.Point(28, 281)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(69, 15)
        Me.lblComment.TabIndex = 160
        Me.lblComment.Text = "Comments"
        '
        'Label206
        '
        Me.Label206.AutoSize = True
        Me.Label206.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label206.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label206.Location = New System.Drawing.Point(28, 74)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(75, 15)
        Me.Label206.TabIndex = 70
        Me.Label206.Text = "PACKAGING"
        '
        'Label207
        '
        Me.Label207.AutoSize = True
        Me.Label207.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label207.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label207.Location = New System.Drawing.Point(263, 74)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(14, 15)
        Me.Label207.TabIndex = 80
        Me.Label207.Text = "#"
        '
        'cmdItemGross
        '
        Me.cmdItemGross.BackColor = System.Drawing.Color.Crimson
        Me.cmdItemGross.FlatAppearance.BorderSize = 0
        Me.cmdItemGross.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemGross.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemGross.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemGross.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdItemGross.ForeColor = System.Drawing.Color.White
        Me.cmdItemGross.Location = New System.Drawing.Point(484, 91)
        Me.cmdItemGross.Name = "cmdItemGross"
        Me.cmdItemGross.Size = New System.Drawing.Size(69, 40)
        Me.cmdItemGross.TabIndex = 99
        Me.cmdItemGross.TabStop = False
        Me.cmdItemGross.Text = "SCALE"
        Me.cmdItemGross.UseVisualStyleBackColor = False
        '
        'Label208
        '
        Me.Label208.AutoSize = True
        Me.Label208.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label208.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label208.Location = New System.Drawing.Point(738, 76)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(56, 15)
        Me.Label208.TabIndex = 48
        Me.Label208.Text = "SERIAL#"
        '
        'cmdItemContract
        '
        Me.cmdItemContract.AllowDrop = True
        Me.cmdItemContract.BackColor = System.Drawing.Color.White
        Me.cmdItemContract.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdItemContract.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdItemContract.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemContract.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemContract.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemContract.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemContract.Location = New System.Drawing.Point(527, 30)
        Me.cmdItemContract.Name = "cmdItemContract"
        Me.cmdItemContract.Size = New System.Drawing.Size(94, 40)
        Me.cmdItemContract.TabIndex = 108
        Me.cmdItemContract.TabStop = False
        Me.cmdItemContract.Text = "Order"
        Me.cmdItemContract.UseVisualStyleBackColor = False
        '
        'cmdItemGrade
        '
        Me.cmdItemGrade.BackColor = System.Drawing.Color.White
        Me.cmdItemGrade.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdItemGrade.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdItemGrade.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemGrade.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemGrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemGrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemGrade.Location = New System.Drawing.Point(619, 30)
        Me.cmdItemGrade.Name = "cmdItemGrade"
        Me.cmdItemGrade.Size = New System.Drawing.Size(94, 40)
        Me.cmdItemGrade.TabIndex = 109
        Me.cmdItemGrade.TabStop = False
        Me.cmdItemGrade.Text = "List"
        Me.cmdItemGrade.UseVisualStyleBackColor = False
        '
        'Label209
        '
        Me.Label209.AutoSize = True
        Me.Label209.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label209.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label209.Location = New System.Drawing.Point(565, 76)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(37, 15)
        Me.Label209.TabIndex = 83
        Me.Label209.Text = "TARE"
        '
        'lblItemNet
        '
        Me.lblItemNet.AutoSize = True
        Me.lblItemNet.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblItemNet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblItemNet.Location = New System.Drawing.Point(646, 76)
        Me.lblItemNet.Name = "lblItemNet"
        Me.lblItemNet.Size = New System.Drawing.Size(65, 15)
        Me.lblItemNet.TabIndex = 84
        Me.lblItemNet.Text = "NET (LBS)"
        '
        'lblItemScale
        '
        Me.lblItemScale.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblItemScale.ForeColor = System.Drawing.Color.Black
        Me.lblItemScale.Location = New System.Drawing.Point(487, 21)
        Me.lblItemScale.Name = "lblItemScale"
        Me.lblItemScale.Size = New System.Drawing.Size(422, 25)
        Me.lblItemScale.TabIndex = 154
        Me.lblItemScale.Text = "Example Scale"
        '
        'lblItemScaleTitle
        '
        Me.lblItemScaleTitle.AutoSize = True
        Me.lblItemScaleTitle.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblItemScaleTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblItemScaleTitle.Location = New System.Drawing.Point(440, 21)
        Me.lblItemScaleTitle.Name = "lblItemScaleTitle"
        Me.lblItemScaleTitle.Size = New System.Drawing.Size(45, 18)
        Me.lblItemScaleTitle.TabIndex = 153
        Me.lblItemScaleTitle.Text = "SCALE"
        '
        'lblItemScaleS
        '
        Me.lblItemScaleS.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblItemScaleS.ForeColor = System.Drawing.Color.Black
        Me.lblItemScaleS.Location = New System.Drawing.Point(306, 21)
        Me.lblItemScaleS.Name = "lblItemScaleS"
        Me.lblItemScaleS.Size = New System.Drawing.Size(299, 25)
        Me.lblItemScaleS.TabIndex = 154
        Me.lblItemScaleS.Text = "Example Scale"
        '
        'lblItemScaleTitleS
        '
        Me.lblItemScaleTitleS.AutoSize = True
        Me.lblItemScaleTitleS.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblItemScaleTitleS.ForeColor = System.Drawing.Color.DimGray
        Me.lblItemScaleTitleS.Location = New System.Drawing.Point(261, 21)
        Me.lblItemScaleTitleS.Name = "lblItemScaleTitleS"
        Me.lblItemScaleTitleS.Size = New System.Drawing.Size(45, 18)
        Me.lblItemScaleTitleS.TabIndex = 153
        Me.lblItemScaleTitleS.Text = "SCALE"
        '
        'imgLock
        '
        Me.imgLock.Location = New System.Drawing.Point(279, 20)
        Me.imgLock.Name = "imgLock"
        Me.imgLock.Size = New System.Drawing.Size(24, 24)
        Me.imgLock.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLock.TabIndex = 164
        Me.imgLock.TabStop = False
        Me.ttReceive.SetToolTip(Me.imgLock, "Pessimistic locking is on.")
        Me.imgLock.Visible = False
        '
        'imgLock1
        '
        Me.imgLock1.Location = New System.Drawing.Point(354, 18)
        Me.imgLock1.Name = "imgLock1"
        Me.imgLock1.Size = New System.Drawing.Size(24, 24)
        Me.imgLock1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLock1.TabIndex = 170
        Me.imgLock1.TabStop = False
        Me.ttReceive.SetToolTip(Me.imgLock1, "Pessimistic locking is on.")
        Me.imgLock1.Visible = False
        '
        'PanelShipping
        '
        Me.PanelShipping.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelShipping.BackColor = System.Drawing.Color.White
        Me.PanelShipping.Controls.Add(Me.txtSealNo)
        Me.PanelShipping.Controls.Add(Me.Label179)
        Me.PanelShipping.Controls.Add(Me.cmdSetLocShip)
        Me.PanelShipping.Controls.Add(Me.Panel5)
        Me.PanelShipping.Controls.Add(Me.Label195)
        Me.PanelShipping.Controls.Add(Me.lblShippingNetWt)
        Me.PanelShipping.Controls.Add(Me.Label71)
        Me.PanelShipping.Controls.Add(Me.Label65)
        Me.PanelShipping.Controls.Add(Me.Label45)
        Me.PanelShipping.Controls.Add(Me.Label44)
        Me.PanelShipping.Controls.Add(Me.Label26)
        Me.PanelShipping.Controls.Add(Me.Label21)
        Me.PanelShipping.Controls.Add(Me.lvwShipItems)
        Me.PanelShipping.Controls.Add(Me.cboShipCarrier)
        Me.PanelShipping.Controls.Add(Me.txtShipDt)
        Me.PanelShipping.Controls.Add(Me.cboShipStatus)
        Me.PanelShipping.Controls.Add(Me.cmdShipTicket)
        Me.PanelShipping.Controls.Add(Me.Label22)
        Me.PanelShipping.Controls.Add(Me.Panel3)
        Me.PanelShipping.Controls.Add(Me.txtShipComments)
        Me.PanelShipping.Controls.Add(Me.txtShipBOL)
        Me.PanelShipping.Controls.Add(Me.txtShipEquipNo)
        Me.PanelShipping.Controls.Add(Me.Panel2)
        Me.PanelShipping.Controls.Add(Me.cmdLoadList)
        Me.PanelShipping.Controls.Add(Me.cmdPackingList)
        Me.PanelShipping.Controls.Add(Me.cmdShipDelete)
        Me.PanelShipping.Controls.Add(Me.cmdShipLkup)
        Me.PanelShipping.Controls.Add(Me.cmdBOL)
        Me.PanelShipping.Controls.Add(Me.cmdShipAdd)
        Me.PanelShipping.Controls.Add(Me.Label64)
        Me.PanelShipping.Controls.Add(Me.Label66)
        Me.PanelShipping.Controls.Add(Me.Label67)
        Me.PanelShipping.Controls.Add(Me.Label68)
        Me.PanelShipping.Controls.Add(Me.Label70)
        Me.PanelShipping.Controls.Add(Me.Label14)
        Me.PanelShipping.Location = New System.Drawing.Point(1, 100)
        Me.PanelShipping.Name = "PanelShipping"
        Me.PanelShipping.Size = New System.Drawing.Size(1167, 569)
        Me.PanelShipping.TabIndex = 45
        '
        'Label179
        '
        Me.Label179.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label179.ForeColor = System.Drawing.Color.DimGray
        Me.Label179.Location = New System.Drawing.Point(701, 73)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(86, 19)
        Me.Label179.TabIndex = 162
        Me.Label179.Text = "Seal #"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel5.Controls.Add(Me.txtShipUnits)
        Me.Panel5.Controls.Add(Me.Label181)
        Me.Panel5.Controls.Add(Me.lblShipDifference)
        Me.Panel5.Controls.Add(Me.Label59)
        Me.Panel5.Controls.Add(Me.Label63)
        Me.Panel5.Controls.Add(Me.lblShipEQWeight)
        Me.Panel5.Controls.Add(Me.lblShipWeight)
        Me.Panel5.Controls.Add(Me.lblShipWtTotal)
        Me.Panel5.Controls.Add(Me.Label89)
        Me.Panel5.Controls.Add(Me.Label196)
        Me.Panel5.Location = New System.Drawing.Point(27, 488)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(458, 53)
        Me.Panel5.TabIndex = 159
        '
        'Label181
        '
        Me.Label181.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label181.ForeColor = System.Drawing.Color.DimGray
        Me.Label181.Location = New System.Drawing.Point(403, 6)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(53, 17)
        Me.Label181.TabIndex = 113
        Me.Label181.Text = "Units"
        Me.Label181.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblShipDifference
        '
        Me.lblShipDifference.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipDifference.ForeColor = System.Drawing.Color.Black
        Me.lblShipDifference.Location = New System.Drawing.Point(303, 27)
        Me.lblShipDifference.Name = "lblShipDifference"
        Me.lblShipDifference.Size = New System.Drawing.Size(88, 17)
        Me.lblShipDifference.TabIndex = 111
        Me.lblShipDifference.Text = "100"
        Me.lblShipDifference.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label59
        '
        Me.Label59.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.DimGray
        Me.Label59.Location = New System.Drawing.Point(309, 6)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(82, 17)
        Me.Label59.TabIndex = 109
        Me.Label59.Text = "Difference"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label63
        '
        Me.Label63.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.DimGray
        Me.Label63.Location = New System.Drawing.Point(110, 6)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(86, 17)
        Me.Label63.TabIndex = 110
        Me.Label63.Text = "Adjustment"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblShipEQWeight
        '
        Me.lblShipEQWeight.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipEQWeight.ForeColor = System.Drawing.Color.Black
        Me.lblShipEQWeight.Location = New System.Drawing.Point(109, 27)
        Me.lblShipEQWeight.Name = "lblShipEQWeight"
        Me.lblShipEQWeight.Size = New System.Drawing.Size(87, 17)
        Me.lblShipEQWeight.TabIndex = 112
        Me.lblShipEQWeight.Text = "200"
        Me.lblShipEQWeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblShipWeight
        '
        Me.lblShipWeight.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipWeight.ForeColor = System.Drawing.Color.Black
        Me.lblShipWeight.Location = New System.Drawing.Point(3, 27)
        Me.lblShipWeight.Name = "lblShipWeight"
        Me.lblShipWeight.Size = New System.Drawing.Size(92, 17)
        Me.lblShipWeight.TabIndex = 112
        Me.lblShipWeight.Text = "200"
        Me.lblShipWeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblShipWtTotal
        '
        Me.lblShipWtTotal.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipWtTotal.ForeColor = System.Drawing.Color.Black
        Me.lblShipWtTotal.Location = New System.Drawing.Point(211, 27)
        Me.lblShipWtTotal.Name = "lblShipWtTotal"
        Me.lblShipWtTotal.Size = New System.Drawing.Size(87, 17)
        Me.lblShipWtTotal.TabIndex = 112
        Me.lblShipWtTotal.Text = "200"
        Me.lblShipWtTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label89
        '
        Me.Label89.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.DimGray
        Me.Label89.Location = New System.Drawing.Point(3, 6)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(94, 17)
        Me.Label89.TabIndex = 110
        Me.Label89.Text = "Total Net Wt"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label196
        '
        Me.Label196.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label196.ForeColor = System.Drawing.Color.DimGray
        Me.Label196.Location = New System.Drawing.Point(218, 6)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(80, 17)
        Me.Label196.TabIndex = 110
        Me.Label196.Text = "Total Wt"
        Me.Label196.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label195
        '
        Me.Label195.AutoSize = True
        Me.Label195.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label195.ForeColor = System.Drawing.Color.DimGray
        Me.Label195.Location = New System.Drawing.Point(790, 232)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(75, 18)
        Me.Label195.TabIndex = 157
        Me.Label195.Text = "Comments"
        '
        'lblShippingNetWt
        '
        Me.lblShippingNetWt.AutoSize = True
        Me.lblShippingNetWt.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShippingNetWt.ForeColor = System.Drawing.Color.DimGray
        Me.lblShippingNetWt.Location = New System.Drawing.Point(646, 232)
        Me.lblShippingNetWt.Name = "lblShippingNetWt"
        Me.lblShippingNetWt.Size = New System.Drawing.Size(112, 18)
        Me.lblShippingNetWt.TabIndex = 156
        Me.lblShippingNetWt.Text = "Net Weight (LBS)"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.DimGray
        Me.Label71.Location = New System.Drawing.Point(562, 232)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(55, 18)
        Me.Label71.TabIndex = 155
        Me.Label71.Text = "WH-Bin"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.DimGray
        Me.Label65.Location = New System.Drawing.Point(470, 232)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(55, 18)
        Me.Label65.TabIndex = 154
        Me.Label65.Text = "WH-Loc"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
