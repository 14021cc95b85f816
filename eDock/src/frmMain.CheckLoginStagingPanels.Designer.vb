Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'Panel24
        '
        Panel24.Controls.Add(Me.ETextBox1)
        Panel24.Controls.Add(Me.UltraComboEditor9)
        Panel24.Controls.Add(Me.ETextBox7)
        Panel24.Controls.Add(Me.UltraComboEditor10)
        Panel24.Controls.Add(Me.ETextBox8)
        Panel24.Controls.Add(Me.UltraComboEditor11)
        Panel24.Controls.Add(Me.ETextBox9)
        Panel24.Location = New System.Drawing.Point(1123, 740)
        Panel24.Name = "Panel24"
        Panel24.Size = New System.Drawing.Size(348, 42)
        Panel24.TabIndex = 98
        Panel24.Visible = False
        '
        'Label129
        '
        Label129.AutoSize = True
        Label129.Location = New System.Drawing.Point(259, 5)
        Label129.Name = "Label129"
        Label129.Size = New System.Drawing.Size(39, 13)
        Label129.TabIndex = 70
        Label129.Text = "Length"
        '
        'Label143
        '
        Label143.AutoSize = True
        Label143.Location = New System.Drawing.Point(173, 5)
        Label143.Name = "Label143"
        Label143.Size = New System.Drawing.Size(51, 13)
        Label143.TabIndex = 69
        Label143.Text = "Core Size"
        '
        'Label144
        '
        Label144.AutoSize = True
        Label144.Location = New System.Drawing.Point(86, 5)
        Label144.Name = "Label144"
        Label144.Size = New System.Drawing.Size(55, 13)
        Label144.TabIndex = 68
        Label144.Text = "Roll Width:"
        '
        'Label146
        '
        Label146.AutoSize = True
        Label146.Location = New System.Drawing.Point(3, 5)
        Label146.Name = "Label146"
        Label146.Size = New System.Drawing.Size(52, 13)
        Label146.TabIndex = 67
        Label146.Text = "Diameter:"
        '
        'UltraComboEditor1
        '
        Me.UltraComboEditor1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor1.AutoSize = False
        Me.UltraComboEditor1.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.UltraComboEditor1.Location = New System.Drawing.Point(299, 18)
        Me.UltraComboEditor1.Name = "UltraComboEditor1"
        Me.UltraComboEditor1.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor1.TabIndex = 66
        '
        'UltraComboEditor9
        '
        Me.UltraComboEditor9.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor9.AutoSize = False
        Me.UltraComboEditor9.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.UltraComboEditor9.Location = New System.Drawing.Point(213, 18)
        Me.UltraComboEditor9.Name = "UltraComboEditor9"
        Me.UltraComboEditor9.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor9.TabIndex = 64
        '
        'UltraComboEditor10
        '
        Me.UltraComboEditor10.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor10.AutoSize = False
        Me.UltraComboEditor10.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.UltraComboEditor10.Location = New System.Drawing.Point(127, 18)
        Me.UltraComboEditor10.Name = "UltraComboEditor10"
        Me.UltraComboEditor10.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor10.TabIndex = 62
        '
        'UltraComboEditor11
        '
        Me.UltraComboEditor11.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor11.AutoSize = False
        Me.UltraComboEditor11.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.UltraComboEditor11.Location = New System.Drawing.Point(39, 18)
        Me.UltraComboEditor11.Name = "UltraComboEditor11"
        Me.UltraComboEditor11.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor11.TabIndex = 60
        '
        'Panel27
        '
        Panel27.Controls.Add(Me.Label147)
        Panel27.Controls.Add(Me.Label148)
        Panel27.Controls.Add(Me.Label154)
        Panel27.Controls.Add(Me.UltraComboEditor12)
        Panel27.Controls.Add(Me.UltraComboEditor13)
        Panel27.Controls.Add(Me.UltraComboEditor14)
        Panel27.Controls.Add(Me.ETextBox10)
        Panel27.Location = New System.Drawing.Point(1131, 699)
        Panel27.Name = "Panel27"
        Panel27.Size = New System.Drawing.Size(289, 42)
        Panel27.TabIndex = 99
        Panel27.Visible = False
        '
        'Label147
        '
        Label147.AutoSize = True
        Label147.Location = New System.Drawing.Point(42, 5)
        Label147.Name = "Label147"
        Label147.Size = New System.Drawing.Size(54, 13)
        Label147.TabIndex = 71
        Label147.Text = "Sheet Size"
        '
        'Label148
        '
        Label148.AutoSize = True
        Label148.Location = New System.Drawing.Point(189, 5)
        Label148.Name = "Label148"
        Label148.Size = New System.Drawing.Size(31, 13)
        Label148.TabIndex = 70
        Label148.Text = "Grain"
        '
        'Label154
        '
        Label154.AutoSize = True
        Label154.Location = New System.Drawing.Point(3, 5)
        Label154.Name = "Label154"
        Label154.Size = New System.Drawing.Size(37, 13)
        Label154.TabIndex = 67
        Label154.Text = "Sheets"
        '
        'UltraComboEditor12
        '
        Me.UltraComboEditor12.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor12.AutoSize = False
        Me.UltraComboEditor12.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.UltraComboEditor12.Location = New System.Drawing.Point(188, 18)
        Me.UltraComboEditor12.Name = "UltraComboEditor12"
        Me.UltraComboEditor12.Size = New System.Drawing.Size(99, 21)
        Me.UltraComboEditor12.TabIndex = 3
        '
        'UltraComboEditor13
        '
        Me.UltraComboEditor13.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor13.AutoSize = False
        Me.UltraComboEditor13.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.UltraComboEditor13.Location = New System.Drawing.Point(138, 18)
        Me.UltraComboEditor13.Name = "UltraComboEditor13"
        Me.UltraComboEditor13.Size = New System.Drawing.Size(48, 21)
        Me.UltraComboEditor13.TabIndex = 2
        '
        'UltraComboEditor14
        '
        Me.UltraComboEditor14.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.UltraComboEditor14.AutoSize = False
        Me.UltraComboEditor14.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.UltraComboEditor14.Location = New System.Drawing.Point(39, 18)
        Me.UltraComboEditor14.Name = "UltraComboEditor14"
        Me.UltraComboEditor14.Size = New System.Drawing.Size(98, 21)
        Me.UltraComboEditor14.TabIndex = 1
        '
        'pnlNewWks
        '
        Me.pnlNewWks.BackColor = System.Drawing.Color.White
        Me.pnlNewWks.Controls.Add(Me.cboOrderNo)
        Me.pnlNewWks.Controls.Add(Me.cboActivity)
        Me.pnlNewWks.Controls.Add(Me.Label225)
        Me.pnlNewWks.Controls.Add(Me.Label74)
        Me.pnlNewWks.Controls.Add(Me.cboWksLocation)
        Me.pnlNewWks.Controls.Add(Me.dtWksRcvDt)
        Me.pnlNewWks.Controls.Add(Me.cboWksAccount)
        Me.pnlNewWks.Controls.Add(Me.cmdCreateWks)
        Me.pnlNewWks.Controls.Add(Me.lblStagingLocation)
        Me.pnlNewWks.Controls.Add(Me.lblStagingDate)
        Me.pnlNewWks.Controls.Add(Me.Label223)
        Me.pnlNewWks.Controls.Add(Me.Label224)
        Me.pnlNewWks.Location = New System.Drawing.Point(0, 102)
        Me.pnlNewWks.Name = "pnlNewWks"
        Me.pnlNewWks.Size = New System.Drawing.Size(1168, 569)
        Me.pnlNewWks.TabIndex = 50
        '
        'Label225
        '
        Me.Label225.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label225.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label225.Location = New System.Drawing.Point(107, 114)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(66, 19)
        Me.Label225.TabIndex = 134
        Me.Label225.Text = "ACTIVITY"
        Me.Label225.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label74
        '
        Me.Label74.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.DimGray
        Me.Label74.Location = New System.Drawing.Point(166, 30)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(301, 40)
        Me.Label74.TabIndex = 132
        Me.Label74.Text = "Stage a Load"
        '
        'lblStagingLocation
        '
        Me.lblStagingLocation.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblStagingLocation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblStagingLocation.Location = New System.Drawing.Point(28, 281)
        Me.lblStagingLocation.Name = "lblStagingLocation"
        Me.lblStagingLocation.Size = New System.Drawing.Size(153, 15)
        Me.lblStagingLocation.TabIndex = 92
        Me.lblStagingLocation.Text = "PICKUP-LOCATION"
        Me.lblStagingLocation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStagingDate
        '
        Me.lblStagingDate.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblStagingDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblStagingDate.Location = New System.Drawing.Point(64, 168)
        Me.lblStagingDate.Name = "lblStagingDate"
        Me.lblStagingDate.Size = New System.Drawing.Size(109, 19)
        Me.lblStagingDate.TabIndex = 65
        Me.lblStagingDate.Text = "RECEIVE DATE"
        Me.lblStagingDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label223
        '
        Me.Label223.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label223.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label223.Location = New System.Drawing.Point(107, 228)
        Me.Label223.Name = "Label223"
        Me.Label223.Size = New System.Drawing.Size(66, 19)
        Me.Label223.TabIndex = 63
        Me.Label223.Text = "ACCOUNT"
        Me.Label223.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label224
        '
        Me.Label224.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label224.ForeColor = System.Drawing.Color.DimGray
        Me.Label224.Location = New System.Drawing.Point(65, 333)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(108, 19)
        Me.Label224.TabIndex = 62
        Me.Label224.Text = "ORDER-NUMBER"
        Me.Label224.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlCheck
        '
        Me.pnlCheck.Controls.Add(Me.pnlChkRoll)
        Me.pnlCheck.Controls.Add(Me.txtChkPrintDisabled)
        Me.pnlCheck.Controls.Add(Me.cmdChkPrint)
        Me.pnlCheck.Controls.Add(Me.pnlChkSheet)
        Me.pnlCheck.Controls.Add(Me.txtChkSaveDisabled)
        Me.pnlCheck.Controls.Add(Me.pnlSession)
        Me.pnlCheck.Controls.Add(Me.cmdChkCheck)
        Me.pnlCheck.Controls.Add(Me.DbLabel1)
        Me.pnlCheck.Controls.Add(Me.txtChkSearchDisabled)
        Me.pnlCheck.Controls.Add(Me.txtChkMode)
        Me.pnlCheck.Controls.Add(Me.cmdChkClear)
        Me.pnlCheck.Controls.Add(Me.txtChkItemGross)
        Me.pnlCheck.Controls.Add(Me.txtChkWt_Adj)
        Me.pnlCheck.Controls.Add(Me.txtChkTarePer)
        Me.pnlCheck.Controls.Add(Me.lblChkComments)
        Me.pnlCheck.Controls.Add(Me.txtChkComments)
        Me.pnlCheck.Controls.Add(Me.txtChkPJLoc)
        Me.pnlCheck.Controls.Add(Me.Label220)
        Me.pnlCheck.Controls.Add(Me.Label219)
        Me.pnlCheck.Controls.Add(Me.cboChkPhysicalJob)
        Me.pnlCheck.Controls.Add(Me.cmdChkSearch)
        Me.pnlCheck.Controls.Add(Me.txtChkItemId)
        Me.pnlCheck.Controls.Add(Me.Label218)
        Me.pnlCheck.Controls.Add(Me.Label217)
        Me.pnlCheck.Controls.Add(Me.txtChkLoc)
        Me.pnlCheck.Controls.Add(Me.Label211)
        Me.pnlCheck.Controls.Add(Me.Label192)
        Me.pnlCheck.Controls.Add(Me.Label193)
        Me.pnlCheck.Controls.Add(Me.cmdChkSave)
        Me.pnlCheck.Controls.Add(Me.Label202)
        Me.pnlCheck.Controls.Add(Me.cboChkGrade)
        Me.pnlCheck.Controls.Add(Me.txtChkNet)
        Me.pnlCheck.Controls.Add(Me.cboChkUnitType)
        Me.pnlCheck.Controls.Add(Me.lblChkNetWtUOM)
        Me.pnlCheck.Controls.Add(Me.txtChkUnits)
        Me.pnlCheck.Controls.Add(Me.txtChkRollNo)
        Me.pnlCheck.Location = New System.Drawing.Point(0, 100)
        Me.pnlCheck.Name = "pnlCheck"
        Me.pnlCheck.Size = New System.Drawing.Size(1167, 666)
        Me.pnlCheck.TabIndex = 190
        '
        'pnlChkRoll
        '
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollLen)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollLenUOM)
        Me.pnlChkRoll.Controls.Add(Me.Length)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollColor)
        Me.pnlChkRoll.Controls.Add(Me.Label212)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollColor)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollClass)
        Me.pnlChkRoll.Controls.Add(Me.Label210)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollClass)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollFinish)
        Me.pnlChkRoll.Controls.Add(Me.Label198)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollFinish)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollCoreSize)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollCoreSizeUOM)
        Me.pnlChkRoll.Controls.Add(Me.Label135)
        Me.pnlChkRoll.Controls.Add(Me.Label167)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollComments)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollCondition)
        Me.pnlChkRoll.Controls.Add(Me.Label58)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollCondition)
        Me.pnlChkRoll.Controls.Add(Me.Label227)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollRW)
        Me.pnlChkRoll.Controls.Add(Me.Label213)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollRWUOM)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollBWUOM)
        Me.pnlChkRoll.Controls.Add(Me.Label216)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollBW)
        Me.pnlChkRoll.Controls.Add(Me.cboChkRollDiameterUOM)
        Me.pnlChkRoll.Controls.Add(Me.Label214)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollDiameter)
        Me.pnlChkRoll.Controls.Add(Me.txtChkRollCaliper)
        Me.pnlChkRoll.Controls.Add(Me.Label215)
        Me.pnlChkRoll.Enabled = False
        Me.pnlChkRoll.Location = New System.Drawing.Point(0, 180)
        Me.pnlChkRoll.Name = "pnlChkRoll"
        Me.pnlChkRoll.Size = New System.Drawing.Size(899, 242)
        Me.pnlChkRoll.TabIndex = 206
        '
        'Length
        '
        Me.Length.AutoSize = True
        Me.Length.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Length.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Length.Location = New System.Drawing.Point(61, 103)
        Me.Length.Name = "Length"
        Me.Length.Size = New System.Drawing.Size(56, 15)
        Me.Length.TabIndex = 259
        Me.Length.Text = "LENGTH"
        '
        'Label212
        '
        Me.Label212.AutoSize = True
        Me.Label212.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label212.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label212.Location = New System.Drawing.Point(247, 103)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(50, 15)
        Me.Label212.TabIndex = 258
        Me.Label212.Text = "COLOR"
        '
        'Label210
        '
        Me.Label210.AutoSize = True
        Me.Label210.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label210.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label210.Location = New System.Drawing.Point(736, 103)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(46, 15)
        Me.Label210.TabIndex = 255
        Me.Label210.Text = "CLASS"
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label198.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label198.Location = New System.Drawing.Point(409, 103)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(46, 15)
        Me.Label198.TabIndex = 252
        Me.Label198.Text = "FINISH"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label135.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label135.Location = New System.Drawing.Point(710, 23)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(71, 15)
        Me.Label135.TabIndex = 247
        Me.Label135.Text = "CORE SIZE"
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label167.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label167.Location = New System.Drawing.Point(61, 177)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(75, 15)
        Me.Label167.TabIndex = 244
        Me.Label167.Text = "COMMENTS"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label58.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label58.Location = New System.Drawing.Point(574, 103)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(74, 15)
        Me.Label58.TabIndex = 240
        Me.Label58.Text = "CONDITION"
        '
        'Label227
        '
        Me.Label227.AutoSize = True
        Me.Label227.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label227.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.Label227.Location = New System.Drawing.Point(59, 3)
        Me.Label227.Name = "Label227"
        Me.Label227.Size = New System.Drawing.Size(113, 15)
        Me.Label227.TabIndex = 227
        Me.Label227.Text = "ROLL ATTRIBUTES"
        '
        'Label213
        '
        Me.Label213.AutoSize = True
        Me.Label213.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label213.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label213.Location = New System.Drawing.Point(526, 23)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(82, 15)
        Me.Label213.TabIndex = 211
        Me.Label213.Text = "ROLL-WIDTH"
        '
        'Label216
        '
        Me.Label216.AutoSize = True
        Me.Label216.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label216.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label216.Location = New System.Drawing.Point(60, 23)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(63, 15)
        Me.Label216.TabIndex = 208
        Me.Label216.Text = "BASIS-WT"
        '
        'Label214
        '
        Me.Label214.AutoSize = True
        Me.Label214.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label214.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label214.Location = New System.Drawing.Point(340, 23)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(67, 15)
        Me.Label214.TabIndex = 210
        Me.Label214.Text = "DIAMETER"
        '
        'Label215
        '
        Me.Label215.AutoSize = True
        Me.Label215.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label215.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label215.Location = New System.Drawing.Point(248, 23)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(58, 15)
        Me.Label215.TabIndex = 209
        Me.Label215.Text = "CALIPER"
        '
        'cmdChkPrint
        '
        Me.cmdChkPrint.BackColor = System.Drawing.Color.LightGray
        Me.cmdChkPrint.FlatAppearance.BorderSize = 0
        Me.cmdChkPrint.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdChkPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdChkPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChkPrint.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChkPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdChkPrint.Location = New System.Drawing.Point(936, 169)
        Me.cmdChkPrint.Name = "cmdChkPrint"
        Me.cmdChkPrint.Size = New System.Drawing.Size(195, 56)
        Me.cmdChkPrint.TabIndex = 247
        Me.cmdChkPrint.Text = "Print Label"
        Me.cmdChkPrint.UseVisualStyleBackColor = False
        '
        'pnlChkSheet
        '
        Me.pnlChkSheet.Controls.Add(Me.txtChkSheetCondition)
        Me.pnlChkSheet.Controls.Add(Me.txtChkSheetSize)
        Me.pnlChkSheet.Controls.Add(Me.Label203)
        Me.pnlChkSheet.Controls.Add(Me.txtChkSheetCount)
        Me.pnlChkSheet.Controls.Add(Me.txtChkMWeight)
        Me.pnlChkSheet.Controls.Add(Me.Label183)
        Me.pnlChkSheet.Controls.Add(Me.cboChkSheetSheetSize)
        Me.pnlChkSheet.Controls.Add(Me.Label236)
        Me.pnlChkSheet.Controls.Add(Me.cboChkSheetCondition)
        Me.pnlChkSheet.Controls.Add(Me.cboChkSheetSheetSizeUOM)
        Me.pnlChkSheet.Controls.Add(Me.Label235)
        Me.pnlChkSheet.Controls.Add(Me.txtChkSheetCaliper)
        Me.pnlChkSheet.Controls.Add(Me.Label234)
        Me.pnlChkSheet.Controls.Add(Me.cboChkSheetBWUOM)
        Me.pnlChkSheet.Controls.Add(Me.Label233)
        Me.pnlChkSheet.Controls.Add(Me.txtChkSheetBW)
        Me.pnlChkSheet.Controls.Add(Me.Label232)
        Me.pnlChkSheet.Enabled = False
        Me.pnlChkSheet.Location = New System.Drawing.Point(0, 180)
        Me.pnlChkSheet.Name = "pnlChkSheet"
        Me.pnlChkSheet.Size = New System.Drawing.Size(899, 99)
        Me.pnlChkSheet.TabIndex = 206
        '
        'Label203
        '
        Me.Label203.AutoSize = True
        Me.Label203.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label203.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label203.Location = New System.Drawing.Point(307, 23)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(50, 15)
        Me.Label203.TabIndex = 242
        Me.Label203.Text = "COUNT"
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label183.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label183.Location = New System.Drawing.Point(644, 24)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(67, 15)
        Me.Label183.TabIndex = 240
        Me.Label183.Text = "M-WEIGHT"
        '
        'Label236
        '
        Me.Label236.AutoSize = True
        Me.Label236.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label236.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label236.Location = New System.Drawing.Point(729, 24)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(74, 15)
        Me.Label236.TabIndex = 238
        Me.Label236.Text = "CONDITION"
        '
        'Label235
        '
        Me.Label235.AutoSize = True
        Me.Label235.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label235.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label235.Location = New System.Drawing.Point(385, 24)
        Me.Label235.Name = "Label235"
        Me.Label235.Size = New System.Drawing.Size(76, 15)
        Me.Label235.TabIndex = 236
        Me.Label235.Text = "SHEET SIZE"
        '
        'Label234
        '
        Me.Label234.AutoSize = True
        Me.Label234.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label234.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label234.Location = New System.Drawing.Point(233, 24)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(58, 15)
        Me.Label234.TabIndex = 233
        Me.Label234.Text = "CALIPER"
        '
        'Label233
        '
        Me.Label233.AutoSize = True
        Me.Label233.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label233.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label233.Location = New System.Drawing.Point(60, 24)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(63, 15)
        Me.Label233.TabIndex = 231
        Me.Label233.Text = "BASIS-WT"
        '
        'Label232
        '
        Me.Label232.AutoSize = True
        Me.Label232.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label232.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.Label232.Location = New System.Drawing.Point(59, 3)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(121, 15)
        Me.Label232.TabIndex = 228
        Me.Label232.Text = "SHEET ATTRIBUTES"
        '
        'pnlSession
        '
        Me.pnlSession.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSession.Controls.Add(Me.cmdSessionItems)
        Me.pnlSession.Controls.Add(Me.txtSessionQuantity)
        Me.pnlSession.Controls.Add(Me.txtSessionWeight)
        Me.pnlSession.Controls.Add(Me.Label191)
        Me.pnlSession.Controls.Add(Me.lblSessionQuantity)
        Me.pnlSession.Controls.Add(Me.txtSessionID)
        Me.pnlSession.Controls.Add(Me.Label79)
        Me.pnlSession.Location = New System.Drawing.Point(937, 237)
        Me.pnlSession.Name = "pnlSession"
        Me.pnlSession.Size = New System.Drawing.Size(195, 255)
        Me.pnlSession.TabIndex = 245
        '
        'cmdSessionItems
        '
        Me.cmdSessionItems.BackColor = System.Drawing.Color.LightGray
        Me.cmdSessionItems.FlatAppearance.BorderSize = 0
        Me.cmdSessionItems.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdSessionItems.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSessionItems.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSessionItems.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSessionItems.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSessionItems.Location = New System.Drawing.Point(10, 190)
        Me.cmdSessionItems.Name = "cmdSessionItems"
        Me.cmdSessionItems.Size = New System.Drawing.Size(166, 56)
        Me.cmdSessionItems.TabIndex = 246
        Me.cmdSessionItems.Text = "Session Items"
        Me.cmdSessionItems.UseVisualStyleBackColor = False
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label191.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label191.Location = New System.Drawing.Point(14, 67)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(54, 15)
        Me.Label191.TabIndex = 188
        Me.Label191.Text = "WEIGHT"
        '
        'lblSessionQuantity
        '
        Me.lblSessionQuantity.AutoSize = True
        Me.lblSessionQuantity.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblSessionQuantity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSessionQuantity.Location = New System.Drawing.Point(13, 123)
        Me.lblSessionQuantity.Name = "lblSessionQuantity"
        Me.lblSessionQuantity.Size = New System.Drawing.Size(50, 15)
        Me.lblSessionQuantity.TabIndex = 187
        Me.lblSessionQuantity.Text = "COUNT"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label79.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label79.Location = New System.Drawing.Point(14, 11)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(60, 15)
        Me.Label79.TabIndex = 185
        Me.Label79.Text = "SESSION"
        '
        'cmdChkCheck
        '
        Me.cmdChkCheck.BackColor = System.Drawing.Color.Transparent
        Me.cmdChkCheck.BackgroundImage = CType(resources.GetObject("cmdChkCheck.BackgroundImage"), System.Drawing.Image)
        Me.cmdChkCheck.Enabled = False
        Me.cmdChkCheck.FlatAppearance.BorderSize = 0
        Me.cmdChkCheck.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdChkCheck.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdChkCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChkCheck.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChkCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdChkCheck.Location = New System.Drawing.Point(834, 45)
        Me.cmdChkCheck.Name = "cmdChkCheck"
        Me.cmdChkCheck.Size = New System.Drawing.Size(52, 40)
        Me.cmdChkCheck.TabIndex = 187
        Me.cmdChkCheck.UseVisualStyleBackColor = False
        '
        'cmdChkClear
        '
        Me.cmdChkClear.BackColor = System.Drawing.Color.LightGray
        Me.cmdChkClear.FlatAppearance.BorderSize = 0
        Me.cmdChkClear.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdChkClear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdChkClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChkClear.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChkClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdChkClear.Location = New System.Drawing.Point(937, 101)
        Me.cmdChkClear.Name = "cmdChkClear"
        Me.cmdChkClear.Size = New System.Drawing.Size(195, 56)
        Me.cmdChkClear.TabIndex = 234
        Me.cmdChkClear.Text = "Clear"
        Me.cmdChkClear.UseVisualStyleBackColor = False
        '
        'lblChkComments
        '
        Me.lblChkComments.AutoSize = True
        Me.lblChkComments.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblChkComments.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblChkComments.Location = New System.Drawing.Point(59, 278)
        Me.lblChkComments.Name = "lblChkComments"
        Me.lblChkComments.Size = New System.Drawing.Size(75, 15)
        Me.lblChkComments.TabIndex = 237
        Me.lblChkComments.Text = "COMMENTS"
        '
        'Label220
        '
        Me.Label220.AutoSize = True
        Me.Label220.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label220.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label220.Location = New System.Drawing.Point(703, 28)
        Me.Label220.Name = "Label220"
        Me.Label220.Size = New System.Drawing.Size(113, 15)
        Me.Label220.TabIndex = 224
        Me.Label220.Text = "CHECK-LOCATION"
        '
        'Label219
        '
        Me.Label219.AutoSize = True
        Me.Label219.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label219.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label219.Location = New System.Drawing.Point(498, 28)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(99, 15)
        Me.Label219.TabIndex = 222
        Me.Label219.Text = "CHECK BATCH#"
        '
        'cmdChkSearch
        '
        Me.cmdChkSearch.BackColor = System.Drawing.Color.DimGray
        Me.cmdChkSearch.FlatAppearance.BorderSize = 0
        Me.cmdChkSearch.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdChkSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdChkSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChkSearch.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChkSearch.ForeColor = System.Drawing.Color.White
        Me.cmdChkSearch.Location = New System.Drawing.Point(338, 47)
        Me.cmdChkSearch.Name = "cmdChkSearch"
        Me.cmdChkSearch.Size = New System.Drawing.Size(97, 36)
        Me.cmdChkSearch.TabIndex = 184
        Me.cmdChkSearch.TabStop = False
        Me.cmdChkSearch.Text = "Search"
        Me.cmdChkSearch.UseVisualStyleBackColor = False
        '
        'Label218
        '
        Me.Label218.AutoSize = True
        Me.Label218.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label218.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label218.Location = New System.Drawing.Point(228, 28)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(50, 15)
        Me.Label218.TabIndex = 219
        Me.Label218.Text = "ITEM-ID"
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label217.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label217.Location = New System.Drawing.Point(59, 112)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(67, 15)
        Me.Label217.TabIndex = 217
        Me.Label217.Text = "PRODUCT"
        '
        'Label211
        '
        Me.Label211.AutoSize = True
        Me.Label211.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label211.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label211.Location = New System.Drawing.Point(801, 113)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(66, 15)
        Me.Label211.TabIndex = 213
        Me.Label211.Text = "LOCATION"
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label192.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label192.Location = New System.Drawing.Point(381, 113)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(75, 15)
        Me.Label192.TabIndex = 184
        Me.Label192.Text = "PACKAGING"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label193.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label193.Location = New System.Drawing.Point(616, 113)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(14, 15)
        Me.Label193.TabIndex = 185
        Me.Label193.Text = "#"
        '
        'cmdChkSave
        '
        Me.cmdChkSave.BackColor = System.Drawing.Color.LightGray
        Me.cmdChkSave.Enabled = False
        Me.cmdChkSave.FlatAppearance.BorderSize = 0
        Me.cmdChkSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdChkSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdChkSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChkSave.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChkSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdChkSave.Location = New System.Drawing.Point(938, 34)
        Me.cmdChkSave.Name = "cmdChkSave"
        Me.cmdChkSave.Size = New System.Drawing.Size(195, 56)
        Me.cmdChkSave.TabIndex = 208
        Me.cmdChkSave.Text = "Save"
        Me.cmdChkSave.UseVisualStyleBackColor = False
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label202.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label202.Location = New System.Drawing.Point(58, 28)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(56, 15)
        Me.Label202.TabIndex = 183
        Me.Label202.Text = "SERIAL#"
        '
        'lblChkNetWtUOM
        '
        Me.lblChkNetWtUOM.AutoSize = True
        Me.lblChkNetWtUOM.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblChkNetWtUOM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblChkNetWtUOM.Location = New System.Drawing.Point(670, 113)
        Me.lblChkNetWtUOM.Name = "lblChkNetWtUOM"
        Me.lblChkNetWtUOM.Size = New System.Drawing.Size(65, 15)
        Me.lblChkNetWtUOM.TabIndex = 187
        Me.lblChkNetWtUOM.Text = "NET (LBS)"
        '
        'PanelLogin
        '
        Me.PanelLogin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelLogin.BackgroundImage = CType(resources.GetObject("PanelLogin.BackgroundImage"), System.Drawing.Image)
        Me.PanelLogin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelLogin.Controls.Add(Me.PanelLoginFields)
        Me.PanelLogin.Location = New System.Drawing.Point(0, 2)
        Me.PanelLogin.Name = "PanelLogin"
        Me.PanelLogin.Size = New System.Drawing.Size(1167, 666)
        Me.PanelLogin.TabIndex = 40
        '
        'PanelLoginFields
        '
        Me.PanelLoginFields.Controls.Add(Me.txtPassword)
        Me.PanelLoginFields.Controls.Add(Me.PictureBox1)
        Me.PanelLoginFields.Controls.Add(Me.txtLogin)
        Me.PanelLoginFields.Controls.Add(Me.Label9)
        Me.PanelLoginFields.Controls.Add(Me.cmdCancel)
        Me.PanelLoginFields.Controls.Add(Me.Label8)
        Me.PanelLoginFields.Controls.Add(Me.cmdOK)
        Me.PanelLoginFields.Controls.Add(Me.lblVersion)
        Me.PanelLoginFields.Location = New System.Drawing.Point(374, 145)
        Me.PanelLoginFields.Name = "PanelLoginFields"
        Me.PanelLoginFields.Size = New System.Drawing.Size(392, 225)
        Me.PanelLoginFields.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(97, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(196, 78)
        Me.PictureBox1.TabIndex = 57
        Me.PictureBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.Label9.ForeColor = System.Drawing.Color.DimGray
        Me.Label9.Location = New System.Drawing.Point(85, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 19)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "User ID:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.LightGray
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(287, 181)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(94, 34)
        Me.cmdCancel.TabIndex = 105
        Me.cmdCancel.Text = "Exit"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.Label8.ForeColor = System.Drawing.Color.DimGray
        Me.Label8.Location = New System.Drawing.Point(196, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 19)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Password:"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.Color.LightGray
        Me.cmdOK.FlatAppearance.BorderSize = 0
        Me.cmdOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(188, 181)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(94, 34)
        Me.cmdOK.TabIndex = 104
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Segoe UI Light", 10.0!)
        Me.lblVersion.ForeColor = System.Drawing.Color.DimGray
        Me.lblVersion.Location = New System.Drawing.Point(11, 194)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(134, 19)
        Me.lblVersion.TabIndex = 12
        Me.lblVersion.Text = "Version 9.99 Jan 2006"
        '
        'imRcvItm
        '
        Me.imRcvItm.ImageStream = CType(resources.GetObject("imRcvItm.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imRcvItm.TransparentColor = System.Drawing.Color.Transparent
        Me.imRcvItm.Images.SetKeyName(0, "GreyFlagTrans.png")
        Me.imRcvItm.Images.SetKeyName(1, "RedFlagTrans.png")
        Me.imRcvItm.Images.SetKeyName(2, "GreyFlag.png")
        Me.imRcvItm.Images.SetKeyName(3, "RedFlag.png")
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "Transparent28x28.png")
        Me.ImageList2.Images.SetKeyName(1, "smallCheckNoBG.png")
        Me.ImageList2.Images.SetKeyName(2, "GreenCheck.png")
        Me.ImageList2.Images.SetKeyName(3, "smallCheck.png")
        '
        'cboPRItemCustomer
        '
        Me.cboPRItemCustomer.AllowShowFocusCues = True
        Me.cboPRItemCustomer.AutoCompleteMode = Global.System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPRItemCustomer.AutoSize = False
        Me.cboPRItemCustomer.DefaultItemsCountInDropDown = 8
        Me.cboPRItemCustomer.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPRItemCustomer.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPRItemCustomer.Location = New System.Drawing.Point(7, 27)
        Me.cboPRItemCustomer.Name = "cboPRItemCustomer"
        Me.cboPRItemCustomer.Size = New System.Drawing.Size(274, 40)
        Me.cboPRItemCustomer.TabIndex = 101
        Me.cboPRItemCustomer.ThemeName = "Windows8"
        '
        'cboPRItemLocation
        '
        Me.cboPRItemLocation.AllowShowFocusCues = True
        Me.cboPRItemLocation.AutoCompleteMode = Global.System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPRItemLocation.AutoSize = False
        Me.cboPRItemLocation.DefaultItemsCountInDropDown = 8
        Me.cboPRItemLocation.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPRItemLocation.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPRItemLocation.Location = New System.Drawing.Point(288, 27)
        Me.cboPRItemLocation.Name = "cboPRItemLocation"
        Me.cboPRItemLocation.Size = New System.Drawing.Size(274, 40)
        Me.cboPRItemLocation.TabIndex = 102
        Me.cboPRItemLocation.ThemeName = "Windows8"
        '
        'txtPRItemUnit
        '
        Me.txtPRItemUnit.AutoCompleteMode = "0"
        Me.txtPRItemUnit.AutoCompleteSource = "128"
        Me.txtPRItemUnit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemUnit.Location = New System.Drawing.Point(221, 135)
        Me.txtPRItemUnit.Multiline = False
        Me.txtPRItemUnit.Name = "txtPRItemUnit"
        Me.txtPRItemUnit.OSKNumpad = True
        Me.txtPRItemUnit.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemUnit.PlaceHolder = ""
        Me.txtPRItemUnit.ReadOnlyText = False
        Me.txtPRItemUnit.Size = New System.Drawing.Size(56, 40)
        Me.txtPRItemUnit.TabIndex = 2
        Me.txtPRItemUnit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboPRItemClass
        '
        Me.cboPRItemClass.AllowShowFocusCues = True
        Me.cboPRItemClass.AutoCompleteMode = Global.System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPRItemClass.AutoSize = False
        Me.cboPRItemClass.DefaultItemsCountInDropDown = 8
        Me.cboPRItemClass.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPRItemClass.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPRItemClass.Location = New System.Drawing.Point(217, 205)
        Me.cboPRItemClass.Name = "cboPRItemClass"
        Me.cboPRItemClass.Size = New System.Drawing.Size(174, 40)
        Me.cboPRItemClass.TabIndex = 4
        Me.cboPRItemClass.ThemeName = "Windows8"
        '
        'txtPRItemEquipWt
        '
        Me.txtPRItemEquipWt.AutoCompleteMode = "0"
        Me.txtPRItemEquipWt.AutoCompleteSource = "128"
        Me.txtPRItemEquipWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemEquipWt.Location = New System.Drawing.Point(448, 88)
        Me.txtPRItemEquipWt.Multiline = False
        Me.txtPRItemEquipWt.Name = "txtPRItemEquipWt"
        Me.txtPRItemEquipWt.OSKNumpad = True
        Me.txtPRItemEquipWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemEquipWt.PlaceHolder = ""
        Me.txtPRItemEquipWt.ReadOnlyText = False
        Me.txtPRItemEquipWt.Size = New System.Drawing.Size(56, 40)
        Me.txtPRItemEquipWt.TabIndex = 8
        Me.txtPRItemEquipWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPRItemEquipAdjWt
        '
        Me.txtPRItemEquipAdjWt.AutoCompleteMode = "0"
        Me.txtPRItemEquipAdjWt.AutoCompleteSource = "128"
        Me.txtPRItemEquipAdjWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemEquipAdjWt.Location = New System.Drawing.Point(574, 88)
        Me.txtPRItemEquipAdjWt.Multiline = False
        Me.txtPRItemEquipAdjWt.Name = "txtPRItemEquipAdjWt"
        Me.txtPRItemEquipAdjWt.OSKNumpad = True
        Me.txtPRItemEquipAdjWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemEquipAdjWt.PlaceHolder = ""
        Me.txtPRItemEquipAdjWt.ReadOnlyText = True
        Me.txtPRItemEquipAdjWt.Size = New System.Drawing.Size(56, 40)
        Me.txtPRItemEquipAdjWt.TabIndex = 141
        Me.txtPRItemEquipAdjWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPRItemWt
        '
        Me.txtPRItemWt.AutoCompleteMode = "0"
        Me.txtPRItemWt.AutoCompleteSource = "128"
        Me.txtPRItemWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemWt.Location = New System.Drawing.Point(295, 30)
        Me.txtPRItemWt.Multiline = False
        Me.txtPRItemWt.Name = "txtPRItemWt"
        Me.txtPRItemWt.OSKNumpad = True
        Me.txtPRItemWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemWt.PlaceHolder = ""
        Me.txtPRItemWt.ReadOnlyText = False
        Me.txtPRItemWt.Size = New System.Drawing.Size(91, 40)
        Me.txtPRItemWt.TabIndex = 5
        Me.txtPRItemWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPRItemAlloc
        '
        Me.txtPRItemAlloc.AutoCompleteMode = "0"
        Me.txtPRItemAlloc.AutoCompleteSource = "128"
        Me.txtPRItemAlloc.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemAlloc.Location = New System.Drawing.Point(297, 135)
        Me.txtPRItemAlloc.Multiline = False
        Me.txtPRItemAlloc.Name = "txtPRItemAlloc"
        Me.txtPRItemAlloc.OSKNumpad = True
        Me.txtPRItemAlloc.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemAlloc.PlaceHolder = ""
        Me.txtPRItemAlloc.ReadOnlyText = False
        Me.txtPRItemAlloc.Size = New System.Drawing.Size(77, 40)
        Me.txtPRItemAlloc.TabIndex = 6
        Me.txtPRItemAlloc.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPRItemEquipAdjWtTotal
        '
        Me.txtPRItemEquipAdjWtTotal.AutoCompleteMode = "0"
        Me.txtPRItemEquipAdjWtTotal.AutoCompleteSource = "128"
        Me.txtPRItemEquipAdjWtTotal.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemEquipAdjWtTotal.Font = New System.Drawing.Font("Segoe UI Light", 8.25!)
        Me.txtPRItemEquipAdjWtTotal.Location = New System.Drawing.Point(636, 30)
        Me.txtPRItemEquipAdjWtTotal.Multiline = False
        Me.txtPRItemEquipAdjWtTotal.Name = "txtPRItemEquipAdjWtTotal"
        Me.txtPRItemEquipAdjWtTotal.OSKNumpad = True
        Me.txtPRItemEquipAdjWtTotal.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemEquipAdjWtTotal.PlaceHolder = ""
        Me.txtPRItemEquipAdjWtTotal.ReadOnlyText = True
        Me.txtPRItemEquipAdjWtTotal.Size = New System.Drawing.Size(61, 40)
        Me.txtPRItemEquipAdjWtTotal.TabIndex = 170
        Me.txtPRItemEquipAdjWtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboPRItemEquip2
        '
        Me.cboPRItemEquip2.AllowShowFocusCues = True
        Me.cboPRItemEquip2.AutoCompleteMode = Global.System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPRItemEquip2.AutoSize = False
        Me.cboPRItemEquip2.DefaultItemsCountInDropDown = 8
        Me.cboPRItemEquip2.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPRItemEquip2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPRItemEquip2.Location = New System.Drawing.Point(448, 149)
        Me.cboPRItemEquip2.Name = "cboPRItemEquip2"
        Me.cboPRItemEquip2.Size = New System.Drawing.Size(182, 40)
        Me.cboPRItemEquip2.TabIndex = 10
        Me.cboPRItemEquip2.ThemeName = "Windows8"
        '
        'txtPRItemEquipAdjWt2
        '
        Me.txtPRItemEquipAdjWt2.AutoCompleteMode = "0"
        Me.txtPRItemEquipAdjWt2.AutoCompleteSource = "128"
        Me.txtPRItemEquipAdjWt2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemEquipAdjWt2.Location = New System.Drawing.Point(574, 205)
        Me.txtPRItemEquipAdjWt2.Multiline = False
        Me.txtPRItemEquipAdjWt2.Name = "txtPRItemEquipAdjWt2"
        Me.txtPRItemEquipAdjWt2.OSKNumpad = True
        Me.txtPRItemEquipAdjWt2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemEquipAdjWt2.PlaceHolder = ""
        Me.txtPRItemEquipAdjWt2.ReadOnlyText = True
        Me.txtPRItemEquipAdjWt2.Size = New System.Drawing.Size(56, 40)
        Me.txtPRItemEquipAdjWt2.TabIndex = 166
        Me.txtPRItemEquipAdjWt2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPRItemAltName
        '
        Me.txtPRItemAltName.AutoCompleteMode = "0"
        Me.txtPRItemAltName.AutoCompleteSource = "128"
        Me.txtPRItemAltName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemAltName.Location = New System.Drawing.Point(5, 205)
        Me.txtPRItemAltName.Multiline = False
        Me.txtPRItemAltName.Name = "txtPRItemAltName"
        Me.txtPRItemAltName.OSKNumpad = False
        Me.txtPRItemAltName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemAltName.PlaceHolder = ""
        Me.txtPRItemAltName.ReadOnlyText = False
        Me.txtPRItemAltName.Size = New System.Drawing.Size(207, 40)
        Me.txtPRItemAltName.TabIndex = 3
        Me.txtPRItemAltName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPRItemEquipUnit2
        '
        Me.txtPRItemEquipUnit2.AutoCompleteMode = "0"
        Me.txtPRItemEquipUnit2.AutoCompleteSource = "128"
        Me.txtPRItemEquipUnit2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemEquipUnit2.Location = New System.Drawing.Point(512, 205)
        Me.txtPRItemEquipUnit2.Multiline = False
        Me.txtPRItemEquipUnit2.Name = "txtPRItemEquipUnit2"
        Me.txtPRItemEquipUnit2.OSKNumpad = True
        Me.txtPRItemEquipUnit2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemEquipUnit2.PlaceHolder = ""
        Me.txtPRItemEquipUnit2.ReadOnlyText = False
        Me.txtPRItemEquipUnit2.Size = New System.Drawing.Size(56, 40)
        Me.txtPRItemEquipUnit2.TabIndex = 12
        Me.txtPRItemEquipUnit2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPRItemEquipWt2
        '
        Me.txtPRItemEquipWt2.AutoCompleteMode = "0"
        Me.txtPRItemEquipWt2.AutoCompleteSource = "128"
        Me.txtPRItemEquipWt2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemEquipWt2.Location = New System.Drawing.Point(448, 205)
        Me.txtPRItemEquipWt2.Multiline = False
        Me.txtPRItemEquipWt2.Name = "txtPRItemEquipWt2"
        Me.txtPRItemEquipWt2.OSKNumpad = True
        Me.txtPRItemEquipWt2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemEquipWt2.PlaceHolder = ""
        Me.txtPRItemEquipWt2.ReadOnlyText = False
        Me.txtPRItemEquipWt2.Size = New System.Drawing.Size(56, 40)
        Me.txtPRItemEquipWt2.TabIndex = 11
        Me.txtPRItemEquipWt2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPRItemUOM
        '
        Me.txtPRItemUOM.AutoCompleteMode = "0"
        Me.txtPRItemUOM.AutoCompleteSource = "128"
        Me.txtPRItemUOM.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemUOM.Location = New System.Drawing.Point(385, 30)
        Me.txtPRItemUOM.Multiline = False
        Me.txtPRItemUOM.Name = "txtPRItemUOM"
        Me.txtPRItemUOM.OSKNumpad = False
        Me.txtPRItemUOM.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemUOM.PlaceHolder = ""
        Me.txtPRItemUOM.ReadOnlyText = True
        Me.txtPRItemUOM.Size = New System.Drawing.Size(38, 40)
        Me.txtPRItemUOM.TabIndex = 134
        Me.txtPRItemUOM.Text = "LBS"
        Me.txtPRItemUOM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboPRItemEquip
        '
        Me.cboPRItemEquip.AllowShowFocusCues = True
        Me.cboPRItemEquip.AutoCompleteMode = Global.System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPRItemEquip.AutoSize = False
        Me.cboPRItemEquip.DefaultItemsCountInDropDown = 8
        Me.cboPRItemEquip.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPRItemEquip.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPRItemEquip.Location = New System.Drawing.Point(448, 30)
        Me.cboPRItemEquip.Name = "cboPRItemEquip"
        Me.cboPRItemEquip.Size = New System.Drawing.Size(182, 40)
        Me.cboPRItemEquip.TabIndex = 7
        Me.cboPRItemEquip.ThemeName = "Windows8"
        '
        'cboPRItemUnitType
        '
        Me.cboPRItemUnitType.AllowShowFocusCues = True
        Me.cboPRItemUnitType.AutoCompleteMode = Global.System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPRItemUnitType.AutoSize = False
        Me.cboPRItemUnitType.DefaultItemsCountInDropDown = 8
        Me.cboPRItemUnitType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPRItemUnitType.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPRItemUnitType.Location = New System.Drawing.Point(3, 135)
        Me.cboPRItemUnitType.Name = "cboPRItemUnitType"
        Me.cboPRItemUnitType.Size = New System.Drawing.Size(209, 40)
        Me.cboPRItemUnitType.TabIndex = 1
        Me.cboPRItemUnitType.ThemeName = "Windows8"
        '
        'cboPRItemGrade
        '
        Me.cboPRItemGrade.AllowShowFocusCues = True
        Me.cboPRItemGrade.AutoCompleteMode = Global.System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPRItemGrade.AutoSize = False
        Me.cboPRItemGrade.DefaultItemsCountInDropDown = 8
        Me.cboPRItemGrade.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPRItemGrade.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPRItemGrade.Location = New System.Drawing.Point(5, 30)
        Me.cboPRItemGrade.Name = "cboPRItemGrade"
        Me.cboPRItemGrade.Size = New System.Drawing.Size(274, 40)
        Me.cboPRItemGrade.TabIndex = 0
        Me.cboPRItemGrade.ThemeName = "Windows8"
        '
        'txtPRItemEquipUnit
        '
        Me.txtPRItemEquipUnit.AutoCompleteMode = "0"
        Me.txtPRItemEquipUnit.AutoCompleteSource = "128"
        Me.txtPRItemEquipUnit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPRItemEquipUnit.Location = New System.Drawing.Point(512, 88)
        Me.txtPRItemEquipUnit.Multiline = False
        Me.txtPRItemEquipUnit.Name = "txtPRItemEquipUnit"
        Me.txtPRItemEquipUnit.OSKNumpad = True
        Me.txtPRItemEquipUnit.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPRItemEquipUnit.PlaceHolder = ""
        Me.txtPRItemEquipUnit.ReadOnlyText = False

    End Sub

End Class
