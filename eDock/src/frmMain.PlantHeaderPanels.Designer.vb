Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.Label45.ForeColor = System.Drawing.Color.DimGray
        Me.Label45.Location = New System.Drawing.Point(413, 232)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(40, 18)
        Me.Label45.TabIndex = 153
        Me.Label45.Text = "Units"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.DimGray
        Me.Label44.Location = New System.Drawing.Point(273, 232)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(69, 18)
        Me.Label44.TabIndex = 152
        Me.Label44.Text = "Packaging"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.DimGray
        Me.Label26.Location = New System.Drawing.Point(107, 232)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 18)
        Me.Label26.TabIndex = 151
        Me.Label26.Text = "Product"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DimGray
        Me.Label21.Location = New System.Drawing.Point(29, 232)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 18)
        Me.Label21.TabIndex = 150
        Me.Label21.Text = "Item No"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.Location = New System.Drawing.Point(839, 71)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(107, 16)
        Me.Label22.TabIndex = 129
        Me.Label22.Text = "Scale Weights"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.cmdShipTimestamp)
        Me.Panel3.Controls.Add(Me.cmdShipTare)
        Me.Panel3.Controls.Add(Me.cmdShipGross)
        Me.Panel3.Controls.Add(Me.txtShipNet)
        Me.Panel3.Controls.Add(Me.txtShipTare)
        Me.Panel3.Controls.Add(Me.txtShipGross)
        Me.Panel3.Controls.Add(Me.lblShippingScaleNet)
        Me.Panel3.Controls.Add(Me.Label61)
        Me.Panel3.Controls.Add(Me.Label62)
        Me.Panel3.ForeColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(842, 89)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(293, 112)
        Me.Panel3.TabIndex = 6
        '
        'lblShippingScaleNet
        '
        Me.lblShippingScaleNet.AutoSize = True
        Me.lblShippingScaleNet.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShippingScaleNet.ForeColor = System.Drawing.Color.DimGray
        Me.lblShippingScaleNet.Location = New System.Drawing.Point(211, 6)
        Me.lblShippingScaleNet.Name = "lblShippingScaleNet"
        Me.lblShippingScaleNet.Size = New System.Drawing.Size(60, 15)
        Me.lblShippingScaleNet.TabIndex = 6
        Me.lblShippingScaleNet.Text = "Net (LBS)"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label61.ForeColor = System.Drawing.Color.DimGray
        Me.Label61.Location = New System.Drawing.Point(129, 8)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(31, 15)
        Me.Label61.TabIndex = 5
        Me.Label61.Text = "Tare"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label62.ForeColor = System.Drawing.Color.DimGray
        Me.Label62.Location = New System.Drawing.Point(30, 8)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(41, 15)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "Gross"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel2.Controls.Add(Me.cmdShipImages)
        Me.Panel2.Controls.Add(Me.Label56)
        Me.Panel2.Controls.Add(Me.lblShipLoad)
        Me.Panel2.Controls.Add(Me.lblShipRef)
        Me.Panel2.Controls.Add(Me.Label91)
        Me.Panel2.Controls.Add(Me.lblShipRep)
        Me.Panel2.Controls.Add(Me.lblShipOrder)
        Me.Panel2.Controls.Add(Me.lblShipCustomer)
        Me.Panel2.Controls.Add(Me.Label84)
        Me.Panel2.Controls.Add(Me.Label85)
        Me.Panel2.Controls.Add(Me.Label86)
        Me.Panel2.Controls.Add(Me.cmdShipRefresh)
        Me.Panel2.Controls.Add(Me.cmdShipSave)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1167, 60)
        Me.Panel2.TabIndex = 122
        '
        'Label56
        '
        Me.Label56.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.FromArgb(CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.Label56.Location = New System.Drawing.Point(21, 14)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(179, 38)
        Me.Label56.TabIndex = 110
        Me.Label56.Text = "Packing-Slip#"
        '
        'lblShipLoad
        '
        Me.lblShipLoad.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipLoad.ForeColor = System.Drawing.Color.Black
        Me.lblShipLoad.Location = New System.Drawing.Point(200, 14)
        Me.lblShipLoad.Name = "lblShipLoad"
        Me.lblShipLoad.Size = New System.Drawing.Size(197, 32)
        Me.lblShipLoad.TabIndex = 109
        Me.lblShipLoad.Text = "Ticket#"
        '
        'lblShipRef
        '
        Me.lblShipRef.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblShipRef.ForeColor = System.Drawing.Color.Black
        Me.lblShipRef.Location = New System.Drawing.Point(722, 33)
        Me.lblShipRef.Name = "lblShipRef"
        Me.lblShipRef.Size = New System.Drawing.Size(124, 16)
        Me.lblShipRef.TabIndex = 108
        Me.lblShipRef.Text = "Label42"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label91.ForeColor = System.Drawing.Color.DimGray
        Me.Label91.Location = New System.Drawing.Point(721, 16)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(48, 15)
        Me.Label91.TabIndex = 107
        Me.Label91.Text = "Ref No."
        '
        'lblShipRep
        '
        Me.lblShipRep.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblShipRep.ForeColor = System.Drawing.Color.Black
        Me.lblShipRep.Location = New System.Drawing.Point(847, 33)
        Me.lblShipRep.Name = "lblShipRep"
        Me.lblShipRep.Size = New System.Drawing.Size(127, 16)
        Me.lblShipRep.TabIndex = 106
        Me.lblShipRep.Text = "Label44"
        '
        'lblShipOrder
        '
        Me.lblShipOrder.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblShipOrder.ForeColor = System.Drawing.Color.Black
        Me.lblShipOrder.Location = New System.Drawing.Point(578, 33)
        Me.lblShipOrder.Name = "lblShipOrder"
        Me.lblShipOrder.Size = New System.Drawing.Size(124, 16)
        Me.lblShipOrder.TabIndex = 105
        Me.lblShipOrder.Text = "Label42"
        '
        'lblShipCustomer
        '
        Me.lblShipCustomer.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblShipCustomer.ForeColor = System.Drawing.Color.Black
        Me.lblShipCustomer.Location = New System.Drawing.Point(403, 33)
        Me.lblShipCustomer.Name = "lblShipCustomer"
        Me.lblShipCustomer.Size = New System.Drawing.Size(157, 16)
        Me.lblShipCustomer.TabIndex = 104
        Me.lblShipCustomer.Text = "Label28"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label84.ForeColor = System.Drawing.Color.DimGray
        Me.Label84.Location = New System.Drawing.Point(402, 16)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(62, 15)
        Me.Label84.TabIndex = 101
        Me.Label84.Text = "Customer"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label85.ForeColor = System.Drawing.Color.DimGray
        Me.Label85.Location = New System.Drawing.Point(577, 16)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(60, 15)
        Me.Label85.TabIndex = 102
        Me.Label85.Text = "Order No."
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label86.ForeColor = System.Drawing.Color.DimGray
        Me.Label86.Location = New System.Drawing.Point(846, 16)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(39, 15)
        Me.Label86.TabIndex = 103
        Me.Label86.Text = "Seller"
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label64.ForeColor = System.Drawing.Color.DimGray
        Me.Label64.Location = New System.Drawing.Point(24, 73)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(86, 17)
        Me.Label64.TabIndex = 92
        Me.Label64.Text = "Status"
        '
        'Label66
        '
        Me.Label66.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label66.ForeColor = System.Drawing.Color.DimGray
        Me.Label66.Location = New System.Drawing.Point(188, 73)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(92, 19)
        Me.Label66.TabIndex = 65
        Me.Label66.Text = "Shipping Date"
        '
        'Label67
        '
        Me.Label67.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label67.ForeColor = System.Drawing.Color.DimGray
        Me.Label67.Location = New System.Drawing.Point(320, 73)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(54, 19)
        Me.Label67.TabIndex = 63
        Me.Label67.Text = "Carrier"
        '
        'Label68
        '
        Me.Label68.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label68.ForeColor = System.Drawing.Color.DimGray
        Me.Label68.Location = New System.Drawing.Point(572, 73)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(86, 19)
        Me.Label68.TabIndex = 62
        Me.Label68.Text = "Equipment #"
        '
        'Label70
        '
        Me.Label70.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label70.ForeColor = System.Drawing.Color.DimGray
        Me.Label70.Location = New System.Drawing.Point(25, 145)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(99, 19)
        Me.Label70.TabIndex = 102
        Me.Label70.Text = "Manifest/BOL #"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label14.ForeColor = System.Drawing.Color.DimGray
        Me.Label14.Location = New System.Drawing.Point(187, 144)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(86, 17)
        Me.Label14.TabIndex = 128
        Me.Label14.Text = "Comment"
        '
        'mnuShip
        '
        Me.mnuShip.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.mnuShip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShipAdd, Me.mnuShipDelete})
        Me.mnuShip.Name = "mnuShip"
        Me.mnuShip.Size = New System.Drawing.Size(124, 48)
        '
        'mnuShipAdd
        '
        Me.mnuShipAdd.Name = "mnuShipAdd"
        Me.mnuShipAdd.Size = New System.Drawing.Size(123, 22)
        Me.mnuShipAdd.Text = "Pick Item"
        '
        'mnuShipDelete
        '
        Me.mnuShipDelete.Name = "mnuShipDelete"
        Me.mnuShipDelete.Size = New System.Drawing.Size(123, 22)
        Me.mnuShipDelete.Text = "Delete"
        '
        'PanelPlantRcv
        '
        Me.PanelPlantRcv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPlantRcv.BackColor = System.Drawing.Color.White
        Me.PanelPlantRcv.Controls.Add(Me.txtPRTruckNo)
        Me.PanelPlantRcv.Controls.Add(Me.txtPREquipNo)
        Me.PanelPlantRcv.Controls.Add(Me.cboPREquipNo)
        Me.PanelPlantRcv.Controls.Add(Me.cboPRTruckNo)
        Me.PanelPlantRcv.Controls.Add(Me.PanelPRRouteLabels)
        Me.PanelPlantRcv.Controls.Add(Me.PanelPRLabels)
        Me.PanelPlantRcv.Controls.Add(Me.cmdPRBalance)
        Me.PanelPlantRcv.Controls.Add(Me.txtPRReceiveDt)
        Me.PanelPlantRcv.Controls.Add(Me.lvwPRItems)
        Me.PanelPlantRcv.Controls.Add(Me.cboPRTradeType)
        Me.PanelPlantRcv.Controls.Add(Me.cboPRDept)
        Me.PanelPlantRcv.Controls.Add(Me.cboPRStatus)
        Me.PanelPlantRcv.Controls.Add(Me.cboPRDriver)
        Me.PanelPlantRcv.Controls.Add(Me.cboPRCarrier)
        Me.PanelPlantRcv.Controls.Add(Me.cboPREquipType)
        Me.PanelPlantRcv.Controls.Add(Me.cboPRLocation)
        Me.PanelPlantRcv.Controls.Add(Me.cboPRAccount)
        Me.PanelPlantRcv.Controls.Add(Me.Label110)
        Me.PanelPlantRcv.Controls.Add(Me.Label113)
        Me.PanelPlantRcv.Controls.Add(Me.txtPRDispatchNo)
        Me.PanelPlantRcv.Controls.Add(Me.lblPRDispatch)
        Me.PanelPlantRcv.Controls.Add(Me.txtPRRefNo)
        Me.PanelPlantRcv.Controls.Add(Me.Label166)
        Me.PanelPlantRcv.Controls.Add(Me.Label164)
        Me.PanelPlantRcv.Controls.Add(Me.Label163)
        Me.PanelPlantRcv.Controls.Add(Me.Label133)
        Me.PanelPlantRcv.Controls.Add(Me.Label132)
        Me.PanelPlantRcv.Controls.Add(Me.lblPRLocation)
        Me.PanelPlantRcv.Controls.Add(Me.Label130)
        Me.PanelPlantRcv.Controls.Add(Me.Label104)
        Me.PanelPlantRcv.Controls.Add(Me.cmdPRClear)
        Me.PanelPlantRcv.Controls.Add(Me.PanelPRScale)
        Me.PanelPlantRcv.Controls.Add(Me.cmdPRTicket)
        Me.PanelPlantRcv.Controls.Add(Me.cmdPRAdd)
        Me.PanelPlantRcv.Controls.Add(Me.Label108)
        Me.PanelPlantRcv.Controls.Add(Me.Label118)
        Me.PanelPlantRcv.Controls.Add(Me.Label119)
        Me.PanelPlantRcv.Controls.Add(Me.Label120)
        Me.PanelPlantRcv.Controls.Add(Me.Label121)
        Me.PanelPlantRcv.Controls.Add(Me.Panel15)
        Me.PanelPlantRcv.Controls.Add(Me.Label111)
        Me.PanelPlantRcv.Controls.Add(Me.Panel9)
        Me.PanelPlantRcv.Location = New System.Drawing.Point(0, 100)
        Me.PanelPlantRcv.Name = "PanelPlantRcv"
        Me.PanelPlantRcv.Size = New System.Drawing.Size(1167, 569)
        Me.PanelPlantRcv.TabIndex = 46
        '
        'PanelPRRouteLabels
        '
        Me.PanelPRRouteLabels.Controls.Add(Me.Label83)
        Me.PanelPRRouteLabels.Controls.Add(Me.Label78)
        Me.PanelPRRouteLabels.Controls.Add(Me.Label77)
        Me.PanelPRRouteLabels.Controls.Add(Me.Label75)
        Me.PanelPRRouteLabels.Controls.Add(Me.Label321)
        Me.PanelPRRouteLabels.Location = New System.Drawing.Point(25, 220)
        Me.PanelPRRouteLabels.Name = "PanelPRRouteLabels"
        Me.PanelPRRouteLabels.Size = New System.Drawing.Size(1106, 31)
        Me.PanelPRRouteLabels.TabIndex = 164
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.DimGray
        Me.Label83.Location = New System.Drawing.Point(962, 13)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(40, 18)
        Me.Label83.TabIndex = 154
        Me.Label83.Text = "Units"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.DimGray
        Me.Label78.Location = New System.Drawing.Point(819, 13)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(61, 18)
        Me.Label78.TabIndex = 153
        Me.Label78.Text = "Quantity"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.DimGray
        Me.Label77.Location = New System.Drawing.Point(539, 13)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(45, 18)
        Me.Label77.TabIndex = 152
        Me.Label77.Text = "Grade"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.DimGray
        Me.Label75.Location = New System.Drawing.Point(283, 13)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(59, 18)
        Me.Label75.TabIndex = 151
        Me.Label75.Text = "Location"
        '
        'Label321
        '
        Me.Label321.AutoSize = True
        Me.Label321.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label321.ForeColor = System.Drawing.Color.DimGray
        Me.Label321.Location = New System.Drawing.Point(4, 13)
        Me.Label321.Name = "Label321"
        Me.Label321.Size = New System.Drawing.Size(68, 18)
        Me.Label321.TabIndex = 150
        Me.Label321.Text = "Customer"
        '
        'PanelPRLabels
        '
        Me.PanelPRLabels.Controls.Add(Me.Label114)
        Me.PanelPRLabels.Controls.Add(Me.Label115)
        Me.PanelPRLabels.Controls.Add(Me.Label116)
        Me.PanelPRLabels.Location = New System.Drawing.Point(25, 219)
        Me.PanelPRLabels.Name = "PanelPRLabels"
        Me.PanelPRLabels.Size = New System.Drawing.Size(1106, 31)
        Me.PanelPRLabels.TabIndex = 163
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label114.Location = New System.Drawing.Point(4, 4)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(128, 23)
        Me.Label114.TabIndex = 148
        Me.Label114.Text = "Grade/Product"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label115.Location = New System.Drawing.Point(710, 4)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(79, 23)
        Me.Label115.TabIndex = 149
        Me.Label115.Text = "Quantity"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label116.Location = New System.Drawing.Point(824, 4)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(52, 23)
        Me.Label116.TabIndex = 150
        Me.Label116.Text = "Units"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label110.Location = New System.Drawing.Point(419, 72)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(161, 23)
        Me.Label110.TabIndex = 151
        Me.Label110.Text = "Freight/Equipment"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label113.Location = New System.Drawing.Point(836, 70)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(92, 23)
        Me.Label113.TabIndex = 147
        Me.Label113.Text = "Reference"
        '
        'lblPRDispatch
        '
        Me.lblPRDispatch.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPRDispatch.ForeColor = System.Drawing.Color.DimGray
        Me.lblPRDispatch.Location = New System.Drawing.Point(287, 94)
        Me.lblPRDispatch.Name = "lblPRDispatch"
        Me.lblPRDispatch.Size = New System.Drawing.Size(99, 19)
        Me.lblPRDispatch.TabIndex = 146
        Me.lblPRDispatch.Text = "Dispatch #"
        '
        'Label166
        '
        Me.Label166.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label166.ForeColor = System.Drawing.Color.DimGray
        Me.Label166.Location = New System.Drawing.Point(292, 156)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(44, 19)
        Me.Label166.TabIndex = 144
        Me.Label166.Text = "Ref #"
        Me.Label166.Visible = False
        '
        'Label164
        '
        Me.Label164.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label164.ForeColor = System.Drawing.Color.DimGray
        Me.Label164.Location = New System.Drawing.Point(679, 155)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(73, 19)
        Me.Label164.TabIndex = 140
        Me.Label164.Text = "Driver"
        '
        'Label163
        '
        Me.Label163.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label163.ForeColor = System.Drawing.Color.DimGray
        Me.Label163.Location = New System.Drawing.Point(684, 94)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(73, 19)
        Me.Label163.TabIndex = 138
        Me.Label163.Text = "Equip Type"
        '
        'Label133
        '
        Me.Label133.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label133.ForeColor = System.Drawing.Color.DimGray
        Me.Label133.Location = New System.Drawing.Point(978, 155)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(73, 19)
        Me.Label133.TabIndex = 136
        Me.Label133.Text = "Trade Type"
        '
        'Label132
        '
        Me.Label132.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label132.ForeColor = System.Drawing.Color.DimGray
        Me.Label132.Location = New System.Drawing.Point(838, 155)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(61, 19)
        Me.Label132.TabIndex = 134
        Me.Label132.Text = "Dept"
        '
        'lblPRLocation
        '
        Me.lblPRLocation.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPRLocation.ForeColor = System.Drawing.Color.DimGray
        Me.lblPRLocation.Location = New System.Drawing.Point(27, 154)
        Me.lblPRLocation.Name = "lblPRLocation"
        Me.lblPRLocation.Size = New System.Drawing.Size(61, 19)
        Me.lblPRLocation.TabIndex = 132
        Me.lblPRLocation.Text = "Location"
        '
        'Label130
        '
        Me.Label130.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label130.ForeColor = System.Drawing.Color.Black
        Me.Label130.Location = New System.Drawing.Point(27, 69)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(117, 19)
        Me.Label130.TabIndex = 130
        Me.Label130.Text = "Received From"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label104.Location = New System.Drawing.Point(1150, 71)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(46, 16)
        Me.Label104.TabIndex = 2
        Me.Label104.Text = "Scale"
        Me.Label104.Visible = False
        '
        'PanelPRScale
        '
        Me.PanelPRScale.BackColor = System.Drawing.Color.White
        Me.PanelPRScale.Controls.Add(Me.cmdPRTimestamp)
        Me.PanelPRScale.Controls.Add(Me.cmdPRTare)
        Me.PanelPRScale.Controls.Add(Me.cmdPRGross)
        Me.PanelPRScale.Controls.Add(Me.txtPRNet)
        Me.PanelPRScale.Controls.Add(Me.txtPRTare)
        Me.PanelPRScale.Controls.Add(Me.txtPRGross)
        Me.PanelPRScale.Controls.Add(Me.Label105)
        Me.PanelPRScale.Controls.Add(Me.Label106)
        Me.PanelPRScale.Controls.Add(Me.Label107)
        Me.PanelPRScale.ForeColor = System.Drawing.Color.Black
        Me.PanelPRScale.Location = New System.Drawing.Point(1153, 89)
        Me.PanelPRScale.Name = "PanelPRScale"
        Me.PanelPRScale.Size = New System.Drawing.Size(296, 112)
        Me.PanelPRScale.TabIndex = 12
        Me.PanelPRScale.Visible = False
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label105.ForeColor = System.Drawing.Color.DimGray
        Me.Label105.Location = New System.Drawing.Point(213, 6)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(60, 15)
        Me.Label105.TabIndex = 6
        Me.Label105.Text = "Net (LBS)"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label106.ForeColor = System.Drawing.Color.DimGray
        Me.Label106.Location = New System.Drawing.Point(131, 8)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(31, 15)
        Me.Label106.TabIndex = 5
        Me.Label106.Text = "Tare"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label107.ForeColor = System.Drawing.Color.DimGray
        Me.Label107.Location = New System.Drawing.Point(32, 8)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(41, 15)
        Me.Label107.TabIndex = 4
        Me.Label107.Text = "Gross"
        '
        'Label108
        '
        Me.Label108.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label108.ForeColor = System.Drawing.Color.DimGray
        Me.Label108.Location = New System.Drawing.Point(973, 94)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(86, 17)
        Me.Label108.TabIndex = 92
        Me.Label108.Text = "Status"
        '
        'Label118
        '
        Me.Label118.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label118.ForeColor = System.Drawing.Color.DimGray
        Me.Label118.Location = New System.Drawing.Point(837, 93)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(92, 19)
        Me.Label118.TabIndex = 65
        Me.Label118.Text = "Receive Date"
        '
        'Label119
        '
        Me.Label119.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label119.ForeColor = System.Drawing.Color.DimGray
        Me.Label119.Location = New System.Drawing.Point(419, 155)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(61, 19)
        Me.Label119.TabIndex = 63
        Me.Label119.Text = "Carrier"
        '
        'Label120
        '
        Me.Label120.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label120.ForeColor = System.Drawing.Color.DimGray
        Me.Label120.Location = New System.Drawing.Point(420, 94)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(86, 19)
        Me.Label120.TabIndex = 62
        Me.Label120.Text = "Equipment #"
        '
        'Label121
        '
        Me.Label121.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label121.ForeColor = System.Drawing.Color.DimGray
        Me.Label121.Location = New System.Drawing.Point(540, 94)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(99, 19)
        Me.Label121.TabIndex = 102
        Me.Label121.Text = "Truck #"
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel15.Controls.Add(Me.lblPRDiffNetWt)
        Me.Panel15.Controls.Add(Me.Label94)
        Me.Panel15.Controls.Add(Me.lblPRDifference)
        Me.Panel15.Controls.Add(Me.Label128)
        Me.Panel15.Controls.Add(Me.Label125)
        Me.Panel15.Controls.Add(Me.lblPRAdjustment)
        Me.Panel15.Controls.Add(Me.lblPRTotalWt)
        Me.Panel15.Controls.Add(Me.lblPRTotalNetWt)
        Me.Panel15.Controls.Add(Me.Label127)
        Me.Panel15.Controls.Add(Me.Label123)
        Me.Panel15.Location = New System.Drawing.Point(30, 491)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(459, 53)
        Me.Panel15.TabIndex = 114
        '
        'lblPRDiffNetWt
        '
        Me.lblPRDiffNetWt.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRDiffNetWt.ForeColor = System.Drawing.Color.Black
        Me.lblPRDiffNetWt.Location = New System.Drawing.Point(207, 27)
        Me.lblPRDiffNetWt.Name = "lblPRDiffNetWt"
        Me.lblPRDiffNetWt.Size = New System.Drawing.Size(73, 17)
        Me.lblPRDiffNetWt.TabIndex = 114
        Me.lblPRDiffNetWt.Text = "200"
        Me.lblPRDiffNetWt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label94
        '
        Me.Label94.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.DimGray
        Me.Label94.Location = New System.Drawing.Point(207, 6)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(73, 17)
        Me.Label94.TabIndex = 113
        Me.Label94.Text = "Difference"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPRDifference
        '
        Me.lblPRDifference.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRDifference.ForeColor = System.Drawing.Color.Black
        Me.lblPRDifference.Location = New System.Drawing.Point(386, 27)
        Me.lblPRDifference.Name = "lblPRDifference"
        Me.lblPRDifference.Size = New System.Drawing.Size(55, 17)
        Me.lblPRDifference.TabIndex = 111
        Me.lblPRDifference.Text = "100"
        Me.lblPRDifference.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label128
        '
        Me.Label128.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.ForeColor = System.Drawing.Color.DimGray
        Me.Label128.Location = New System.Drawing.Point(386, 6)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(55, 17)
        Me.Label128.TabIndex = 109
        Me.Label128.Text = "Units"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label125
        '
        Me.Label125.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label125.ForeColor = System.Drawing.Color.DimGray
        Me.Label125.Location = New System.Drawing.Point(100, 6)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(86, 17)
        Me.Label125.TabIndex = 110
        Me.Label125.Text = "Adjustment"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPRAdjustment
        '
        Me.lblPRAdjustment.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRAdjustment.ForeColor = System.Drawing.Color.Black
        Me.lblPRAdjustment.Location = New System.Drawing.Point(100, 27)
        Me.lblPRAdjustment.Name = "lblPRAdjustment"
        Me.lblPRAdjustment.Size = New System.Drawing.Size(86, 17)
        Me.lblPRAdjustment.TabIndex = 112
        Me.lblPRAdjustment.Text = "200"
        Me.lblPRAdjustment.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPRTotalWt
        '
        Me.lblPRTotalWt.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRTotalWt.ForeColor = System.Drawing.Color.Black
        Me.lblPRTotalWt.Location = New System.Drawing.Point(9, 27)
        Me.lblPRTotalWt.Name = "lblPRTotalWt"
        Me.lblPRTotalWt.Size = New System.Drawing.Size(84, 17)
        Me.lblPRTotalWt.TabIndex = 112
        Me.lblPRTotalWt.Text = "200"
        Me.lblPRTotalWt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPRTotalNetWt
        '
        Me.lblPRTotalNetWt.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRTotalNetWt.ForeColor = System.Drawing.Color.Black
        Me.lblPRTotalNetWt.Location = New System.Drawing.Point(288, 27)
        Me.lblPRTotalNetWt.Name = "lblPRTotalNetWt"
        Me.lblPRTotalNetWt.Size = New System.Drawing.Size(94, 17)
        Me.lblPRTotalNetWt.TabIndex = 112
        Me.lblPRTotalNetWt.Text = "200"
        Me.lblPRTotalNetWt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label127
        '
        Me.Label127.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.ForeColor = System.Drawing.Color.DimGray
        Me.Label127.Location = New System.Drawing.Point(9, 6)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(84, 17)
        Me.Label127.TabIndex = 110
        Me.Label127.Text = "Tally Weight"
        Me.Label127.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label123
        '
        Me.Label123.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label123.ForeColor = System.Drawing.Color.DimGray
        Me.Label123.Location = New System.Drawing.Point(288, 6)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(94, 17)
        Me.Label123.TabIndex = 110
        Me.Label123.Text = "Total Weight"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label111
        '
        Me.Label111.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label111.ForeColor = System.Drawing.Color.DimGray
        Me.Label111.Location = New System.Drawing.Point(28, 93)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(73, 19)
        Me.Label111.TabIndex = 152
        Me.Label111.Text = "Account"
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel9.Controls.Add(Me.imgLock)
        Me.Panel9.Controls.Add(Me.cmdPRItemImages)
        Me.Panel9.Controls.Add(Me.cmdPRNote)
        Me.Panel9.Controls.Add(Me.lblPRTicketAdjustment)
        Me.Panel9.Controls.Add(Me.Label170)
        Me.Panel9.Controls.Add(Me.lblPRNetWt)
        Me.Panel9.Controls.Add(Me.Label180)
        Me.Panel9.Controls.Add(Me.lblPRGrossWt)
        Me.Panel9.Controls.Add(Me.Label171)
        Me.Panel9.Controls.Add(Me.lblPRTareWt)
        Me.Panel9.Controls.Add(Me.Label99)
        Me.Panel9.Controls.Add(Me.Label140)
        Me.Panel9.Controls.Add(Me.cmdPRNew)
        Me.Panel9.Controls.Add(Me.lblPROrder)
        Me.Panel9.Controls.Add(Me.cmdPRRefresh)
        Me.Panel9.Controls.Add(Me.cmdPRSave)
        Me.Panel9.Controls.Add(Me.lblPRTicketNo)
        Me.Panel9.Controls.Add(Me.Label101)
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1167, 60)
        Me.Panel9.TabIndex = 120
        '
        'lblPRTicketAdjustment
        '
        Me.lblPRTicketAdjustment.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPRTicketAdjustment.ForeColor = System.Drawing.Color.Black
        Me.lblPRTicketAdjustment.Location = New System.Drawing.Point(588, 33)
        Me.lblPRTicketAdjustment.Name = "lblPRTicketAdjustment"
        Me.lblPRTicketAdjustment.Size = New System.Drawing.Size(89, 16)
        Me.lblPRTicketAdjustment.TabIndex = 108
        Me.lblPRTicketAdjustment.Text = "Label28"
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label170.ForeColor = System.Drawing.Color.DimGray
        Me.Label170.Location = New System.Drawing.Point(587, 15)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(81, 18)
        Me.Label170.TabIndex = 107
        Me.Label170.Text = "Adjustment"
        '
        'lblPRNetWt
        '
        Me.lblPRNetWt.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPRNetWt.ForeColor = System.Drawing.Color.Black
        Me.lblPRNetWt.Location = New System.Drawing.Point(797, 33)
        Me.lblPRNetWt.Name = "lblPRNetWt"
        Me.lblPRNetWt.Size = New System.Drawing.Size(89, 16)
        Me.lblPRNetWt.TabIndex = 106
        Me.lblPRNetWt.Text = "Label28"
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label180.ForeColor = System.Drawing.Color.DimGray
        Me.Label180.Location = New System.Drawing.Point(796, 15)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(31, 18)
        Me.Label180.TabIndex = 105
        Me.Label180.Text = "Net"
        '
        'lblPRGrossWt
        '
        Me.lblPRGrossWt.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPRGrossWt.ForeColor = System.Drawing.Color.Black
        Me.lblPRGrossWt.Location = New System.Drawing.Point(693, 33)
        Me.lblPRGrossWt.Name = "lblPRGrossWt"
        Me.lblPRGrossWt.Size = New System.Drawing.Size(89, 16)
        Me.lblPRGrossWt.TabIndex = 104
        Me.lblPRGrossWt.Text = "Label28"
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label171.ForeColor = System.Drawing.Color.DimGray
        Me.Label171.Location = New System.Drawing.Point(692, 15)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(42, 18)
        Me.Label171.TabIndex = 103
        Me.Label171.Text = "Gross"
        '
        'lblPRTareWt
        '
        Me.lblPRTareWt.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPRTareWt.ForeColor = System.Drawing.Color.Black
        Me.lblPRTareWt.Location = New System.Drawing.Point(491, 33)
        Me.lblPRTareWt.Name = "lblPRTareWt"
        Me.lblPRTareWt.Size = New System.Drawing.Size(89, 16)
        Me.lblPRTareWt.TabIndex = 102
        Me.lblPRTareWt.Text = "Label28"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label99.ForeColor = System.Drawing.Color.DimGray
        Me.Label99.Location = New System.Drawing.Point(490, 15)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(34, 18)
        Me.Label99.TabIndex = 101
        Me.Label99.Text = "Tare"
        '
        'Label140
        '
        Me.Label140.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label140.ForeColor = System.Drawing.Color.FromArgb(CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.Label140.Location = New System.Drawing.Point(20, 14)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(142, 32)
        Me.Label140.TabIndex = 100
        Me.Label140.Text = "Ticket No."
        '
        'lblPROrder
        '
        Me.lblPROrder.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPROrder.ForeColor = System.Drawing.Color.Black
        Me.lblPROrder.Location = New System.Drawing.Point(369, 33)
        Me.lblPROrder.Name = "lblPROrder"
        Me.lblPROrder.Size = New System.Drawing.Size(114, 16)
        Me.lblPROrder.TabIndex = 98
        Me.lblPROrder.Text = "Label28"
        '
        'lblPRTicketNo
        '
        Me.lblPRTicketNo.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRTicketNo.ForeColor = System.Drawing.Color.Black
        Me.lblPRTicketNo.Location = New System.Drawing.Point(162, 14)
        Me.lblPRTicketNo.Name = "lblPRTicketNo"
        Me.lblPRTicketNo.Size = New System.Drawing.Size(159, 32)
        Me.lblPRTicketNo.TabIndex = 35
        Me.lblPRTicketNo.Text = "Ticket#"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label101.ForeColor = System.Drawing.Color.DimGray
        Me.Label101.Location = New System.Drawing.Point(368, 15)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(69, 18)
        Me.Label101.TabIndex = 1
        Me.Label101.Text = "Order No."
        '
        'PanelPlantShip
        '
        Me.PanelPlantShip.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPlantShip.BackColor = System.Drawing.Color.White
        Me.PanelPlantShip.Controls.Add(Me.txtPSCarrier)
        Me.PanelPlantShip.Controls.Add(Me.txtPSShipDt)
        Me.PanelPlantShip.Controls.Add(Me.lvwPSItems)
        Me.PanelPlantShip.Controls.Add(Me.cboPSCarrier)
        Me.PanelPlantShip.Controls.Add(Me.cboPSStatus)
        Me.PanelPlantShip.Controls.Add(Me.Panel49)
        Me.PanelPlantShip.Controls.Add(Me.Panel20)
        Me.PanelPlantShip.Controls.Add(Me.Panel19)
        Me.PanelPlantShip.Controls.Add(Me.Panel10)
        Me.PanelPlantShip.Controls.Add(Me.lblPSAddr4)
        Me.PanelPlantShip.Controls.Add(Me.lblPSAddr3)
        Me.PanelPlantShip.Controls.Add(Me.lblPSAddr2)
        Me.PanelPlantShip.Controls.Add(Me.lblPSAddr1)
        Me.PanelPlantShip.Controls.Add(Me.txtPSSealNo)
        Me.PanelPlantShip.Controls.Add(Me.Label134)
        Me.PanelPlantShip.Controls.Add(Me.txtPSRelNo)
        Me.PanelPlantShip.Controls.Add(Me.Label103)
        Me.PanelPlantShip.Controls.Add(Me.Label102)
        Me.PanelPlantShip.Controls.Add(Me.Label98)
        Me.PanelPlantShip.Controls.Add(Me.Label95)
        Me.PanelPlantShip.Controls.Add(Me.Label96)
        Me.PanelPlantShip.Controls.Add(Me.Label97)
        Me.PanelPlantShip.Controls.Add(Me.cmdPSTicket)
        Me.PanelPlantShip.Controls.Add(Me.Label136)
        Me.PanelPlantShip.Controls.Add(Me.txtPSBuySellNo)
        Me.PanelPlantShip.Controls.Add(Me.txtPSBooking)
        Me.PanelPlantShip.Controls.Add(Me.txtPSEquipNo)
        Me.PanelPlantShip.Controls.Add(Me.Panel22)
        Me.PanelPlantShip.Controls.Add(Me.cmdPSPackingList)
        Me.PanelPlantShip.Controls.Add(Me.cmdPSClear)
        Me.PanelPlantShip.Controls.Add(Me.cmdPSBOL)
        Me.PanelPlantShip.Controls.Add(Me.cmdPSAddItem)
        Me.PanelPlantShip.Controls.Add(Me.Label149)
        Me.PanelPlantShip.Controls.Add(Me.Label150)
        Me.PanelPlantShip.Controls.Add(Me.Label151)
        Me.PanelPlantShip.Controls.Add(Me.Label152)
        Me.PanelPlantShip.Controls.Add(Me.Label153)
        Me.PanelPlantShip.Controls.Add(Me.Panel23)
        Me.PanelPlantShip.Controls.Add(Me.Label162)
        Me.PanelPlantShip.Location = New System.Drawing.Point(0, 100)
        Me.PanelPlantShip.Name = "PanelPlantShip"
        Me.PanelPlantShip.Size = New System.Drawing.Size(1167, 569)
        Me.PanelPlantShip.TabIndex = 47
        '
        'Panel49
        '
        Me.Panel49.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel49.Location = New System.Drawing.Point(792, 223)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(339, 1)
        Me.Panel49.TabIndex = 166
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel20.Location = New System.Drawing.Point(791, 190)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(339, 1)
        Me.Panel20.TabIndex = 165
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel19.Location = New System.Drawing.Point(791, 160)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(339, 1)
        Me.Panel19.TabIndex = 165
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel10.Location = New System.Drawing.Point(791, 128)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(339, 1)
        Me.Panel10.TabIndex = 164
        '
        'lblPSAddr4
        '
        Me.lblPSAddr4.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblPSAddr4.ForeColor = System.Drawing.Color.Black
        Me.lblPSAddr4.Location = New System.Drawing.Point(788, 204)
        Me.lblPSAddr4.Name = "lblPSAddr4"
        Me.lblPSAddr4.Size = New System.Drawing.Size(335, 16)
        Me.lblPSAddr4.TabIndex = 163
        '
        'lblPSAddr3
        '
        Me.lblPSAddr3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblPSAddr3.ForeColor = System.Drawing.Color.Black
        Me.lblPSAddr3.Location = New System.Drawing.Point(788, 173)
        Me.lblPSAddr3.Name = "lblPSAddr3"
        Me.lblPSAddr3.Size = New System.Drawing.Size(335, 16)
        Me.lblPSAddr3.TabIndex = 162
        '
        'lblPSAddr2
        '
        Me.lblPSAddr2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblPSAddr2.ForeColor = System.Drawing.Color.Black
        Me.lblPSAddr2.Location = New System.Drawing.Point(788, 141)
        Me.lblPSAddr2.Name = "lblPSAddr2"
        Me.lblPSAddr2.Size = New System.Drawing.Size(335, 16)
        Me.lblPSAddr2.TabIndex = 161
        '
        'lblPSAddr1
        '
        Me.lblPSAddr1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblPSAddr1.ForeColor = System.Drawing.Color.Black
        Me.lblPSAddr1.Location = New System.Drawing.Point(788, 108)
        Me.lblPSAddr1.Name = "lblPSAddr1"
        Me.lblPSAddr1.Size = New System.Drawing.Size(335, 16)
        Me.lblPSAddr1.TabIndex = 160
        '
        'Label134
        '
        Me.Label134.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label134.ForeColor = System.Drawing.Color.DimGray
        Me.Label134.Location = New System.Drawing.Point(580, 181)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(99, 19)
        Me.Label134.TabIndex = 159
        Me.Label134.Text = "Seal #"
        '
        'Label103
        '
        Me.Label103.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label103.ForeColor = System.Drawing.Color.DimGray
        Me.Label103.Location = New System.Drawing.Point(161, 94)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(86, 17)
        Me.Label103.TabIndex = 157
        Me.Label103.Text = "Release #"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label102.Location = New System.Drawing.Point(25, 160)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(161, 23)
        Me.Label102.TabIndex = 155
        Me.Label102.Text = "Freight/Equipment"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label98.Location = New System.Drawing.Point(26, 70)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(73, 23)
        Me.Label98.TabIndex = 154
        Me.Label98.Text = "Release"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.DimGray
        Me.Label95.Location = New System.Drawing.Point(845, 255)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(40, 18)
        Me.Label95.TabIndex = 153
        Me.Label95.Text = "Units"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.ForeColor = System.Drawing.Color.DimGray
        Me.Label96.Location = New System.Drawing.Point(734, 255)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(61, 18)
        Me.Label96.TabIndex = 152
        Me.Label96.Text = "Quantity"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.Color.DimGray
        Me.Label97.Location = New System.Drawing.Point(30, 255)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(99, 18)
        Me.Label97.TabIndex = 151
        Me.Label97.Text = "Grade/Product"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label136.Location = New System.Drawing.Point(788, 71)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(89, 23)
        Me.Label136.TabIndex = 129
        Me.Label136.Text = "Deliver To"
        '
        'Panel22
        '
        Me.Panel22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel22.Controls.Add(Me.cmdPSNote)
        Me.Panel22.Controls.Add(Me.imgLock1)
        Me.Panel22.Controls.Add(Me.cmdPSItemImages)
        Me.Panel22.Controls.Add(Me.cmdPSNew)
        Me.Panel22.Controls.Add(Me.Label141)
        Me.Panel22.Controls.Add(Me.lblPSOrder)
        Me.Panel22.Controls.Add(Me.Label145)
        Me.Panel22.Controls.Add(Me.lblPSTicketNo)
        Me.Panel22.Controls.Add(Me.cmdPSRefresh)
        Me.Panel22.Controls.Add(Me.cmdPSSave)
        Me.Panel22.Location = New System.Drawing.Point(0, 0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1167, 60)
        Me.Panel22.TabIndex = 122
        '
        'Label141
        '
        Me.Label141.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold)
        Me.Label141.ForeColor = System.Drawing.Color.FromArgb(CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.Label141.Location = New System.Drawing.Point(23, 11)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(142, 39)
        Me.Label141.TabIndex = 105
        Me.Label141.Text = "Ticket No."
        '
        'lblPSOrder
        '
        Me.lblPSOrder.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblPSOrder.ForeColor = System.Drawing.Color.Black
        Me.lblPSOrder.Location = New System.Drawing.Point(403, 31)
        Me.lblPSOrder.Name = "lblPSOrder"
        Me.lblPSOrder.Size = New System.Drawing.Size(157, 16)
        Me.lblPSOrder.TabIndex = 104
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label145.ForeColor = System.Drawing.Color.DimGray
        Me.Label145.Location = New System.Drawing.Point(402, 13)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(69, 18)
        Me.Label145.TabIndex = 101
        Me.Label145.Text = "Order No."
        '
        'lblPSTicketNo
        '
        Me.lblPSTicketNo.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold)
        Me.lblPSTicketNo.ForeColor = System.Drawing.Color.Black
        Me.lblPSTicketNo.Location = New System.Drawing.Point(171, 11)
        Me.lblPSTicketNo.Name = "lblPSTicketNo"
        Me.lblPSTicketNo.Size = New System.Drawing.Size(188, 39)
        Me.lblPSTicketNo.TabIndex = 34
        Me.lblPSTicketNo.Text = "Packing-Slip#"
        '
        'Label149
        '
        Me.Label149.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label149.ForeColor = System.Drawing.Color.DimGray
        Me.Label149.Location = New System.Drawing.Point(488, 94)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(86, 17)
        Me.Label149.TabIndex = 92
        Me.Label149.Text = "Status"
        '
        'Label150
        '
        Me.Label150.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label150.ForeColor = System.Drawing.Color.DimGray
        Me.Label150.Location = New System.Drawing.Point(355, 94)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(92, 19)
        Me.Label150.TabIndex = 65
        Me.Label150.Text = "Ship-Date"
        '
        'Label151
        '
        Me.Label151.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label151.ForeColor = System.Drawing.Color.DimGray
        Me.Label151.Location = New System.Drawing.Point(26, 181)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(54, 19)
        Me.Label151.TabIndex = 63
        Me.Label151.Text = "Carrier"
        '
        'Label152
        '
        Me.Label152.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label152.ForeColor = System.Drawing.Color.DimGray
        Me.Label152.Location = New System.Drawing.Point(278, 180)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(86, 19)
        Me.Label152.TabIndex = 62
        Me.Label152.Text = "Equipment #"
        '
        'Label153
        '
        Me.Label153.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label153.ForeColor = System.Drawing.Color.DimGray
        Me.Label153.Location = New System.Drawing.Point(411, 181)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(99, 19)
        Me.Label153.TabIndex = 102
        Me.Label153.Text = "For Booking #"
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel23.Controls.Add(Me.Label160)
        Me.Panel23.Controls.Add(Me.Label159)
        Me.Panel23.Controls.Add(Me.lblPSUnits)
        Me.Panel23.Controls.Add(Me.lblPSTotalWt)
        Me.Panel23.Controls.Add(Me.lblPSAdjustment)
        Me.Panel23.Controls.Add(Me.lblPSTotalNetWt)
        Me.Panel23.Controls.Add(Me.Label157)
        Me.Panel23.Controls.Add(Me.Label155)
        Me.Panel23.Location = New System.Drawing.Point(28, 491)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(492, 55)
        Me.Panel23.TabIndex = 114
        '
        'Label160
        '
        Me.Label160.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label160.ForeColor = System.Drawing.Color.DimGray
        Me.Label160.Location = New System.Drawing.Point(394, 7)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(65, 17)
        Me.Label160.TabIndex = 109
        Me.Label160.Text = "Units"
        Me.Label160.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label159
        '
        Me.Label159.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.ForeColor = System.Drawing.Color.DimGray
        Me.Label159.Location = New System.Drawing.Point(34, 7)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(84, 17)
        Me.Label159.TabIndex = 110
        Me.Label159.Text = "Total Wt"
        Me.Label159.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPSUnits
        '
        Me.lblPSUnits.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPSUnits.ForeColor = System.Drawing.Color.Black
        Me.lblPSUnits.Location = New System.Drawing.Point(373, 28)
        Me.lblPSUnits.Name = "lblPSUnits"
        Me.lblPSUnits.Size = New System.Drawing.Size(86, 17)
        Me.lblPSUnits.TabIndex = 111
        Me.lblPSUnits.Text = "0"
        Me.lblPSUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPSTotalWt
        '
        Me.lblPSTotalWt.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPSTotalWt.ForeColor = System.Drawing.Color.Black
        Me.lblPSTotalWt.Location = New System.Drawing.Point(31, 28)
        Me.lblPSTotalWt.Name = "lblPSTotalWt"
        Me.lblPSTotalWt.Size = New System.Drawing.Size(87, 17)
        Me.lblPSTotalWt.TabIndex = 112
        Me.lblPSTotalWt.Text = "0"
        Me.lblPSTotalWt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPSAdjustment
        '
        Me.lblPSAdjustment.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPSAdjustment.ForeColor = System.Drawing.Color.Black
        Me.lblPSAdjustment.Location = New System.Drawing.Point(142, 28)
        Me.lblPSAdjustment.Name = "lblPSAdjustment"
        Me.lblPSAdjustment.Size = New System.Drawing.Size(87, 17)
        Me.lblPSAdjustment.TabIndex = 112
        Me.lblPSAdjustment.Text = "0"
        Me.lblPSAdjustment.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPSTotalNetWt
        '
        Me.lblPSTotalNetWt.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPSTotalNetWt.ForeColor = System.Drawing.Color.Black
        Me.lblPSTotalNetWt.Location = New System.Drawing.Point(232, 28)
    End Sub

End Class
