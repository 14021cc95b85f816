Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        '
        'cboDiameterUOM
        '
        Me.cboDiameterUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboDiameterUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboDiameterUOM.Location = New System.Drawing.Point(371, 22)
        Me.cboDiameterUOM.Name = "cboDiameterUOM"
        Me.cboDiameterUOM.Size = New System.Drawing.Size(68, 40)
        Me.cboDiameterUOM.TabIndex = 16
        Me.cboDiameterUOM.ThemeName = "Windows8"
        '
        'cboBasisWtUOM
        '
        Me.cboBasisWtUOM.AllowShowFocusCues = True
        Me.cboBasisWtUOM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboBasisWtUOM.AutoSize = False
        Me.cboBasisWtUOM.DefaultItemsCountInDropDown = 8
        Me.cboBasisWtUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboBasisWtUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboBasisWtUOM.Location = New System.Drawing.Point(98, 22)
        Me.cboBasisWtUOM.Name = "cboBasisWtUOM"
        Me.cboBasisWtUOM.Size = New System.Drawing.Size(90, 40)
        Me.cboBasisWtUOM.TabIndex = 13
        Me.cboBasisWtUOM.ThemeName = "Windows8"
        '
        'cboInvClassRoll
        '
        Me.cboInvClassRoll.AllowShowFocusCues = True
        Me.cboInvClassRoll.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboInvClassRoll.AutoSize = False
        Me.cboInvClassRoll.DefaultItemsCountInDropDown = 8
        Me.cboInvClassRoll.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboInvClassRoll.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboInvClassRoll.Location = New System.Drawing.Point(666, 87)
        Me.cboInvClassRoll.Name = "cboInvClassRoll"
        Me.cboInvClassRoll.Size = New System.Drawing.Size(242, 40)
        Me.cboInvClassRoll.TabIndex = 100
        Me.cboInvClassRoll.ThemeName = "Windows8"
        '
        'cboColorRoll
        '
        Me.cboColorRoll.AllowShowFocusCues = True
        Me.cboColorRoll.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboColorRoll.AutoSize = False
        Me.cboColorRoll.DefaultItemsCountInDropDown = 8
        Me.cboColorRoll.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboColorRoll.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboColorRoll.Location = New System.Drawing.Point(25, 87)
        Me.cboColorRoll.Name = "cboColorRoll"
        Me.cboColorRoll.Size = New System.Drawing.Size(208, 40)
        Me.cboColorRoll.TabIndex = 23
        Me.cboColorRoll.ThemeName = "Windows8"
        '
        'txtLinearLen1
        '
        Me.txtLinearLen1.AutoCompleteMode = "0"
        Me.txtLinearLen1.AutoCompleteSource = "128"
        Me.txtLinearLen1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLinearLen1.Location = New System.Drawing.Point(757, 22)
        Me.txtLinearLen1.Multiline = False
        Me.txtLinearLen1.Name = "txtLinearLen1"
        Me.txtLinearLen1.OSKNumpad = True
        Me.txtLinearLen1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtLinearLen1.PlaceHolder = ""
        Me.txtLinearLen1.ReadOnlyText = False
        Me.txtLinearLen1.Size = New System.Drawing.Size(83, 40)
        Me.txtLinearLen1.TabIndex = 20
        Me.txtLinearLen1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCaliper
        '
        Me.txtCaliper.AutoCompleteMode = "0"
        Me.txtCaliper.AutoCompleteSource = "128"
        Me.txtCaliper.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCaliper.Location = New System.Drawing.Point(194, 22)
        Me.txtCaliper.Multiline = False
        Me.txtCaliper.Name = "txtCaliper"
        Me.txtCaliper.OSKNumpad = True
        Me.txtCaliper.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCaliper.PlaceHolder = ""
        Me.txtCaliper.ReadOnlyText = False
        Me.txtCaliper.Size = New System.Drawing.Size(83, 40)
        Me.txtCaliper.TabIndex = 14
        Me.txtCaliper.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBasisWt
        '
        Me.txtBasisWt.AutoCompleteMode = "0"
        Me.txtBasisWt.AutoCompleteSource = "128"
        Me.txtBasisWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBasisWt.Location = New System.Drawing.Point(25, 22)
        Me.txtBasisWt.Multiline = False
        Me.txtBasisWt.Name = "txtBasisWt"
        Me.txtBasisWt.OSKNumpad = True
        Me.txtBasisWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBasisWt.PlaceHolder = ""
        Me.txtBasisWt.ReadOnlyText = False
        Me.txtBasisWt.Size = New System.Drawing.Size(75, 40)
        Me.txtBasisWt.TabIndex = 12
        Me.txtBasisWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label46.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(620, 5)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(71, 15)
        Me.Label46.TabIndex = 171
        Me.Label46.Text = "CORE SIZE"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(760, 5)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(56, 15)
        Me.Label38.TabIndex = 170
        Me.Label38.Text = "LENGTH"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(28, 70)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(50, 15)
        Me.Label37.TabIndex = 169
        Me.Label37.Text = "COLOR"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(669, 70)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(46, 15)
        Me.Label34.TabIndex = 167
        Me.Label34.Text = "CLASS"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(450, 5)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(82, 15)
        Me.Label31.TabIndex = 166
        Me.Label31.Text = "ROLL-WIDTH"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(287, 5)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(67, 15)
        Me.Label30.TabIndex = 165
        Me.Label30.Text = "DIAMETER"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(197, 5)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(58, 15)
        Me.Label29.TabIndex = 164
        Me.Label29.Text = "CALIPER"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(31, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(63, 15)
        Me.Label17.TabIndex = 163
        Me.Label17.Text = "BASIS-WT"
        '
        'cboPlasticsMelt
        '
        Me.cboPlasticsMelt.AllowShowFocusCues = True
        Me.cboPlasticsMelt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPlasticsMelt.AutoSize = False
        Me.cboPlasticsMelt.DefaultItemsCountInDropDown = 8
        Me.cboPlasticsMelt.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPlasticsMelt.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPlasticsMelt.Location = New System.Drawing.Point(696, 22)
        Me.cboPlasticsMelt.Name = "cboPlasticsMelt"
        Me.cboPlasticsMelt.Size = New System.Drawing.Size(213, 40)
        Me.cboPlasticsMelt.TabIndex = 29
        Me.cboPlasticsMelt.ThemeName = "Windows8"
        '
        'cboColor
        '
        Me.cboColor.AllowShowFocusCues = True
        Me.cboColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboColor.AutoSize = False
        Me.cboColor.DefaultItemsCountInDropDown = 8
        Me.cboColor.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboColor.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboColor.Location = New System.Drawing.Point(480, 22)
        Me.cboColor.Name = "cboColor"
        Me.cboColor.Size = New System.Drawing.Size(201, 40)
        Me.cboColor.TabIndex = 28
        Me.cboColor.ThemeName = "Windows8"
        '
        'cboInvClass
        '
        Me.cboInvClass.AllowShowFocusCues = True
        Me.cboInvClass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboInvClass.AutoSize = False
        Me.cboInvClass.DefaultItemsCountInDropDown = 8
        Me.cboInvClass.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboInvClass.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboInvClass.Location = New System.Drawing.Point(25, 91)
        Me.cboInvClass.Name = "cboInvClass"
        Me.cboInvClass.Size = New System.Drawing.Size(215, 40)
        Me.cboInvClass.TabIndex = 30
        Me.cboInvClass.ThemeName = "Windows8"
        '
        'cboLCondition
        '
        Me.cboLCondition.AllowShowFocusCues = True
        Me.cboLCondition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLCondition.AutoSize = False
        Me.cboLCondition.DefaultItemsCountInDropDown = 8
        Me.cboLCondition.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboLCondition.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboLCondition.Location = New System.Drawing.Point(25, 22)
        Me.cboLCondition.Name = "cboLCondition"
        Me.cboLCondition.Size = New System.Drawing.Size(213, 40)
        Me.cboLCondition.TabIndex = 26
        Me.cboLCondition.ThemeName = "Windows8"
        '
        'cboFinish
        '
        Me.cboFinish.AllowShowFocusCues = True
        Me.cboFinish.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFinish.AutoSize = False
        Me.cboFinish.DefaultItemsCountInDropDown = 8
        Me.cboFinish.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboFinish.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboFinish.Location = New System.Drawing.Point(252, 22)
        Me.cboFinish.Name = "cboFinish"
        Me.cboFinish.Size = New System.Drawing.Size(215, 40)
        Me.cboFinish.TabIndex = 27
        Me.cboFinish.ThemeName = "Windows8"
        '
        'PanelRcvItemDefault
        '
        Me.PanelRcvItemDefault.Controls.Add(Me.Label169)
        Me.PanelRcvItemDefault.Controls.Add(Me.cboTruckScaleReceiving)
        Me.PanelRcvItemDefault.Controls.Add(Me.txtCommentDefault)
        Me.PanelRcvItemDefault.Controls.Add(Me.cboColorDefault)
        Me.PanelRcvItemDefault.Controls.Add(Me.Label142)
        Me.PanelRcvItemDefault.Controls.Add(Me.Label131)
        Me.PanelRcvItemDefault.Controls.Add(Me.cboConditionDefault)
        Me.PanelRcvItemDefault.Controls.Add(Me.Label72)
        Me.PanelRcvItemDefault.Controls.Add(Me.cboInvClassDefault)
        Me.PanelRcvItemDefault.Location = New System.Drawing.Point(0, 140)
        Me.PanelRcvItemDefault.Name = "PanelRcvItemDefault"
        Me.PanelRcvItemDefault.Size = New System.Drawing.Size(937, 140)
        Me.PanelRcvItemDefault.TabIndex = 176
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label169.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label169.Location = New System.Drawing.Point(28, 74)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(69, 15)
        Me.Label169.TabIndex = 191
        Me.Label169.Text = "Comments"
        '
        'cboTruckScaleReceiving
        '
        Me.cboTruckScaleReceiving.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTruckScaleReceiving.Location = New System.Drawing.Point(921, 92)
        Me.cboTruckScaleReceiving.Name = "cboTruckScaleReceiving"
        Me.cboTruckScaleReceiving.SelectedIndex = -1
        Me.cboTruckScaleReceiving.SelectedItem = Nothing
        Me.cboTruckScaleReceiving.Size = New System.Drawing.Size(131, 41)
        Me.cboTruckScaleReceiving.TabIndex = 159
        Me.cboTruckScaleReceiving.Value = ""
        Me.cboTruckScaleReceiving.Visible = False
        '
        'txtCommentDefault
        '
        Me.txtCommentDefault.AutoCompleteMode = "0"
        Me.txtCommentDefault.AutoCompleteSource = "128"
        Me.txtCommentDefault.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCommentDefault.Location = New System.Drawing.Point(25, 91)
        Me.txtCommentDefault.Multiline = False
        Me.txtCommentDefault.Name = "txtCommentDefault"
        Me.txtCommentDefault.OSKNumpad = False
        Me.txtCommentDefault.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCommentDefault.PlaceHolder = ""
        Me.txtCommentDefault.ReadOnlyText = False
        Me.txtCommentDefault.Size = New System.Drawing.Size(884, 40)
        Me.txtCommentDefault.TabIndex = 38
        Me.txtCommentDefault.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboColorDefault
        '
        Me.cboColorDefault.AllowShowFocusCues = True
        Me.cboColorDefault.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboColorDefault.AutoSize = False
        Me.cboColorDefault.DefaultItemsCountInDropDown = 8
        Me.cboColorDefault.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboColorDefault.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboColorDefault.Location = New System.Drawing.Point(626, 22)
        Me.cboColorDefault.Name = "cboColorDefault"
        Me.cboColorDefault.Size = New System.Drawing.Size(283, 40)
        Me.cboColorDefault.TabIndex = 37
        Me.cboColorDefault.ThemeName = "Windows8"
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label142.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label142.Location = New System.Drawing.Point(629, 5)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(50, 15)
        Me.Label142.TabIndex = 188
        Me.Label142.Text = "COLOR"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label131.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label131.Location = New System.Drawing.Point(319, 5)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(74, 15)
        Me.Label131.TabIndex = 187
        Me.Label131.Text = "CONDITION"
        '
        'cboConditionDefault
        '
        Me.cboConditionDefault.AllowShowFocusCues = True
        Me.cboConditionDefault.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboConditionDefault.AutoSize = False
        Me.cboConditionDefault.DefaultItemsCountInDropDown = 8
        Me.cboConditionDefault.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboConditionDefault.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboConditionDefault.Location = New System.Drawing.Point(316, 22)
        Me.cboConditionDefault.Name = "cboConditionDefault"
        Me.cboConditionDefault.Size = New System.Drawing.Size(301, 40)
        Me.cboConditionDefault.TabIndex = 36
        Me.cboConditionDefault.ThemeName = "Windows8"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label72.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label72.Location = New System.Drawing.Point(28, 5)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(46, 15)
        Me.Label72.TabIndex = 183
        Me.Label72.Text = "CLASS"
        '
        'cboInvClassDefault
        '
        Me.cboInvClassDefault.AllowShowFocusCues = True
        Me.cboInvClassDefault.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboInvClassDefault.AutoSize = False
        Me.cboInvClassDefault.DefaultItemsCountInDropDown = 8
        Me.cboInvClassDefault.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboInvClassDefault.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboInvClassDefault.Location = New System.Drawing.Point(25, 22)
        Me.cboInvClassDefault.Name = "cboInvClassDefault"
        Me.cboInvClassDefault.Size = New System.Drawing.Size(277, 40)
        Me.cboInvClassDefault.TabIndex = 33
        Me.cboInvClassDefault.ThemeName = "Windows8"
        '
        'txtItemGross
        '
        Me.txtItemGross.AutoCompleteMode = "0"
        Me.txtItemGross.AutoCompleteSource = "128"
        Me.txtItemGross.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtItemGross.Location = New System.Drawing.Point(394, 91)
        Me.txtItemGross.Multiline = False
        Me.txtItemGross.Name = "txtItemGross"
        Me.txtItemGross.OSKNumpad = True
        Me.txtItemGross.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtItemGross.PlaceHolder = ""
        Me.txtItemGross.ReadOnlyText = False
        Me.txtItemGross.Size = New System.Drawing.Size(90, 40)
        Me.txtItemGross.TabIndex = 5
        Me.txtItemGross.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtWhseLoc
        '
        Me.txtWhseLoc.AutoCompleteMode = "0"
        Me.txtWhseLoc.AutoCompleteSource = "128"
        Me.txtWhseLoc.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWhseLoc.Location = New System.Drawing.Point(718, 30)
        Me.txtWhseLoc.Multiline = False
        Me.txtWhseLoc.Name = "txtWhseLoc"
        Me.txtWhseLoc.OSKNumpad = False
        Me.txtWhseLoc.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWhseLoc.PlaceHolder = ""
        Me.txtWhseLoc.ReadOnlyText = False
        Me.txtWhseLoc.Size = New System.Drawing.Size(84, 40)
        Me.txtWhseLoc.TabIndex = 1
        Me.txtWhseLoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtTarePer
        '
        Me.txtTarePer.AutoCompleteMode = "0"
        Me.txtTarePer.AutoCompleteSource = "128"
        Me.txtTarePer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTarePer.Location = New System.Drawing.Point(306, 91)
        Me.txtTarePer.Multiline = False
        Me.txtTarePer.Name = "txtTarePer"
        Me.txtTarePer.OSKNumpad = True
        Me.txtTarePer.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtTarePer.PlaceHolder = ""
        Me.txtTarePer.ReadOnlyText = False
        Me.txtTarePer.Size = New System.Drawing.Size(73, 40)
        Me.txtTarePer.TabIndex = 4
        Me.txtTarePer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtComment
        '
        Me.txtComment.AutoCompleteMode = "0"
        Me.txtComment.AutoCompleteSource = "128"
        Me.txtComment.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtComment.Location = New System.Drawing.Point(25, 298)
        Me.txtComment.Multiline = False
        Me.txtComment.Name = "txtComment"
        Me.txtComment.OSKNumpad = False
        Me.txtComment.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtComment.PlaceHolder = ""
        Me.txtComment.ReadOnlyText = False
        Me.txtComment.Size = New System.Drawing.Size(884, 40)
        Me.txtComment.TabIndex = 600
        Me.txtComment.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboGrade
        '
        Me.cboGrade.AllowShowFocusCues = True
        Me.cboGrade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboGrade.AutoSize = False
        Me.cboGrade.DefaultItemsCountInDropDown = 8
        Me.cboGrade.DropDownMinSize = New System.Drawing.Size(750, 0)
        Me.cboGrade.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboGrade.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboGrade.Location = New System.Drawing.Point(25, 30)
        Me.cboGrade.Name = "cboGrade"
        Me.cboGrade.Size = New System.Drawing.Size(495, 40)
        Me.cboGrade.TabIndex = 0
        Me.cboGrade.ThemeName = "Windows8"
        '
        'txtQty
        '
        Me.txtQty.AutoCompleteMode = "0"
        Me.txtQty.AutoCompleteSource = "128"
        Me.txtQty.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQty.Location = New System.Drawing.Point(642, 93)
        Me.txtQty.Multiline = False
        Me.txtQty.Name = "txtQty"
        Me.txtQty.OSKNumpad = True
        Me.txtQty.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtQty.PlaceHolder = ""
        Me.txtQty.ReadOnlyText = True
        Me.txtQty.Size = New System.Drawing.Size(81, 40)
        Me.txtQty.TabIndex = 7
        Me.txtQty.TabStop = False
        Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtWt_Adj
        '
        Me.txtWt_Adj.AutoCompleteMode = "0"
        Me.txtWt_Adj.AutoCompleteSource = "128"
        Me.txtWt_Adj.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWt_Adj.Location = New System.Drawing.Point(563, 93)
        Me.txtWt_Adj.Multiline = False
        Me.txtWt_Adj.Name = "txtWt_Adj"
        Me.txtWt_Adj.OSKNumpad = True
        Me.txtWt_Adj.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWt_Adj.PlaceHolder = ""
        Me.txtWt_Adj.ReadOnlyText = True
        Me.txtWt_Adj.Size = New System.Drawing.Size(69, 40)
        Me.txtWt_Adj.TabIndex = 6
        Me.txtWt_Adj.TabStop = False
        Me.txtWt_Adj.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboUnitType
        '
        Me.cboUnitType.AllowShowFocusCues = True
        Me.cboUnitType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboUnitType.AutoSize = False
        Me.cboUnitType.DefaultItemsCountInDropDown = 8
        Me.cboUnitType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboUnitType.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboUnitType.Location = New System.Drawing.Point(25, 91)
        Me.cboUnitType.Name = "cboUnitType"
        Me.cboUnitType.Size = New System.Drawing.Size(220, 40)
        Me.cboUnitType.TabIndex = 2
        Me.cboUnitType.ThemeName = "Windows8"
        '
        'txtUnits
        '
        Me.txtUnits.AutoCompleteMode = "0"
        Me.txtUnits.AutoCompleteSource = "128"
        Me.txtUnits.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUnits.Location = New System.Drawing.Point(244, 91)
        Me.txtUnits.Multiline = False
        Me.txtUnits.Name = "txtUnits"
        Me.txtUnits.OSKNumpad = True
        Me.txtUnits.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUnits.PlaceHolder = ""
        Me.txtUnits.ReadOnlyText = False
        Me.txtUnits.Size = New System.Drawing.Size(57, 40)
        Me.txtUnits.TabIndex = 3
        Me.txtUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRollNo
        '
        Me.txtRollNo.AutoCompleteMode = "0"
        Me.txtRollNo.AutoCompleteSource = "128"
        Me.txtRollNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRollNo.Location = New System.Drawing.Point(735, 93)
        Me.txtRollNo.Multiline = False
        Me.txtRollNo.Name = "txtRollNo"
        Me.txtRollNo.OSKNumpad = True
        Me.txtRollNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtRollNo.PlaceHolder = ""
        Me.txtRollNo.ReadOnlyText = False
        Me.txtRollNo.Size = New System.Drawing.Size(174, 40)
        Me.txtRollNo.TabIndex = 8
        Me.txtRollNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkRollLen
        '
        Me.txtChkRollLen.AutoCompleteMode = "0"
        Me.txtChkRollLen.AutoCompleteSource = "128"
        Me.txtChkRollLen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollLen.Location = New System.Drawing.Point(58, 120)
        Me.txtChkRollLen.Multiline = False
        Me.txtChkRollLen.Name = "txtChkRollLen"
        Me.txtChkRollLen.OSKNumpad = True
        Me.txtChkRollLen.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollLen.PlaceHolder = ""
        Me.txtChkRollLen.ReadOnlyText = False
        Me.txtChkRollLen.Size = New System.Drawing.Size(98, 40)
        Me.txtChkRollLen.TabIndex = 260
        Me.txtChkRollLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkRollLenUOM
        '
        Me.cboChkRollLenUOM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollLenUOM.AutoSize = False
        Me.cboChkRollLenUOM.DefaultItemsCountInDropDown = 8
        Me.cboChkRollLenUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollLenUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollLenUOM.Location = New System.Drawing.Point(152, 120)
        Me.cboChkRollLenUOM.Name = "cboChkRollLenUOM"
        Me.cboChkRollLenUOM.Size = New System.Drawing.Size(83, 40)
        Me.cboChkRollLenUOM.TabIndex = 261
        Me.cboChkRollLenUOM.ThemeName = "Windows8"
        '
        'txtChkRollColor
        '
        Me.txtChkRollColor.AutoCompleteMode = "0"
        Me.txtChkRollColor.AutoCompleteSource = "128"
        Me.txtChkRollColor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollColor.Location = New System.Drawing.Point(244, 120)
        Me.txtChkRollColor.Multiline = False
        Me.txtChkRollColor.Name = "txtChkRollColor"
        Me.txtChkRollColor.OSKNumpad = True
        Me.txtChkRollColor.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollColor.PlaceHolder = ""
        Me.txtChkRollColor.ReadOnlyText = False
        Me.txtChkRollColor.Size = New System.Drawing.Size(114, 40)
        Me.txtChkRollColor.TabIndex = 256
        Me.txtChkRollColor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkRollColor
        '
        Me.cboChkRollColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollColor.AutoSize = False
        Me.cboChkRollColor.DefaultItemsCountInDropDown = 8
        Me.cboChkRollColor.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollColor.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollColor.Location = New System.Drawing.Point(245, 120)
        Me.cboChkRollColor.Name = "cboChkRollColor"
        Me.cboChkRollColor.Size = New System.Drawing.Size(153, 40)
        Me.cboChkRollColor.TabIndex = 257
        Me.cboChkRollColor.ThemeName = "Windows8"
        '
        'txtChkRollClass
        '
        Me.txtChkRollClass.AutoCompleteMode = "0"
        Me.txtChkRollClass.AutoCompleteSource = "128"
        Me.txtChkRollClass.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollClass.Location = New System.Drawing.Point(733, 120)
        Me.txtChkRollClass.Multiline = False
        Me.txtChkRollClass.Name = "txtChkRollClass"
        Me.txtChkRollClass.OSKNumpad = True
        Me.txtChkRollClass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollClass.PlaceHolder = ""
        Me.txtChkRollClass.ReadOnlyText = False
        Me.txtChkRollClass.Size = New System.Drawing.Size(112, 40)
        Me.txtChkRollClass.TabIndex = 253
        Me.txtChkRollClass.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkRollClass
        '
        Me.cboChkRollClass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollClass.AutoSize = False
        Me.cboChkRollClass.DefaultItemsCountInDropDown = 8
        Me.cboChkRollClass.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollClass.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollClass.Location = New System.Drawing.Point(734, 120)
        Me.cboChkRollClass.Name = "cboChkRollClass"
        Me.cboChkRollClass.Size = New System.Drawing.Size(151, 40)
        Me.cboChkRollClass.TabIndex = 254
        Me.cboChkRollClass.ThemeName = "Windows8"
        '
        'txtChkRollFinish
        '
        Me.txtChkRollFinish.AutoCompleteMode = "0"
        Me.txtChkRollFinish.AutoCompleteSource = "128"
        Me.txtChkRollFinish.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollFinish.Location = New System.Drawing.Point(406, 120)
        Me.txtChkRollFinish.Multiline = False
        Me.txtChkRollFinish.Name = "txtChkRollFinish"
        Me.txtChkRollFinish.OSKNumpad = True
        Me.txtChkRollFinish.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollFinish.PlaceHolder = ""
        Me.txtChkRollFinish.ReadOnlyText = False
        Me.txtChkRollFinish.Size = New System.Drawing.Size(116, 40)
        Me.txtChkRollFinish.TabIndex = 250
        Me.txtChkRollFinish.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkRollFinish
        '
        Me.cboChkRollFinish.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollFinish.AutoSize = False
        Me.cboChkRollFinish.DefaultItemsCountInDropDown = 8
        Me.cboChkRollFinish.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollFinish.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollFinish.Location = New System.Drawing.Point(407, 120)
        Me.cboChkRollFinish.Name = "cboChkRollFinish"
        Me.cboChkRollFinish.Size = New System.Drawing.Size(155, 40)
        Me.cboChkRollFinish.TabIndex = 251
        Me.cboChkRollFinish.ThemeName = "Windows8"
        '
        'txtChkRollCoreSize
        '
        Me.txtChkRollCoreSize.AutoCompleteMode = "0"
        Me.txtChkRollCoreSize.AutoCompleteSource = "128"
        Me.txtChkRollCoreSize.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollCoreSize.Location = New System.Drawing.Point(706, 40)
        Me.txtChkRollCoreSize.Multiline = False
        Me.txtChkRollCoreSize.Name = "txtChkRollCoreSize"
        Me.txtChkRollCoreSize.OSKNumpad = True
        Me.txtChkRollCoreSize.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollCoreSize.PlaceHolder = ""
        Me.txtChkRollCoreSize.ReadOnlyText = False
        Me.txtChkRollCoreSize.Size = New System.Drawing.Size(96, 40)
        Me.txtChkRollCoreSize.TabIndex = 248
        Me.txtChkRollCoreSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkRollCoreSizeUOM
        '
        Me.cboChkRollCoreSizeUOM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollCoreSizeUOM.AutoSize = False
        Me.cboChkRollCoreSizeUOM.DefaultItemsCountInDropDown = 8
        Me.cboChkRollCoreSizeUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollCoreSizeUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollCoreSizeUOM.Location = New System.Drawing.Point(801, 40)
        Me.cboChkRollCoreSizeUOM.Name = "cboChkRollCoreSizeUOM"
        Me.cboChkRollCoreSizeUOM.Size = New System.Drawing.Size(81, 40)
        Me.cboChkRollCoreSizeUOM.TabIndex = 249
        Me.cboChkRollCoreSizeUOM.ThemeName = "Windows8"
        '
        'txtChkRollComments
        '
        Me.txtChkRollComments.AutoCompleteMode = "0"
        Me.txtChkRollComments.AutoCompleteSource = "128"
        Me.txtChkRollComments.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollComments.Location = New System.Drawing.Point(58, 194)
        Me.txtChkRollComments.Multiline = False
        Me.txtChkRollComments.Name = "txtChkRollComments"
        Me.txtChkRollComments.OSKNumpad = False
        Me.txtChkRollComments.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollComments.PlaceHolder = ""
        Me.txtChkRollComments.ReadOnlyText = False
        Me.txtChkRollComments.Size = New System.Drawing.Size(828, 40)
        Me.txtChkRollComments.TabIndex = 243
        Me.txtChkRollComments.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkRollCondition
        '
        Me.txtChkRollCondition.AutoCompleteMode = "0"
        Me.txtChkRollCondition.AutoCompleteSource = "128"
        Me.txtChkRollCondition.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollCondition.Location = New System.Drawing.Point(571, 120)
        Me.txtChkRollCondition.Multiline = False
        Me.txtChkRollCondition.Name = "txtChkRollCondition"
        Me.txtChkRollCondition.OSKNumpad = True
        Me.txtChkRollCondition.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollCondition.PlaceHolder = ""
        Me.txtChkRollCondition.ReadOnlyText = False
        Me.txtChkRollCondition.Size = New System.Drawing.Size(115, 40)
        Me.txtChkRollCondition.TabIndex = 208
        Me.txtChkRollCondition.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkRollCondition
        '
        Me.cboChkRollCondition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollCondition.AutoSize = False
        Me.cboChkRollCondition.DefaultItemsCountInDropDown = 8
        Me.cboChkRollCondition.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollCondition.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollCondition.Location = New System.Drawing.Point(571, 120)
        Me.cboChkRollCondition.Name = "cboChkRollCondition"
        Me.cboChkRollCondition.Size = New System.Drawing.Size(154, 40)
        Me.cboChkRollCondition.TabIndex = 210
        Me.cboChkRollCondition.ThemeName = "Windows8"
        '
        'txtChkRollRW
        '
        Me.txtChkRollRW.AutoCompleteMode = "0"
        Me.txtChkRollRW.AutoCompleteSource = "128"
        Me.txtChkRollRW.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollRW.Location = New System.Drawing.Point(522, 40)
        Me.txtChkRollRW.Multiline = False
        Me.txtChkRollRW.Name = "txtChkRollRW"
        Me.txtChkRollRW.OSKNumpad = True
        Me.txtChkRollRW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollRW.PlaceHolder = ""
        Me.txtChkRollRW.ReadOnlyText = False
        Me.txtChkRollRW.Size = New System.Drawing.Size(96, 40)
        Me.txtChkRollRW.TabIndex = 204
        Me.txtChkRollRW.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkRollRWUOM
        '
        Me.cboChkRollRWUOM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollRWUOM.AutoSize = False
        Me.cboChkRollRWUOM.DefaultItemsCountInDropDown = 8
        Me.cboChkRollRWUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollRWUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollRWUOM.Location = New System.Drawing.Point(617, 40)
        Me.cboChkRollRWUOM.Name = "cboChkRollRWUOM"
        Me.cboChkRollRWUOM.Size = New System.Drawing.Size(81, 40)
        Me.cboChkRollRWUOM.TabIndex = 206
        Me.cboChkRollRWUOM.ThemeName = "Windows8"
        '
        'cboChkRollBWUOM
        '
        Me.cboChkRollBWUOM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollBWUOM.AutoSize = False
        Me.cboChkRollBWUOM.DefaultItemsCountInDropDown = 8
        Me.cboChkRollBWUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollBWUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollBWUOM.Location = New System.Drawing.Point(149, 40)
        Me.cboChkRollBWUOM.Name = "cboChkRollBWUOM"
        Me.cboChkRollBWUOM.Size = New System.Drawing.Size(88, 40)
        Me.cboChkRollBWUOM.TabIndex = 196
        Me.cboChkRollBWUOM.ThemeName = "Windows8"
        '
        'txtChkRollBW
        '
        Me.txtChkRollBW.AutoCompleteMode = "0"
        Me.txtChkRollBW.AutoCompleteSource = "128"
        Me.txtChkRollBW.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollBW.Location = New System.Drawing.Point(58, 40)
        Me.txtChkRollBW.Multiline = False
        Me.txtChkRollBW.Name = "txtChkRollBW"
        Me.txtChkRollBW.OSKNumpad = True
        Me.txtChkRollBW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollBW.PlaceHolder = ""
        Me.txtChkRollBW.ReadOnlyText = False
        Me.txtChkRollBW.Size = New System.Drawing.Size(96, 40)
        Me.txtChkRollBW.TabIndex = 194
        Me.txtChkRollBW.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkRollDiameterUOM
        '
        Me.cboChkRollDiameterUOM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkRollDiameterUOM.AutoSize = False
        Me.cboChkRollDiameterUOM.DefaultItemsCountInDropDown = 8
        Me.cboChkRollDiameterUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkRollDiameterUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkRollDiameterUOM.Location = New System.Drawing.Point(432, 40)
        Me.cboChkRollDiameterUOM.Name = "cboChkRollDiameterUOM"
        Me.cboChkRollDiameterUOM.Size = New System.Drawing.Size(81, 40)
        Me.cboChkRollDiameterUOM.TabIndex = 202
        Me.cboChkRollDiameterUOM.ThemeName = "Windows8"
        '
        'txtChkRollDiameter
        '
        Me.txtChkRollDiameter.AutoCompleteMode = "0"
        Me.txtChkRollDiameter.AutoCompleteSource = "128"
        Me.txtChkRollDiameter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollDiameter.Location = New System.Drawing.Point(337, 40)
        Me.txtChkRollDiameter.Multiline = False
        Me.txtChkRollDiameter.Name = "txtChkRollDiameter"
        Me.txtChkRollDiameter.OSKNumpad = True
        Me.txtChkRollDiameter.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollDiameter.PlaceHolder = ""
        Me.txtChkRollDiameter.ReadOnlyText = False
        Me.txtChkRollDiameter.Size = New System.Drawing.Size(96, 40)
        Me.txtChkRollDiameter.TabIndex = 200
        Me.txtChkRollDiameter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkRollCaliper
        '
        Me.txtChkRollCaliper.AutoCompleteMode = "0"
        Me.txtChkRollCaliper.AutoCompleteSource = "128"
        Me.txtChkRollCaliper.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkRollCaliper.Location = New System.Drawing.Point(245, 40)
        Me.txtChkRollCaliper.Multiline = False
        Me.txtChkRollCaliper.Name = "txtChkRollCaliper"
        Me.txtChkRollCaliper.OSKNumpad = True
        Me.txtChkRollCaliper.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkRollCaliper.PlaceHolder = ""
        Me.txtChkRollCaliper.ReadOnlyText = False
        Me.txtChkRollCaliper.Size = New System.Drawing.Size(83, 40)
        Me.txtChkRollCaliper.TabIndex = 198
        Me.txtChkRollCaliper.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkPrintDisabled
        '
        Me.txtChkPrintDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtChkPrintDisabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtChkPrintDisabled.ForeColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.txtChkPrintDisabled.Location = New System.Drawing.Point(936, 169)
        Me.txtChkPrintDisabled.Name = "txtChkPrintDisabled"
        Me.txtChkPrintDisabled.Size = New System.Drawing.Size(195, 56)
        Me.txtChkPrintDisabled.TabIndex = 236
        Me.txtChkPrintDisabled.Text = "Print Label"
        Me.txtChkPrintDisabled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtChkSheetCondition
        '
        Me.txtChkSheetCondition.AutoCompleteMode = "0"
        Me.txtChkSheetCondition.AutoCompleteSource = "128"
        Me.txtChkSheetCondition.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkSheetCondition.Location = New System.Drawing.Point(725, 41)
        Me.txtChkSheetCondition.Multiline = False
        Me.txtChkSheetCondition.Name = "txtChkSheetCondition"
        Me.txtChkSheetCondition.OSKNumpad = True
        Me.txtChkSheetCondition.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkSheetCondition.PlaceHolder = ""
        Me.txtChkSheetCondition.ReadOnlyText = False
        Me.txtChkSheetCondition.Size = New System.Drawing.Size(121, 40)
        Me.txtChkSheetCondition.TabIndex = 244
        Me.txtChkSheetCondition.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkSheetSize
        '
        Me.txtChkSheetSize.AutoCompleteMode = "0"
        Me.txtChkSheetSize.AutoCompleteSource = "128"
        Me.txtChkSheetSize.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkSheetSize.Location = New System.Drawing.Point(383, 41)
        Me.txtChkSheetSize.Multiline = False
        Me.txtChkSheetSize.Name = "txtChkSheetSize"
        Me.txtChkSheetSize.OSKNumpad = True
        Me.txtChkSheetSize.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkSheetSize.PlaceHolder = ""
        Me.txtChkSheetSize.ReadOnlyText = False
        Me.txtChkSheetSize.Size = New System.Drawing.Size(129, 40)
        Me.txtChkSheetSize.TabIndex = 243
        Me.txtChkSheetSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkSheetCount
        '
        Me.txtChkSheetCount.AutoCompleteMode = "0"
        Me.txtChkSheetCount.AutoCompleteSource = "128"
        Me.txtChkSheetCount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkSheetCount.Location = New System.Drawing.Point(306, 41)
        Me.txtChkSheetCount.Multiline = False
        Me.txtChkSheetCount.Name = "txtChkSheetCount"
        Me.txtChkSheetCount.OSKNumpad = True
        Me.txtChkSheetCount.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkSheetCount.PlaceHolder = ""
        Me.txtChkSheetCount.ReadOnlyText = False
        Me.txtChkSheetCount.Size = New System.Drawing.Size(71, 40)
        Me.txtChkSheetCount.TabIndex = 241
        Me.txtChkSheetCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkMWeight
        '
        Me.txtChkMWeight.AutoCompleteMode = "0"
        Me.txtChkMWeight.AutoCompleteSource = "128"
        Me.txtChkMWeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkMWeight.Location = New System.Drawing.Point(641, 41)
        Me.txtChkMWeight.Multiline = False
        Me.txtChkMWeight.Name = "txtChkMWeight"
        Me.txtChkMWeight.OSKNumpad = True
        Me.txtChkMWeight.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkMWeight.PlaceHolder = ""
        Me.txtChkMWeight.ReadOnlyText = False
        Me.txtChkMWeight.Size = New System.Drawing.Size(77, 40)
        Me.txtChkMWeight.TabIndex = 239
        Me.txtChkMWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkSheetSheetSize
        '
        Me.cboChkSheetSheetSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkSheetSheetSize.AutoSize = False
        Me.cboChkSheetSheetSize.DefaultItemsCountInDropDown = 8
        Me.cboChkSheetSheetSize.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkSheetSheetSize.Location = New System.Drawing.Point(383, 41)
        Me.cboChkSheetSheetSize.Name = "cboChkSheetSheetSize"
        Me.cboChkSheetSheetSize.Size = New System.Drawing.Size(168, 40)
        Me.cboChkSheetSheetSize.TabIndex = 195
        Me.cboChkSheetSheetSize.ThemeName = "Windows8"
        '
        'cboChkSheetCondition
        '
        Me.cboChkSheetCondition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkSheetCondition.AutoSize = False
        Me.cboChkSheetCondition.DefaultItemsCountInDropDown = 8
        Me.cboChkSheetCondition.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkSheetCondition.Location = New System.Drawing.Point(726, 41)
        Me.cboChkSheetCondition.Name = "cboChkSheetCondition"
        Me.cboChkSheetCondition.Size = New System.Drawing.Size(159, 40)
        Me.cboChkSheetCondition.TabIndex = 197
        Me.cboChkSheetCondition.ThemeName = "Windows8"
        '
        'cboChkSheetSheetSizeUOM
        '
        Me.cboChkSheetSheetSizeUOM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkSheetSheetSizeUOM.AutoSize = False
        Me.cboChkSheetSheetSizeUOM.DefaultItemsCountInDropDown = 8
        Me.cboChkSheetSheetSizeUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkSheetSheetSizeUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkSheetSheetSizeUOM.Location = New System.Drawing.Point(549, 41)
        Me.cboChkSheetSheetSizeUOM.Name = "cboChkSheetSheetSizeUOM"
        Me.cboChkSheetSheetSizeUOM.Size = New System.Drawing.Size(83, 40)
        Me.cboChkSheetSheetSizeUOM.TabIndex = 196
        Me.cboChkSheetSheetSizeUOM.ThemeName = "Windows8"
        '
        'txtChkSheetCaliper
        '
        Me.txtChkSheetCaliper.AutoCompleteMode = "0"
        Me.txtChkSheetCaliper.AutoCompleteSource = "128"
        Me.txtChkSheetCaliper.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkSheetCaliper.Location = New System.Drawing.Point(230, 41)
        Me.txtChkSheetCaliper.Multiline = False
        Me.txtChkSheetCaliper.Name = "txtChkSheetCaliper"
        Me.txtChkSheetCaliper.OSKNumpad = True
        Me.txtChkSheetCaliper.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkSheetCaliper.PlaceHolder = ""
        Me.txtChkSheetCaliper.ReadOnlyText = False
        Me.txtChkSheetCaliper.Size = New System.Drawing.Size(71, 40)
        Me.txtChkSheetCaliper.TabIndex = 194
        Me.txtChkSheetCaliper.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkSheetBWUOM
        '
        Me.cboChkSheetBWUOM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkSheetBWUOM.AutoSize = False
        Me.cboChkSheetBWUOM.DefaultItemsCountInDropDown = 8
        Me.cboChkSheetBWUOM.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkSheetBWUOM.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkSheetBWUOM.Location = New System.Drawing.Point(149, 41)
        Me.cboChkSheetBWUOM.Name = "cboChkSheetBWUOM"
        Me.cboChkSheetBWUOM.Size = New System.Drawing.Size(76, 40)
        Me.cboChkSheetBWUOM.TabIndex = 193
        Me.cboChkSheetBWUOM.ThemeName = "Windows8"
        '
        'txtChkSheetBW
        '
        Me.txtChkSheetBW.AutoCompleteMode = "0"
        Me.txtChkSheetBW.AutoCompleteSource = "128"
        Me.txtChkSheetBW.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkSheetBW.Location = New System.Drawing.Point(56, 41)
        Me.txtChkSheetBW.Multiline = False
        Me.txtChkSheetBW.Name = "txtChkSheetBW"
        Me.txtChkSheetBW.OSKNumpad = True
        Me.txtChkSheetBW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkSheetBW.PlaceHolder = ""
        Me.txtChkSheetBW.ReadOnlyText = False
        Me.txtChkSheetBW.Size = New System.Drawing.Size(94, 40)
        Me.txtChkSheetBW.TabIndex = 192
        Me.txtChkSheetBW.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkSaveDisabled
        '
        Me.txtChkSaveDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtChkSaveDisabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtChkSaveDisabled.ForeColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.txtChkSaveDisabled.Location = New System.Drawing.Point(938, 34)
        Me.txtChkSaveDisabled.Name = "txtChkSaveDisabled"
        Me.txtChkSaveDisabled.Size = New System.Drawing.Size(195, 56)
        Me.txtChkSaveDisabled.TabIndex = 232
        Me.txtChkSaveDisabled.Text = "Save"
        Me.txtChkSaveDisabled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSessionQuantity
        '
        Me.txtSessionQuantity.AutoCompleteMode = "0"
        Me.txtSessionQuantity.AutoCompleteSource = "128"
        Me.txtSessionQuantity.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSessionQuantity.Location = New System.Drawing.Point(11, 140)
        Me.txtSessionQuantity.Multiline = False
        Me.txtSessionQuantity.Name = "txtSessionQuantity"
        Me.txtSessionQuantity.OSKNumpad = True
        Me.txtSessionQuantity.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSessionQuantity.PlaceHolder = ""
        Me.txtSessionQuantity.ReadOnlyText = True
        Me.txtSessionQuantity.Size = New System.Drawing.Size(166, 34)
        Me.txtSessionQuantity.TabIndex = 244
        Me.txtSessionQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtSessionWeight
        '
        Me.txtSessionWeight.AutoCompleteMode = "0"
        Me.txtSessionWeight.AutoCompleteSource = "128"
        Me.txtSessionWeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSessionWeight.Location = New System.Drawing.Point(11, 84)
        Me.txtSessionWeight.Multiline = False
        Me.txtSessionWeight.Name = "txtSessionWeight"
        Me.txtSessionWeight.OSKNumpad = True
        Me.txtSessionWeight.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSessionWeight.PlaceHolder = ""
        Me.txtSessionWeight.ReadOnlyText = True
        Me.txtSessionWeight.Size = New System.Drawing.Size(166, 34)
        Me.txtSessionWeight.TabIndex = 242
        Me.txtSessionWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtSessionID
        '
        Me.txtSessionID.AutoCompleteMode = "0"
        Me.txtSessionID.AutoCompleteSource = "128"
        Me.txtSessionID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSessionID.Location = New System.Drawing.Point(11, 28)
        Me.txtSessionID.Multiline = False
        Me.txtSessionID.Name = "txtSessionID"
        Me.txtSessionID.OSKNumpad = True
        Me.txtSessionID.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSessionID.PlaceHolder = ""
        Me.txtSessionID.ReadOnlyText = False
        Me.txtSessionID.Size = New System.Drawing.Size(166, 34)
        Me.txtSessionID.TabIndex = 240
        Me.txtSessionID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'DbLabel1
        '
        Me.DbLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DbLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.DbLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.DbLabel1.Location = New System.Drawing.Point(200, 404)
        Me.DbLabel1.Name = "DbLabel1"
        Me.DbLabel1.Size = New System.Drawing.Size(77, 40)
        Me.DbLabel1.TabIndex = 244
        Me.DbLabel1.Text = "Search"
        Me.DbLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DbLabel1.Visible = False
        '
        'txtChkSearchDisabled
        '
        Me.txtChkSearchDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtChkSearchDisabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtChkSearchDisabled.ForeColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.txtChkSearchDisabled.Location = New System.Drawing.Point(338, 47)
        Me.txtChkSearchDisabled.Name = "txtChkSearchDisabled"
        Me.txtChkSearchDisabled.Size = New System.Drawing.Size(97, 36)
        Me.txtChkSearchDisabled.TabIndex = 184
        Me.txtChkSearchDisabled.Text = "Search"
        Me.txtChkSearchDisabled.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtChkSearchDisabled.Visible = False
        '
        'txtChkMode
        '
        Me.txtChkMode.AutoCompleteMode = "0"
        Me.txtChkMode.AutoCompleteSource = "128"
        Me.txtChkMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkMode.Location = New System.Drawing.Point(361, 392)
        Me.txtChkMode.Multiline = False
        Me.txtChkMode.Name = "txtChkMode"
        Me.txtChkMode.OSKNumpad = True
        Me.txtChkMode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkMode.PlaceHolder = ""
        Me.txtChkMode.ReadOnlyText = False
        Me.txtChkMode.Size = New System.Drawing.Size(98, 40)
        Me.txtChkMode.TabIndex = 239
        Me.txtChkMode.TabStop = False
        Me.txtChkMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtChkMode.Visible = False
        '
        'txtChkItemGross
        '
        Me.txtChkItemGross.AutoCompleteMode = "0"
        Me.txtChkItemGross.AutoCompleteSource = "128"
        Me.txtChkItemGross.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkItemGross.Location = New System.Drawing.Point(742, 392)
        Me.txtChkItemGross.Multiline = False
        Me.txtChkItemGross.Name = "txtChkItemGross"
        Me.txtChkItemGross.OSKNumpad = True
        Me.txtChkItemGross.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkItemGross.PlaceHolder = ""
        Me.txtChkItemGross.ReadOnlyText = False
        Me.txtChkItemGross.Size = New System.Drawing.Size(98, 40)
        Me.txtChkItemGross.TabIndex = 240
        Me.txtChkItemGross.TabStop = False
        Me.txtChkItemGross.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtChkItemGross.Visible = False
        '
        'txtChkWt_Adj
        '
        Me.txtChkWt_Adj.AutoCompleteMode = "0"
        Me.txtChkWt_Adj.AutoCompleteSource = "128"
        Me.txtChkWt_Adj.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkWt_Adj.Location = New System.Drawing.Point(622, 392)
        Me.txtChkWt_Adj.Multiline = False
        Me.txtChkWt_Adj.Name = "txtChkWt_Adj"
        Me.txtChkWt_Adj.OSKNumpad = True
        Me.txtChkWt_Adj.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkWt_Adj.PlaceHolder = ""
        Me.txtChkWt_Adj.ReadOnlyText = False
        Me.txtChkWt_Adj.Size = New System.Drawing.Size(98, 40)
        Me.txtChkWt_Adj.TabIndex = 239
        Me.txtChkWt_Adj.TabStop = False
        Me.txtChkWt_Adj.Text = "1"
        Me.txtChkWt_Adj.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtChkWt_Adj.Visible = False
        '
        'txtChkTarePer
        '
        Me.txtChkTarePer.AutoCompleteMode = "0"
        Me.txtChkTarePer.AutoCompleteSource = "128"
        Me.txtChkTarePer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkTarePer.Location = New System.Drawing.Point(499, 392)
        Me.txtChkTarePer.Multiline = False
        Me.txtChkTarePer.Name = "txtChkTarePer"
        Me.txtChkTarePer.OSKNumpad = True
        Me.txtChkTarePer.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkTarePer.PlaceHolder = ""
        Me.txtChkTarePer.ReadOnlyText = False
        Me.txtChkTarePer.Size = New System.Drawing.Size(98, 40)
        Me.txtChkTarePer.TabIndex = 238
        Me.txtChkTarePer.TabStop = False
        Me.txtChkTarePer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtChkTarePer.Visible = False
        '
        'txtChkComments
        '
        Me.txtChkComments.AutoCompleteMode = "0"
        Me.txtChkComments.AutoCompleteSource = "128"
        Me.txtChkComments.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkComments.Location = New System.Drawing.Point(56, 295)
        Me.txtChkComments.Multiline = False
        Me.txtChkComments.Name = "txtChkComments"
        Me.txtChkComments.OSKNumpad = False
        Me.txtChkComments.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkComments.PlaceHolder = ""
        Me.txtChkComments.ReadOnlyText = False
        Me.txtChkComments.Size = New System.Drawing.Size(830, 40)
        Me.txtChkComments.TabIndex = 207
        Me.txtChkComments.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtChkPJLoc
        '
        Me.txtChkPJLoc.AutoCompleteMode = "0"
        Me.txtChkPJLoc.AutoCompleteSource = "128"
        Me.txtChkPJLoc.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtChkPJLoc.Location = New System.Drawing.Point(704, 45)
        Me.txtChkPJLoc.Multiline = False
        Me.txtChkPJLoc.Name = "txtChkPJLoc"
        Me.txtChkPJLoc.OSKNumpad = True
        Me.txtChkPJLoc.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtChkPJLoc.PlaceHolder = ""
        Me.txtChkPJLoc.ReadOnlyText = True
        Me.txtChkPJLoc.Size = New System.Drawing.Size(108, 40)
        Me.txtChkPJLoc.TabIndex = 186
        Me.txtChkPJLoc.TabStop = False
        Me.txtChkPJLoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboChkPhysicalJob
        '
        Me.cboChkPhysicalJob.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboChkPhysicalJob.AutoSize = False
        Me.cboChkPhysicalJob.DefaultItemsCountInDropDown = 8
        Me.cboChkPhysicalJob.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboChkPhysicalJob.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboChkPhysicalJob.Location = New System.Drawing.Point(495, 45)
        Me.cboChkPhysicalJob.Name = "cboChkPhysicalJob"

    End Sub

End Class
