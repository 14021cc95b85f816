Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.chkDisableClear.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkDisableClear.ForeColor = System.Drawing.Color.DimGray
        Me.chkDisableClear.Location = New System.Drawing.Point(29, 549)
        Me.chkDisableClear.Name = "chkDisableClear"
        Me.chkDisableClear.Size = New System.Drawing.Size(157, 20)
        Me.chkDisableClear.TabIndex = 175
        Me.chkDisableClear.Text = "Disable Clear Button"
        Me.chkDisableClear.UseVisualStyleBackColor = True
        '
        'chkDisplaySerial
        '
        Me.chkDisplaySerial.AutoSize = True
        Me.chkDisplaySerial.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkDisplaySerial.ForeColor = System.Drawing.Color.DimGray
        Me.chkDisplaySerial.Location = New System.Drawing.Point(29, 526)
        Me.chkDisplaySerial.Name = "chkDisplaySerial"
        Me.chkDisplaySerial.Size = New System.Drawing.Size(210, 20)
        Me.chkDisplaySerial.TabIndex = 174
        Me.chkDisplaySerial.Text = "Display Serial# On Receiving"
        Me.chkDisplaySerial.UseVisualStyleBackColor = True
        '
        'Label230
        '
        Me.Label230.AutoSize = True
        Me.Label230.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label230.ForeColor = System.Drawing.Color.DimGray
        Me.Label230.Location = New System.Drawing.Point(44, 645)
        Me.Label230.Name = "Label230"
        Me.Label230.Size = New System.Drawing.Size(128, 15)
        Me.Label230.TabIndex = 173
        Me.Label230.Text = "Only PICK from group:"
        '
        'chkWhseGrp
        '
        Me.chkWhseGrp.AutoSize = True
        Me.chkWhseGrp.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkWhseGrp.ForeColor = System.Drawing.Color.DimGray
        Me.chkWhseGrp.Location = New System.Drawing.Point(29, 595)
        Me.chkWhseGrp.Name = "chkWhseGrp"
        Me.chkWhseGrp.Size = New System.Drawing.Size(198, 20)
        Me.chkWhseGrp.TabIndex = 171
        Me.chkWhseGrp.Text = "Allow Warehouse Switching"
        Me.chkWhseGrp.UseVisualStyleBackColor = True
        '
        'Label229
        '
        Me.Label229.AutoSize = True
        Me.Label229.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label229.ForeColor = System.Drawing.Color.DimGray
        Me.Label229.Location = New System.Drawing.Point(927, 432)
        Me.Label229.Name = "Label229"
        Me.Label229.Size = New System.Drawing.Size(97, 16)
        Me.Label229.TabIndex = 169
        Me.Label229.Text = "Report Printer"
        '
        'Label228
        '
        Me.Label228.AutoSize = True
        Me.Label228.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label228.ForeColor = System.Drawing.Color.DimGray
        Me.Label228.Location = New System.Drawing.Point(692, 498)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(92, 16)
        Me.Label228.TabIndex = 167
        Me.Label228.Text = "Label Format"
        '
        'Label226
        '
        Me.Label226.AutoSize = True
        Me.Label226.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label226.ForeColor = System.Drawing.Color.DimGray
        Me.Label226.Location = New System.Drawing.Point(692, 432)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(89, 16)
        Me.Label226.TabIndex = 164
        Me.Label226.Text = "Label Printer"
        '
        'Label222
        '
        Me.Label222.AutoSize = True
        Me.Label222.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label222.ForeColor = System.Drawing.Color.DimGray
        Me.Label222.Location = New System.Drawing.Point(455, 432)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(130, 16)
        Me.Label222.TabIndex = 163
        Me.Label222.Text = "Scale Ticket Printer"
        '
        'Label221
        '
        Me.Label221.AutoSize = True
        Me.Label221.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label221.ForeColor = System.Drawing.Color.DimGray
        Me.Label221.Location = New System.Drawing.Point(455, 499)
        Me.Label221.Name = "Label221"
        Me.Label221.Size = New System.Drawing.Size(94, 16)
        Me.Label221.TabIndex = 161
        Me.Label221.Text = "Ticket Format"
        '
        'Label204
        '
        Me.Label204.AutoSize = True
        Me.Label204.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label204.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label204.Location = New System.Drawing.Point(455, 408)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(163, 20)
        Me.Label204.TabIndex = 157
        Me.Label204.Text = "PRINTER SETTINGS"
        '
        'chkRequireSerial
        '
        Me.chkRequireSerial.AutoSize = True
        Me.chkRequireSerial.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkRequireSerial.ForeColor = System.Drawing.Color.DimGray
        Me.chkRequireSerial.Location = New System.Drawing.Point(29, 502)
        Me.chkRequireSerial.Name = "chkRequireSerial"
        Me.chkRequireSerial.Size = New System.Drawing.Size(262, 20)
        Me.chkRequireSerial.TabIndex = 156
        Me.chkRequireSerial.Text = "Require Unique Serial# On Receiving"
        Me.chkRequireSerial.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblPassword.ForeColor = System.Drawing.Color.DimGray
        Me.lblPassword.Location = New System.Drawing.Point(212, 204)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(69, 16)
        Me.lblPassword.TabIndex = 153
        Me.lblPassword.Text = "Password"
        '
        'chkSearchItemNo
        '
        Me.chkSearchItemNo.AutoSize = True
        Me.chkSearchItemNo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkSearchItemNo.ForeColor = System.Drawing.Color.DimGray
        Me.chkSearchItemNo.Location = New System.Drawing.Point(29, 477)
        Me.chkSearchItemNo.Name = "chkSearchItemNo"
        Me.chkSearchItemNo.Size = New System.Drawing.Size(201, 20)
        Me.chkSearchItemNo.TabIndex = 141
        Me.chkSearchItemNo.Text = "Search Shipping by Item No"
        Me.chkSearchItemNo.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label69.ForeColor = System.Drawing.Color.DimGray
        Me.Label69.Location = New System.Drawing.Point(931, 247)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(127, 16)
        Me.Label69.TabIndex = 149
        Me.Label69.Text = "Default Scale UOM"
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label27.Location = New System.Drawing.Point(24, 7)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(244, 25)
        Me.Label27.TabIndex = 147
        Me.Label27.Text = "EDOCK OPERATIONAL MODE"
        '
        'chkRecyclingMode
        '
        Me.chkRecyclingMode.AutoSize = True
        Me.chkRecyclingMode.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkRecyclingMode.ForeColor = System.Drawing.Color.DimGray
        Me.chkRecyclingMode.Location = New System.Drawing.Point(28, 77)
        Me.chkRecyclingMode.Name = "chkRecyclingMode"
        Me.chkRecyclingMode.Size = New System.Drawing.Size(214, 20)
        Me.chkRecyclingMode.TabIndex = 71
        Me.chkRecyclingMode.Text = "PROMPT USER AT STARTUP"
        Me.chkRecyclingMode.UseVisualStyleBackColor = True
        '
        'chkPostDate
        '
        Me.chkPostDate.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkPostDate.ForeColor = System.Drawing.Color.DimGray
        Me.chkPostDate.Location = New System.Drawing.Point(29, 453)
        Me.chkPostDate.Name = "chkPostDate"
        Me.chkPostDate.Size = New System.Drawing.Size(239, 19)
        Me.chkPostDate.TabIndex = 140
        Me.chkPostDate.Text = "Save Receive Date as Post Date"
        Me.chkPostDate.UseVisualStyleBackColor = True
        '
        'chkCheckTab
        '
        Me.chkCheckTab.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkCheckTab.ForeColor = System.Drawing.Color.DimGray
        Me.chkCheckTab.Location = New System.Drawing.Point(29, 404)
        Me.chkCheckTab.Name = "chkCheckTab"
        Me.chkCheckTab.Size = New System.Drawing.Size(181, 19)
        Me.chkCheckTab.TabIndex = 138
        Me.chkCheckTab.Text = "Check Tab"
        Me.chkCheckTab.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(25, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(205, 25)
        Me.Label4.TabIndex = 143
        Me.Label4.Text = "DATABASE CONNECTION"
        '
        'txtPessimistic
        '
        Me.txtPessimistic.AutoSize = True
        Me.txtPessimistic.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPessimistic.ForeColor = System.Drawing.Color.DimGray
        Me.txtPessimistic.Location = New System.Drawing.Point(826, 338)
        Me.txtPessimistic.Name = "txtPessimistic"
        Me.txtPessimistic.Size = New System.Drawing.Size(111, 20)
        Me.txtPessimistic.TabIndex = 142
        Me.txtPessimistic.Text = "PESSIMISTIC"
        '
        'txtRecordLock
        '
        Me.txtRecordLock.AutoSize = True
        Me.txtRecordLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecordLock.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtRecordLock.Location = New System.Drawing.Point(826, 313)
        Me.txtRecordLock.Name = "txtRecordLock"
        Me.txtRecordLock.Size = New System.Drawing.Size(154, 20)
        Me.txtRecordLock.TabIndex = 141
        Me.txtRecordLock.Text = "RECORD LOCKING"
        '
        'chkLimitAccounts
        '
        Me.chkLimitAccounts.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkLimitAccounts.ForeColor = System.Drawing.Color.DimGray
        Me.chkLimitAccounts.Location = New System.Drawing.Point(29, 429)
        Me.chkLimitAccounts.Name = "chkLimitAccounts"
        Me.chkLimitAccounts.Size = New System.Drawing.Size(181, 19)
        Me.chkLimitAccounts.TabIndex = 139
        Me.chkLimitAccounts.Text = "Limit Accounts to Route"
        Me.chkLimitAccounts.UseVisualStyleBackColor = True
        '
        'chkCreateWks
        '
        Me.chkCreateWks.AutoSize = True
        Me.chkCreateWks.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkCreateWks.ForeColor = System.Drawing.Color.DimGray
        Me.chkCreateWks.Location = New System.Drawing.Point(29, 378)
        Me.chkCreateWks.Name = "chkCreateWks"
        Me.chkCreateWks.Size = New System.Drawing.Size(128, 20)
        Me.chkCreateWks.TabIndex = 137
        Me.chkCreateWks.Text = "Create Wks Tab"
        Me.chkCreateWks.UseVisualStyleBackColor = True
        '
        'chkMasterTag
        '
        Me.chkMasterTag.AutoSize = True
        Me.chkMasterTag.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkMasterTag.ForeColor = System.Drawing.Color.DimGray
        Me.chkMasterTag.Location = New System.Drawing.Point(29, 353)
        Me.chkMasterTag.Name = "chkMasterTag"
        Me.chkMasterTag.Size = New System.Drawing.Size(136, 20)
        Me.chkMasterTag.TabIndex = 136
        Me.chkMasterTag.Text = "Master Tag Label"
        Me.chkMasterTag.UseVisualStyleBackColor = True
        '
        'chkDirectInventory
        '
        Me.chkDirectInventory.AutoSize = True
        Me.chkDirectInventory.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkDirectInventory.ForeColor = System.Drawing.Color.DimGray
        Me.chkDirectInventory.Location = New System.Drawing.Point(29, 327)
        Me.chkDirectInventory.Name = "chkDirectInventory"
        Me.chkDirectInventory.Size = New System.Drawing.Size(242, 20)
        Me.chkDirectInventory.TabIndex = 135
        Me.chkDirectInventory.Text = "Receive items directly to inventory"
        Me.chkDirectInventory.UseVisualStyleBackColor = True
        '
        'lblUpdate
        '
        Me.lblUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUpdate.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Underline)
        Me.lblUpdate.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblUpdate.Location = New System.Drawing.Point(1056, 10)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(54, 18)
        Me.lblUpdate.TabIndex = 155
        Me.lblUpdate.Text = "Update"
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAutoApplyRcvWt
        '
        Me.chkAutoApplyRcvWt.AutoSize = True
        Me.chkAutoApplyRcvWt.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkAutoApplyRcvWt.ForeColor = System.Drawing.Color.DimGray
        Me.chkAutoApplyRcvWt.Location = New System.Drawing.Point(29, 301)
        Me.chkAutoApplyRcvWt.Name = "chkAutoApplyRcvWt"
        Me.chkAutoApplyRcvWt.Size = New System.Drawing.Size(236, 20)
        Me.chkAutoApplyRcvWt.TabIndex = 134
        Me.chkAutoApplyRcvWt.Text = "Receiving - Auto apply net weight"
        Me.chkAutoApplyRcvWt.UseVisualStyleBackColor = True
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label93.ForeColor = System.Drawing.Color.DimGray
        Me.Label93.Location = New System.Drawing.Point(211, 138)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(69, 16)
        Me.Label93.TabIndex = 132
        Me.Label93.Text = "Database"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label90.ForeColor = System.Drawing.Color.DimGray
        Me.Label90.Location = New System.Drawing.Point(26, 138)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(50, 16)
        Me.Label90.TabIndex = 131
        Me.Label90.Text = "Server"
        '
        'lblProductName
        '
        Me.lblProductName.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblProductName.ForeColor = System.Drawing.Color.DimGray
        Me.lblProductName.Location = New System.Drawing.Point(914, 10)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(140, 18)
        Me.lblProductName.TabIndex = 123
        Me.lblProductName.Text = "eDock V1.0.0.0"
        Me.lblProductName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label32.ForeColor = System.Drawing.Color.DimGray
        Me.Label32.Location = New System.Drawing.Point(692, 247)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(145, 16)
        Me.Label32.TabIndex = 120
        Me.Label32.Text = "Default FLOOR Scale"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(455, 247)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 16)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "Default TRUCK Scale"
        '
        'chkWebcam
        '
        Me.chkWebcam.AutoSize = True
        Me.chkWebcam.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkWebcam.ForeColor = System.Drawing.Color.DimGray
        Me.chkWebcam.Location = New System.Drawing.Point(462, 338)
        Me.chkWebcam.Name = "chkWebcam"
        Me.chkWebcam.Size = New System.Drawing.Size(122, 20)
        Me.chkWebcam.TabIndex = 151
        Me.chkWebcam.Text = "Enable camera"
        Me.chkWebcam.UseVisualStyleBackColor = True
        '
        'chkOSK
        '
        Me.chkOSK.AutoSize = True
        Me.chkOSK.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkOSK.ForeColor = System.Drawing.Color.DimGray
        Me.chkOSK.Location = New System.Drawing.Point(29, 275)
        Me.chkOSK.Name = "chkOSK"
        Me.chkOSK.Size = New System.Drawing.Size(160, 20)
        Me.chkOSK.TabIndex = 133
        Me.chkOSK.Text = "On Screen Keyboard"
        Me.chkOSK.UseVisualStyleBackColor = True
        '
        'imListview
        '
        Me.imListview.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imListview.ImageSize = New System.Drawing.Size(1, 36)
        Me.imListview.TransparentColor = System.Drawing.Color.Transparent
        '
        'chkScale
        '
        Me.chkScale.AutoSize = True
        Me.chkScale.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkScale.ForeColor = System.Drawing.Color.DimGray
        Me.chkScale.Location = New System.Drawing.Point(458, 33)
        Me.chkScale.Name = "chkScale"
        Me.chkScale.Size = New System.Drawing.Size(235, 20)
        Me.chkScale.TabIndex = 144
        Me.chkScale.Text = "Activate scale on this workstation"
        Me.chkScale.UseVisualStyleBackColor = True
        '
        'chkPrintToPrinter
        '
        Me.chkPrintToPrinter.AutoSize = True
        Me.chkPrintToPrinter.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkPrintToPrinter.ForeColor = System.Drawing.Color.DimGray
        Me.chkPrintToPrinter.Location = New System.Drawing.Point(29, 249)
        Me.chkPrintToPrinter.Name = "chkPrintToPrinter"
        Me.chkPrintToPrinter.Size = New System.Drawing.Size(166, 20)
        Me.chkPrintToPrinter.TabIndex = 132
        Me.chkPrintToPrinter.Text = "Print directly to printer"
        Me.chkPrintToPrinter.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label25.ForeColor = System.Drawing.Color.DimGray
        Me.Label25.Location = New System.Drawing.Point(984, 521)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(90, 50)
        Me.Label25.TabIndex = 142
        Me.Label25.Text = "Barcode Label Copies to Print"
        '
        'txtLabelCopies
        '
        Me.txtLabelCopies.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.txtLabelCopies.Location = New System.Drawing.Point(1081, 523)
        Me.txtLabelCopies.Name = "txtLabelCopies"
        Me.txtLabelCopies.Size = New System.Drawing.Size(31, 29)
        Me.txtLabelCopies.TabIndex = 143
        '
        'chkWindowMode
        '
        Me.chkWindowMode.AutoSize = True
        Me.chkWindowMode.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkWindowMode.ForeColor = System.Drawing.Color.DimGray
        Me.chkWindowMode.Location = New System.Drawing.Point(29, 224)
        Me.chkWindowMode.Name = "chkWindowMode"
        Me.chkWindowMode.Size = New System.Drawing.Size(136, 20)
        Me.chkWindowMode.TabIndex = 131
        Me.chkWindowMode.Text = "Full screen mode"
        Me.chkWindowMode.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label6.Location = New System.Drawing.Point(23, 203)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(205, 32)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "SETTINGS"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label23.Location = New System.Drawing.Point(455, 313)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(173, 20)
        Me.Label23.TabIndex = 115
        Me.Label23.Text = "CAMERA INTERFACE"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label20.Location = New System.Drawing.Point(453, 10)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(157, 20)
        Me.Label20.TabIndex = 71
        Me.Label20.Text = "SCALE INTERFACE"
        '
        'PanelHeader
        '
        Me.PanelHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.PanelHeader.Controls.Add(Me.cboWarehouse)
        Me.PanelHeader.Controls.Add(Me.PanelSearch)
        Me.PanelHeader.Controls.Add(Me.PanelTabColor)
        Me.PanelHeader.Controls.Add(Me.PictureBox3)
        Me.PanelHeader.Controls.Add(Me.PictureBox2)
        Me.PanelHeader.Controls.Add(Me.PictureBoxScale)
        Me.PanelHeader.Controls.Add(Me.lblUser)
        Me.PanelHeader.Controls.Add(Me.lblScale)
        Me.PanelHeader.Controls.Add(Me.lblWarehouse)
        Me.PanelHeader.Controls.Add(Me.txtSearch)
        Me.PanelHeader.Controls.Add(Me.cmdLogout)
        Me.PanelHeader.Controls.Add(Me.cmdSettings)
        Me.PanelHeader.Controls.Add(Me.Panel34)
        Me.PanelHeader.Controls.Add(Me.cmdShipping)
        Me.PanelHeader.Controls.Add(Me.cmdReceiving)
        Me.PanelHeader.Controls.Add(Me.cmdOpen)
        Me.PanelHeader.Controls.Add(Me.cmdStaging)
        Me.PanelHeader.Controls.Add(Me.cmdCheck)
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.Size = New System.Drawing.Size(1233, 100)
        Me.PanelHeader.TabIndex = 41
        '
        'PanelSearch
        '
        Me.PanelSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PanelSearch.BackgroundImage = CType(resources.GetObject("PanelSearch.BackgroundImage"), System.Drawing.Image)
        Me.PanelSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PanelSearch.Location = New System.Drawing.Point(1123, 55)
        Me.PanelSearch.Name = "PanelSearch"
        Me.PanelSearch.Size = New System.Drawing.Size(27, 37)
        Me.PanelSearch.TabIndex = 60
        '
        'PanelTabColor
        '
        Me.PanelTabColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelTabColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.PanelTabColor.Location = New System.Drawing.Point(0, 95)
        Me.PanelTabColor.Name = "PanelTabColor"
        Me.PanelTabColor.Size = New System.Drawing.Size(1167, 5)
        Me.PanelTabColor.TabIndex = 55
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(32, 11)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(20, 19)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 64
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(273, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(17, 18)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 63
        Me.PictureBox2.TabStop = False
        '
        'PictureBoxScale
        '
        Me.PictureBoxScale.ErrorImage = CType(resources.GetObject("PictureBoxScale.ErrorImage"), System.Drawing.Image)
        Me.PictureBoxScale.Image = CType(resources.GetObject("PictureBoxScale.Image"), System.Drawing.Image)
        Me.PictureBoxScale.Location = New System.Drawing.Point(473, 12)
        Me.PictureBoxScale.Name = "PictureBoxScale"
        Me.PictureBoxScale.Size = New System.Drawing.Size(17, 18)
        Me.PictureBoxScale.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBoxScale.TabIndex = 63
        Me.PictureBoxScale.TabStop = False
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblUser.Location = New System.Drawing.Point(296, 12)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(36, 16)
        Me.lblUser.TabIndex = 62
        Me.lblUser.Text = "User"
        '
        'lblScale
        '
        Me.lblScale.AutoSize = True
        Me.lblScale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblScale.Location = New System.Drawing.Point(496, 12)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(95, 16)
        Me.lblScale.TabIndex = 62
        Me.lblScale.Text = "Current Scale"
        '
        'lblWarehouse
        '
        Me.lblWarehouse.AutoSize = True
        Me.lblWarehouse.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblWarehouse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWarehouse.Location = New System.Drawing.Point(58, 12)
        Me.lblWarehouse.Name = "lblWarehouse"
        Me.lblWarehouse.Size = New System.Drawing.Size(63, 16)
        Me.lblWarehouse.TabIndex = 61
        Me.lblWarehouse.Text = "Location"
        '
        'cmdLogout
        '
        Me.cmdLogout.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.cmdLogout.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdLogout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLogout.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLogout.Image = CType(resources.GetObject("cmdLogout.Image"), System.Drawing.Image)
        Me.cmdLogout.Location = New System.Drawing.Point(853, 54)
        Me.cmdLogout.Name = "cmdLogout"
        Me.cmdLogout.Size = New System.Drawing.Size(47, 38)
        Me.cmdLogout.TabIndex = 58
        Me.cmdLogout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdLogout.UseVisualStyleBackColor = False
        '
        'cmdSettings
        '
        Me.cmdSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.cmdSettings.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.cmdSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSettings.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSettings.Image = CType(resources.GetObject("cmdSettings.Image"), System.Drawing.Image)
        Me.cmdSettings.Location = New System.Drawing.Point(734, 54)
        Me.cmdSettings.Name = "cmdSettings"
        Me.cmdSettings.Size = New System.Drawing.Size(109, 38)
        Me.cmdSettings.TabIndex = 57
        Me.cmdSettings.Text = "  Settings"
        Me.cmdSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSettings.UseVisualStyleBackColor = False
        '
        'Panel34
        '
        Me.Panel34.Location = New System.Drawing.Point(25, 93)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(625, 2)
        Me.Panel34.TabIndex = 56
        '
        'cmdShipping
        '
        Me.cmdShipping.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.cmdShipping.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdShipping.FlatAppearance.BorderSize = 0
        Me.cmdShipping.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShipping.Font = New System.Drawing.Font("Trebuchet MS", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShipping.ForeColor = System.Drawing.Color.White
        Me.cmdShipping.Location = New System.Drawing.Point(277, 54)
        Me.cmdShipping.Name = "cmdShipping"
        Me.cmdShipping.Size = New System.Drawing.Size(118, 41)
        Me.cmdShipping.TabIndex = 54
        Me.cmdShipping.Text = "Shipping"
        Me.cmdShipping.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdShipping.UseVisualStyleBackColor = False
        '
        'cmdReceiving
        '
        Me.cmdReceiving.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.cmdReceiving.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReceiving.FlatAppearance.BorderSize = 0
        Me.cmdReceiving.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReceiving.Font = New System.Drawing.Font("Trebuchet MS", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReceiving.ForeColor = System.Drawing.Color.White
        Me.cmdReceiving.Location = New System.Drawing.Point(153, 54)
        Me.cmdReceiving.Name = "cmdReceiving"
        Me.cmdReceiving.Size = New System.Drawing.Size(118, 41)
        Me.cmdReceiving.TabIndex = 38
        Me.cmdReceiving.Text = "Receiving"
        Me.cmdReceiving.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdReceiving.UseVisualStyleBackColor = False
        '
        'cmdOpen
        '
        Me.cmdOpen.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.cmdOpen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOpen.FlatAppearance.BorderSize = 0
        Me.cmdOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOpen.Font = New System.Drawing.Font("Trebuchet MS", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpen.ForeColor = System.Drawing.Color.White
        Me.cmdOpen.Location = New System.Drawing.Point(26, 54)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(118, 41)
        Me.cmdOpen.TabIndex = 37
        Me.cmdOpen.Text = "Open Tickets"
        Me.cmdOpen.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOpen.UseVisualStyleBackColor = False
        '
        'cmdStaging
        '
        Me.cmdStaging.BackColor = System.Drawing.Color.Thistle
        Me.cmdStaging.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdStaging.FlatAppearance.BorderSize = 0
        Me.cmdStaging.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStaging.Font = New System.Drawing.Font("Trebuchet MS", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStaging.ForeColor = System.Drawing.Color.White
        Me.cmdStaging.Location = New System.Drawing.Point(529, 54)
        Me.cmdStaging.Name = "cmdStaging"
        Me.cmdStaging.Size = New System.Drawing.Size(118, 41)
        Me.cmdStaging.TabIndex = 56
        Me.cmdStaging.Text = "Staging"
        Me.cmdStaging.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdStaging.UseVisualStyleBackColor = False
        '
        'cmdCheck
        '
        Me.cmdCheck.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.cmdCheck.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCheck.FlatAppearance.BorderSize = 0
        Me.cmdCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCheck.Font = New System.Drawing.Font("Trebuchet MS", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheck.ForeColor = System.Drawing.Color.White
        Me.cmdCheck.Location = New System.Drawing.Point(403, 54)
        Me.cmdCheck.Name = "cmdCheck"
        Me.cmdCheck.Size = New System.Drawing.Size(118, 41)
        Me.cmdCheck.TabIndex = 55
        Me.cmdCheck.Text = "Check"
        Me.cmdCheck.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCheck.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "delete_click.gif")
        Me.ImageList1.Images.SetKeyName(1, "delete_off.gif")
        Me.ImageList1.Images.SetKeyName(2, "delete_on.gif")
        Me.ImageList1.Images.SetKeyName(3, "log_click.gif")
        Me.ImageList1.Images.SetKeyName(4, "log_off.gif")
        Me.ImageList1.Images.SetKeyName(5, "log_on.gif")
        Me.ImageList1.Images.SetKeyName(6, "new_click.gif")
        Me.ImageList1.Images.SetKeyName(7, "new_off.GIF")
        Me.ImageList1.Images.SetKeyName(8, "new_on.GIF")
        Me.ImageList1.Images.SetKeyName(9, "refresh_click.gif")
        Me.ImageList1.Images.SetKeyName(10, "refresh_off.gif")
        Me.ImageList1.Images.SetKeyName(11, "refresh_on.gif")
        Me.ImageList1.Images.SetKeyName(12, "save_click.gif")
        Me.ImageList1.Images.SetKeyName(13, "save_false.GIF")
        Me.ImageList1.Images.SetKeyName(14, "save_off.GIF")
        Me.ImageList1.Images.SetKeyName(15, "save_on.GIF")
        Me.ImageList1.Images.SetKeyName(16, "refresh_click.png")
        Me.ImageList1.Images.SetKeyName(17, "refresh_off.png")
        Me.ImageList1.Images.SetKeyName(18, "refresh_on.png")
        Me.ImageList1.Images.SetKeyName(19, "back_off.png")
        Me.ImageList1.Images.SetKeyName(20, "back_on.png")
        Me.ImageList1.Images.SetKeyName(21, "back_click.png")
        Me.ImageList1.Images.SetKeyName(22, "NoteEmpty47x41.png")
        Me.ImageList1.Images.SetKeyName(23, "NoteFull47x41.png")
        Me.ImageList1.Images.SetKeyName(24, "CameraLarge.png")
        '
        'PanelReceiving
        '
        Me.PanelReceiving.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelReceiving.BackColor = System.Drawing.Color.White
        Me.PanelReceiving.Controls.Add(Me.cmdBreak)
        Me.PanelReceiving.Controls.Add(Me.cmdScanMode)
        Me.PanelReceiving.Controls.Add(Me.lblRcvRollNo)
        Me.PanelReceiving.Controls.Add(Me.cmdRcvCheckItems)
        Me.PanelReceiving.Controls.Add(Me.PanelReceiveHeader)
        Me.PanelReceiving.Controls.Add(Me.lblRcvSpecs)
        Me.PanelReceiving.Controls.Add(Me.lblRcvPackaging)
        Me.PanelReceiving.Controls.Add(Me.txtScaleReceiving)
        Me.PanelReceiving.Controls.Add(Me.cmdSetLoc)
        Me.PanelReceiving.Controls.Add(Me.Panel4)
        Me.PanelReceiving.Controls.Add(Me.lblReceivingWt)
        Me.PanelReceiving.Controls.Add(Me.lblRcvWhseLoc)
        Me.PanelReceiving.Controls.Add(Me.lblRcvGrade)
        Me.PanelReceiving.Controls.Add(Me.lblRcvItem)
        Me.PanelReceiving.Controls.Add(Me.lvwItems)
        Me.PanelReceiving.Controls.Add(Me.cboCarrier)
        Me.PanelReceiving.Controls.Add(Me.txtReceiveDt)
        Me.PanelReceiving.Controls.Add(Me.cboStatus)
        Me.PanelReceiving.Controls.Add(Me.txtComments)
        Me.PanelReceiving.Controls.Add(Me.Label19)
        Me.PanelReceiving.Controls.Add(Me.txtBOL)
        Me.PanelReceiving.Controls.Add(Me.txtEquipNo)
        Me.PanelReceiving.Controls.Add(Me.cmdTicket)
        Me.PanelReceiving.Controls.Add(Me.Label10)
        Me.PanelReceiving.Controls.Add(Me.cmdAddBulk)
        Me.PanelReceiving.Controls.Add(Me.cmdClearList)
        Me.PanelReceiving.Controls.Add(Me.PanelReceiveScale)
        Me.PanelReceiving.Controls.Add(Me.cmdLabel)
        Me.PanelReceiving.Controls.Add(Me.cmdAdd)
        Me.PanelReceiving.Controls.Add(Me.Label24)
        Me.PanelReceiving.Controls.Add(Me.Label18)
        Me.PanelReceiving.Controls.Add(Me.Label16)
        Me.PanelReceiving.Controls.Add(Me.Label15)
        Me.PanelReceiving.Controls.Add(Me.Label2)
        Me.PanelReceiving.Controls.Add(Me.txtScanned)
        Me.PanelReceiving.Location = New System.Drawing.Point(0, 100)
        Me.PanelReceiving.Name = "PanelReceiving"
        Me.PanelReceiving.Size = New System.Drawing.Size(1167, 569)
        Me.PanelReceiving.TabIndex = 42
        '
        'lblRcvRollNo
        '
        Me.lblRcvRollNo.AutoSize = True
        Me.lblRcvRollNo.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRcvRollNo.ForeColor = System.Drawing.Color.DimGray
        Me.lblRcvRollNo.Location = New System.Drawing.Point(774, 233)
        Me.lblRcvRollNo.Name = "lblRcvRollNo"
        Me.lblRcvRollNo.Size = New System.Drawing.Size(46, 15)
        Me.lblRcvRollNo.TabIndex = 162
        Me.lblRcvRollNo.Text = "Serial#"
        '
        'PanelReceiveHeader
        '
        Me.PanelReceiveHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelReceiveHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PanelReceiveHeader.Controls.Add(Me.cmdImages)
        Me.PanelReceiveHeader.Controls.Add(Me.Label13)
        Me.PanelReceiveHeader.Controls.Add(Me.lblLoadNo)
        Me.PanelReceiveHeader.Controls.Add(Me.lblRefNo)
        Me.PanelReceiveHeader.Controls.Add(Me.Label92)
        Me.PanelReceiveHeader.Controls.Add(Me.txtBuyer)
        Me.PanelReceiveHeader.Controls.Add(Me.txtOrderNo)
        Me.PanelReceiveHeader.Controls.Add(Me.txtSupplier)
        Me.PanelReceiveHeader.Controls.Add(Me.cmdRefresh)
        Me.PanelReceiveHeader.Controls.Add(Me.cmdSave)
        Me.PanelReceiveHeader.Controls.Add(Me.Label3)
        Me.PanelReceiveHeader.Controls.Add(Me.Label5)
        Me.PanelReceiveHeader.Controls.Add(Me.Label7)
        Me.PanelReceiveHeader.Location = New System.Drawing.Point(0, 1)
        Me.PanelReceiveHeader.Name = "PanelReceiveHeader"
        Me.PanelReceiveHeader.Size = New System.Drawing.Size(1167, 60)
        Me.PanelReceiveHeader.TabIndex = 120
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(23, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(142, 32)
        Me.Label13.TabIndex = 104
        Me.Label13.Text = "Ticket No."
        '
        'lblLoadNo
        '
        Me.lblLoadNo.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadNo.ForeColor = System.Drawing.Color.Black
        Me.lblLoadNo.Location = New System.Drawing.Point(165, 14)
        Me.lblLoadNo.Name = "lblLoadNo"
        Me.lblLoadNo.Size = New System.Drawing.Size(197, 32)
        Me.lblLoadNo.TabIndex = 103
        Me.lblLoadNo.Text = "Ticket#"
        '
        'lblRefNo
        '
        Me.lblRefNo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblRefNo.ForeColor = System.Drawing.Color.Black
        Me.lblRefNo.Location = New System.Drawing.Point(688, 33)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(125, 16)
        Me.lblRefNo.TabIndex = 102
        Me.lblRefNo.Text = "Label42"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label92.ForeColor = System.Drawing.Color.DimGray
        Me.Label92.Location = New System.Drawing.Point(687, 16)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(48, 15)
        Me.Label92.TabIndex = 101
        Me.Label92.Text = "Ref No."
        '
        'txtBuyer
        '
        Me.txtBuyer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtBuyer.ForeColor = System.Drawing.Color.Black
        Me.txtBuyer.Location = New System.Drawing.Point(827, 33)
        Me.txtBuyer.Name = "txtBuyer"
        Me.txtBuyer.Size = New System.Drawing.Size(137, 16)
        Me.txtBuyer.TabIndex = 100
        Me.txtBuyer.Text = "Label44"
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtOrderNo.ForeColor = System.Drawing.Color.Black
        Me.txtOrderNo.Location = New System.Drawing.Point(518, 33)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.Size = New System.Drawing.Size(125, 16)
        Me.txtOrderNo.TabIndex = 99
        Me.txtOrderNo.Text = "1234567890123456789"
        '
        'txtSupplier
        '
        Me.txtSupplier.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtSupplier.ForeColor = System.Drawing.Color.Black
        Me.txtSupplier.Location = New System.Drawing.Point(360, 33)
        Me.txtSupplier.Name = "txtSupplier"
        Me.txtSupplier.Size = New System.Drawing.Size(162, 16)
        Me.txtSupplier.TabIndex = 98
        Me.txtSupplier.Text = "Label28"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(359, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Supplier"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(517, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 15)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Order No."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label7.ForeColor = System.Drawing.Color.DimGray
        Me.Label7.Location = New System.Drawing.Point(826, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 15)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Buyer"
        '
        'lblRcvSpecs
        '
        Me.lblRcvSpecs.AutoSize = True
        Me.lblRcvSpecs.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRcvSpecs.ForeColor = System.Drawing.Color.DimGray
        Me.lblRcvSpecs.Location = New System.Drawing.Point(590, 233)
        Me.lblRcvSpecs.Name = "lblRcvSpecs"
        Me.lblRcvSpecs.Size = New System.Drawing.Size(84, 15)
        Me.lblRcvSpecs.TabIndex = 153
        Me.lblRcvSpecs.Text = "Specifications"
        '
        'lblRcvPackaging
        '
        Me.lblRcvPackaging.AutoSize = True
        Me.lblRcvPackaging.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRcvPackaging.ForeColor = System.Drawing.Color.DimGray
        Me.lblRcvPackaging.Location = New System.Drawing.Point(430, 233)
        Me.lblRcvPackaging.Name = "lblRcvPackaging"
        Me.lblRcvPackaging.Size = New System.Drawing.Size(65, 15)
        Me.lblRcvPackaging.TabIndex = 151
        Me.lblRcvPackaging.Text = "Packaging"
        '
        'txtScaleReceiving
        '
        Me.txtScaleReceiving.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtScaleReceiving.ForeColor = System.Drawing.Color.DimGray
        Me.txtScaleReceiving.Location = New System.Drawing.Point(965, 77)
        Me.txtScaleReceiving.Name = "txtScaleReceiving"
        Me.txtScaleReceiving.Size = New System.Drawing.Size(131, 19)
        Me.txtScaleReceiving.TabIndex = 160
        Me.txtScaleReceiving.Text = "Scale:"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel4.Controls.Add(Me.lblConfirmed)
        Me.Panel4.Controls.Add(Me.lblUnits)
        Me.Panel4.Controls.Add(Me.Label60)
        Me.Panel4.Controls.Add(Me.lblDifference)
        Me.Panel4.Controls.Add(Me.Label28)
        Me.Panel4.Controls.Add(Me.Label42)
        Me.Panel4.Controls.Add(Me.lblEQWeight)
        Me.Panel4.Controls.Add(Me.lblWeight)
        Me.Panel4.Controls.Add(Me.lblWtTotal)
        Me.Panel4.Controls.Add(Me.Label80)
        Me.Panel4.Controls.Add(Me.Label82)
        Me.Panel4.Location = New System.Drawing.Point(29, 487)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(499, 53)
        Me.Panel4.TabIndex = 158
        '
        'lblConfirmed
        '
        Me.lblConfirmed.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirmed.ForeColor = System.Drawing.Color.Black
        Me.lblConfirmed.Location = New System.Drawing.Point(378, 27)
        Me.lblConfirmed.Name = "lblConfirmed"
        Me.lblConfirmed.Size = New System.Drawing.Size(80, 17)
        Me.lblConfirmed.TabIndex = 115
        Me.lblConfirmed.Text = "100"
        Me.lblConfirmed.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUnits
        '
        Me.lblUnits.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnits.ForeColor = System.Drawing.Color.Black
        Me.lblUnits.Location = New System.Drawing.Point(464, 27)
        Me.lblUnits.Name = "lblUnits"
        Me.lblUnits.Size = New System.Drawing.Size(45, 18)
        Me.lblUnits.TabIndex = 114
        Me.lblUnits.Text = "100"
        '
        'Label60
        '
        Me.Label60.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.DimGray
        Me.Label60.Location = New System.Drawing.Point(378, 7)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(82, 17)
        Me.Label60.TabIndex = 113
        Me.Label60.Text = "Confirmed"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDifference
        '
        Me.lblDifference.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDifference.ForeColor = System.Drawing.Color.Black
        Me.lblDifference.Location = New System.Drawing.Point(286, 27)
        Me.lblDifference.Name = "lblDifference"
        Me.lblDifference.Size = New System.Drawing.Size(86, 21)
        Me.lblDifference.TabIndex = 111
        Me.lblDifference.Text = "100"
        Me.lblDifference.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.DimGray
        Me.Label28.Location = New System.Drawing.Point(292, 6)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 21)
        Me.Label28.TabIndex = 109
        Me.Label28.Text = "Difference"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.DimGray
        Me.Label42.Location = New System.Drawing.Point(114, 6)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(86, 17)
        Me.Label42.TabIndex = 110
        Me.Label42.Text = "Adjustment"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEQWeight
        '
        Me.lblEQWeight.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEQWeight.ForeColor = System.Drawing.Color.Black
        Me.lblEQWeight.Location = New System.Drawing.Point(113, 27)
        Me.lblEQWeight.Name = "lblEQWeight"
        Me.lblEQWeight.Size = New System.Drawing.Size(87, 17)
        Me.lblEQWeight.TabIndex = 112
        Me.lblEQWeight.Text = "200"
        Me.lblEQWeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblWeight
        '
        Me.lblWeight.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWeight.ForeColor = System.Drawing.Color.Black
        Me.lblWeight.Location = New System.Drawing.Point(7, 27)
        Me.lblWeight.Name = "lblWeight"
        Me.lblWeight.Size = New System.Drawing.Size(87, 17)
        Me.lblWeight.TabIndex = 112
        Me.lblWeight.Text = "200"
        Me.lblWeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblWtTotal
        '
        Me.lblWtTotal.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWtTotal.ForeColor = System.Drawing.Color.Black
        Me.lblWtTotal.Location = New System.Drawing.Point(213, 27)
        Me.lblWtTotal.Name = "lblWtTotal"
        Me.lblWtTotal.Size = New System.Drawing.Size(68, 18)
        Me.lblWtTotal.TabIndex = 112
        Me.lblWtTotal.Text = "200"
        Me.lblWtTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label80
        '
        Me.Label80.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.DimGray
        Me.Label80.Location = New System.Drawing.Point(2, 6)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(94, 17)
        Me.Label80.TabIndex = 110
        Me.Label80.Text = "Total Net Wt"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label82
        '
        Me.Label82.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.DimGray
        Me.Label82.Location = New System.Drawing.Point(202, 7)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(79, 16)
        Me.Label82.TabIndex = 110
        Me.Label82.Text = "Total Wt"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblReceivingWt
        '
        Me.lblReceivingWt.AutoSize = True
        Me.lblReceivingWt.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblReceivingWt.ForeColor = System.Drawing.Color.DimGray
        Me.lblReceivingWt.Location = New System.Drawing.Point(1013, 233)
        Me.lblReceivingWt.Name = "lblReceivingWt"
        Me.lblReceivingWt.Size = New System.Drawing.Size(79, 15)
        Me.lblReceivingWt.TabIndex = 156
        Me.lblReceivingWt.Text = "Weight (LBS)"
        '
        'lblRcvWhseLoc
        '
        Me.lblRcvWhseLoc.AutoSize = True
        Me.lblRcvWhseLoc.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRcvWhseLoc.ForeColor = System.Drawing.Color.DimGray
        Me.lblRcvWhseLoc.Location = New System.Drawing.Point(913, 233)
        Me.lblRcvWhseLoc.Name = "lblRcvWhseLoc"
        Me.lblRcvWhseLoc.Size = New System.Drawing.Size(90, 15)
        Me.lblRcvWhseLoc.TabIndex = 154
        Me.lblRcvWhseLoc.Text = "Whse-Location"
        '
        'lblRcvGrade
        '
        Me.lblRcvGrade.AutoSize = True
        Me.lblRcvGrade.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRcvGrade.ForeColor = System.Drawing.Color.DimGray
        Me.lblRcvGrade.Location = New System.Drawing.Point(139, 233)
        Me.lblRcvGrade.Name = "lblRcvGrade"
        Me.lblRcvGrade.Size = New System.Drawing.Size(86, 15)
        Me.lblRcvGrade.TabIndex = 150
        Me.lblRcvGrade.Text = "Grade/Product"
        '
        'lblRcvItem
        '
        Me.lblRcvItem.AutoSize = True
        Me.lblRcvItem.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRcvItem.ForeColor = System.Drawing.Color.DimGray
        Me.lblRcvItem.Location = New System.Drawing.Point(74, 233)
        Me.lblRcvItem.Name = "lblRcvItem"
        Me.lblRcvItem.Size = New System.Drawing.Size(38, 15)
        Me.lblRcvItem.TabIndex = 149
        Me.lblRcvItem.Text = "Item#"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label19.ForeColor = System.Drawing.Color.DimGray
        Me.Label19.Location = New System.Drawing.Point(28, 152)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(86, 17)
        Me.Label19.TabIndex = 128
        Me.Label19.Text = "Comments"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(836, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(107, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Scale Weights"
        '
        'PanelReceiveScale
        '
        Me.PanelReceiveScale.BackColor = System.Drawing.Color.White
        Me.PanelReceiveScale.Controls.Add(Me.cmdSelectScale)
        Me.PanelReceiveScale.Controls.Add(Me.cmdTare)
        Me.PanelReceiveScale.Controls.Add(Me.cmdGross)
        Me.PanelReceiveScale.Controls.Add(Me.txtNet)
        Me.PanelReceiveScale.Controls.Add(Me.txtTare)
        Me.PanelReceiveScale.Controls.Add(Me.txtGross)
        Me.PanelReceiveScale.Controls.Add(Me.lblReceivingScaleNet)
        Me.PanelReceiveScale.Controls.Add(Me.Label12)
        Me.PanelReceiveScale.Controls.Add(Me.Label11)
        Me.PanelReceiveScale.ForeColor = System.Drawing.Color.Black
        Me.PanelReceiveScale.Location = New System.Drawing.Point(839, 96)
        Me.PanelReceiveScale.Name = "PanelReceiveScale"
        Me.PanelReceiveScale.Size = New System.Drawing.Size(296, 112)
        Me.PanelReceiveScale.TabIndex = 6
        '
        'lblReceivingScaleNet
        '
        Me.lblReceivingScaleNet.AutoSize = True
        Me.lblReceivingScaleNet.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblReceivingScaleNet.ForeColor = System.Drawing.Color.DimGray
        Me.lblReceivingScaleNet.Location = New System.Drawing.Point(213, 6)
        Me.lblReceivingScaleNet.Name = "lblReceivingScaleNet"
        Me.lblReceivingScaleNet.Size = New System.Drawing.Size(60, 15)
        Me.lblReceivingScaleNet.TabIndex = 6
        Me.lblReceivingScaleNet.Text = "Net (LBS)"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label12.ForeColor = System.Drawing.Color.DimGray
        Me.Label12.Location = New System.Drawing.Point(131, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 15)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Tare"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(32, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 15)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Gross"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label24.ForeColor = System.Drawing.Color.DimGray
        Me.Label24.Location = New System.Drawing.Point(26, 79)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(86, 17)
        Me.Label24.TabIndex = 92
        Me.Label24.Text = "Status"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label18.ForeColor = System.Drawing.Color.DimGray
        Me.Label18.Location = New System.Drawing.Point(180, 79)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 19)
        Me.Label18.TabIndex = 65
        Me.Label18.Text = "Receive Date"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label16.ForeColor = System.Drawing.Color.DimGray
        Me.Label16.Location = New System.Drawing.Point(313, 79)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(61, 19)
        Me.Label16.TabIndex = 63
        Me.Label16.Text = "Carrier"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label15.ForeColor = System.Drawing.Color.DimGray
        Me.Label15.Location = New System.Drawing.Point(576, 79)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 19)
        Me.Label15.TabIndex = 62
        Me.Label15.Text = "Equipment #"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(696, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 19)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "Manifest/BOL #"
        '
        'mnuRcv
        '
        Me.mnuRcv.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.mnuRcv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRcvAdd, Me.mnuRcvEdit, Me.mnuRcvDelete})
        Me.mnuRcv.Name = "mnuRcv"
        Me.mnuRcv.Size = New System.Drawing.Size(124, 70)
        '
        'mnuRcvAdd
        '
        Me.mnuRcvAdd.Name = "mnuRcvAdd"
        Me.mnuRcvAdd.Size = New System.Drawing.Size(123, 22)
        Me.mnuRcvAdd.Text = "Add Item"
        '
        'mnuRcvEdit
        '
        Me.mnuRcvEdit.Name = "mnuRcvEdit"
        Me.mnuRcvEdit.Size = New System.Drawing.Size(123, 22)
        Me.mnuRcvEdit.Text = "Edit"
        '
        'mnuRcvDelete
        '
        Me.mnuRcvDelete.Name = "mnuRcvDelete"
        Me.mnuRcvDelete.Size = New System.Drawing.Size(123, 22)
        Me.mnuRcvDelete.Text = "Delete"
        '
        'PanelOpen
        '
        Me.PanelOpen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelOpen.BackColor = System.Drawing.Color.White
        Me.PanelOpen.Controls.Add(Me.lblOrderNo)
        Me.PanelOpen.Controls.Add(Me.cmdSearchPOSO)
        Me.PanelOpen.Controls.Add(Me.Label109)
        Me.PanelOpen.Controls.Add(Me.cmdSearchGraded)
        Me.PanelOpen.Controls.Add(Me.Label54)
        Me.PanelOpen.Controls.Add(Me.Label36)
        Me.PanelOpen.Controls.Add(Me.Label33)
        Me.PanelOpen.Controls.Add(Me.cmdSearchScaled)
        Me.PanelOpen.Controls.Add(Me.cmdSearchStarted)
        Me.PanelOpen.Controls.Add(Me.cmdSearchCompleted)
        Me.PanelOpen.Controls.Add(Me.cmdSearchReceiving)
        Me.PanelOpen.Controls.Add(Me.cmdSearchShipping)
        Me.PanelOpen.Controls.Add(Me.cmdSearchToday)
        Me.PanelOpen.Controls.Add(Me.cmdSearchThisWeek)
        Me.PanelOpen.Controls.Add(Me.cmdSearch30Days)
        Me.PanelOpen.Controls.Add(Me.cmdSearchAll)
        Me.PanelOpen.Controls.Add(Me.cmdSearchOpen)
        Me.PanelOpen.Controls.Add(Me.lvwOpen)
        Me.PanelOpen.Controls.Add(Me.cmdOpenRefresh)
        Me.PanelOpen.Location = New System.Drawing.Point(0, 100)
        Me.PanelOpen.Name = "PanelOpen"
        Me.PanelOpen.Size = New System.Drawing.Size(1167, 569)
        Me.PanelOpen.TabIndex = 43
        '
        'lblOrderNo
        '
        Me.lblOrderNo.AutoSize = True
        Me.lblOrderNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    End Sub

End Class
