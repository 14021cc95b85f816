<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBalanceGrade
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label194 = New System.Windows.Forms.Label()
        Me.cmdContract = New System.Windows.Forms.Button()
        Me.cmdGrade = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAccount = New System.Windows.Forms.Label()
        Me.txtLocation = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblBalOrderNo = New System.Windows.Forms.Label()
        Me.cboLocation = New tlDropDown()
        Me.cboAccount = New tlDropDown()
        Me.cboItemPackaging = New tlDropDown()
        Me.txtUnits = New iTextBox()
        Me.cboItemEquip = New tlDropDown()
        Me.txtItemEquipUnit = New iTextBox()
        Me.txtItemNetWt = New iTextBox()
        Me.txtItemEquipAdjWt = New iTextBox()
        Me.txtItemEquipWt = New iTextBox()
        Me.cboGrade = New tlDropDown()
        Me.txtUOM = New iTextBox()
        Me.txtItemWt = New iTextBox()
        Me.ITextBox1 = New iTextBox()
        CType(Me.cboLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItemPackaging, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItemEquip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label194.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label194.Location = New System.Drawing.Point(28, 87)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(99, 18)
        Me.Label194.TabIndex = 157
        Me.Label194.Text = "Grade/Product"
        '
        'cmdContract
        '
        Me.cmdContract.BackColor = System.Drawing.Color.White
        Me.cmdContract.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdContract.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdContract.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdContract.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdContract.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContract.Location = New System.Drawing.Point(453, 108)
        Me.cmdContract.Name = "cmdContract"
        Me.cmdContract.Size = New System.Drawing.Size(94, 34)
        Me.cmdContract.TabIndex = 1
        Me.cmdContract.Text = "Contract"
        Me.cmdContract.UseVisualStyleBackColor = False
        '
        'cmdGrade
        '
        Me.cmdGrade.BackColor = System.Drawing.Color.White
        Me.cmdGrade.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdGrade.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdGrade.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdGrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrade.Location = New System.Drawing.Point(545, 108)
        Me.cmdGrade.Name = "cmdGrade"
        Me.cmdGrade.Size = New System.Drawing.Size(94, 34)
        Me.cmdGrade.TabIndex = 2
        Me.cmdGrade.Text = "Grade"
        Me.cmdGrade.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label1.Location = New System.Drawing.Point(27, 163)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 18)
        Me.Label1.TabIndex = 162
        Me.Label1.Text = "Balance Gross Weight"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.LightGray
        Me.cmdSave.FlatAppearance.BorderSize = 0
        Me.cmdSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(231, 389)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(94, 34)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.LightGray
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(331, 389)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(94, 34)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(45, 292)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 18)
        Me.Label2.TabIndex = 165
        Me.Label2.Text = "Equipment"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label3.Location = New System.Drawing.Point(239, 292)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 18)
        Me.Label3.TabIndex = 172
        Me.Label3.Text = "Equipment Wt"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(408, 292)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 18)
        Me.Label4.TabIndex = 173
        Me.Label4.Text = "Adj Wt"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(502, 292)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 18)
        Me.Label5.TabIndex = 174
        Me.Label5.Text = "Net Weight"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label6.Location = New System.Drawing.Point(358, 292)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 18)
        Me.Label6.TabIndex = 176
        Me.Label6.Text = "#"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label7.Location = New System.Drawing.Point(417, 163)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 18)
        Me.Label7.TabIndex = 179
        Me.Label7.Text = "#"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label8.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label8.Location = New System.Drawing.Point(212, 163)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 18)
        Me.Label8.TabIndex = 180
        Me.Label8.Text = "Packaging"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label9.Location = New System.Drawing.Point(45, 262)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(158, 18)
        Me.Label9.TabIndex = 182
        Me.Label9.Text = "Tare Weight Adjustment"
        '
        'txtAccount
        '
        Me.txtAccount.AutoSize = True
        Me.txtAccount.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.txtAccount.ForeColor = System.Drawing.SystemColors.Desktop
        Me.txtAccount.Location = New System.Drawing.Point(28, 14)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(58, 18)
        Me.txtAccount.TabIndex = 185
        Me.txtAccount.Text = "Account"
        '
        'txtLocation
        '
        Me.txtLocation.AutoSize = True
        Me.txtLocation.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.txtLocation.ForeColor = System.Drawing.SystemColors.Desktop
        Me.txtLocation.Location = New System.Drawing.Point(342, 14)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(59, 18)
        Me.txtLocation.TabIndex = 187
        Me.txtLocation.Text = "Location"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label10.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label10.Location = New System.Drawing.Point(511, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 18)
        Me.Label10.TabIndex = 188
        Me.Label10.Text = "Order No."
        '
        'lblBalOrderNo
        '
        Me.lblBalOrderNo.AutoSize = True
        Me.lblBalOrderNo.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblBalOrderNo.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblBalOrderNo.Location = New System.Drawing.Point(511, 188)
        Me.lblBalOrderNo.Name = "lblBalOrderNo"
        Me.lblBalOrderNo.Size = New System.Drawing.Size(0, 18)
        Me.lblBalOrderNo.TabIndex = 189
        '
        'cboLocation
        '
        Me.cboLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLocation.AutoSize = False
        Me.cboLocation.DefaultItemsCountInDropDown = 0
        Me.cboLocation.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboLocation.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboLocation.Location = New System.Drawing.Point(339, 35)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.Size = New System.Drawing.Size(300, 40)
        Me.cboLocation.TabIndex = 186
        Me.cboLocation.ThemeName = "Windows8"
        '
        'cboAccount
        '
        Me.cboAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboAccount.AutoSize = False
        Me.cboAccount.DefaultItemsCountInDropDown = 8
        Me.cboAccount.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboAccount.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboAccount.Location = New System.Drawing.Point(24, 35)
        Me.cboAccount.Name = "cboAccount"
        Me.cboAccount.Size = New System.Drawing.Size(300, 40)
        Me.cboAccount.TabIndex = 184
        Me.cboAccount.ThemeName = "Windows8"
        '
        'cboItemPackaging
        '
        Me.cboItemPackaging.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboItemPackaging.AutoSize = False
        Me.cboItemPackaging.DefaultItemsCountInDropDown = 8
        Me.cboItemPackaging.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboItemPackaging.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboItemPackaging.Location = New System.Drawing.Point(209, 183)
        Me.cboItemPackaging.Name = "cboItemPackaging"
        Me.cboItemPackaging.Size = New System.Drawing.Size(182, 40)
        Me.cboItemPackaging.TabIndex = 4
        Me.cboItemPackaging.ThemeName = "Windows8"
        '
        'txtUnits
        '
        Me.txtUnits.AutoCompleteMode = "0"
        Me.txtUnits.AutoCompleteSource = "128"
        Me.txtUnits.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUnits.Location = New System.Drawing.Point(390, 183)
        Me.txtUnits.Multiline = False
        Me.txtUnits.Name = "txtUnits"
        Me.txtUnits.OSKNumpad = True
        Me.txtUnits.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUnits.PlaceHolder = ""
        Me.txtUnits.ReadOnlyText = False
        Me.txtUnits.Size = New System.Drawing.Size(71, 40)
        Me.txtUnits.TabIndex = 5
        Me.txtUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboItemEquip
        '
        Me.cboItemEquip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboItemEquip.AutoSize = False
        Me.cboItemEquip.DefaultItemsCountInDropDown = 8
        Me.cboItemEquip.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboItemEquip.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboItemEquip.Location = New System.Drawing.Point(42, 312)
        Me.cboItemEquip.Name = "cboItemEquip"
        Me.cboItemEquip.Size = New System.Drawing.Size(176, 40)
        Me.cboItemEquip.TabIndex = 6
        Me.cboItemEquip.ThemeName = "Windows8"
        '
        'txtItemEquipUnit
        '
        Me.txtItemEquipUnit.AutoCompleteMode = "0"
        Me.txtItemEquipUnit.AutoCompleteSource = "128"
        Me.txtItemEquipUnit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtItemEquipUnit.Location = New System.Drawing.Point(337, 312)
        Me.txtItemEquipUnit.Multiline = False
        Me.txtItemEquipUnit.Name = "txtItemEquipUnit"
        Me.txtItemEquipUnit.OSKNumpad = True
        Me.txtItemEquipUnit.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtItemEquipUnit.PlaceHolder = ""
        Me.txtItemEquipUnit.ReadOnlyText = False
        Me.txtItemEquipUnit.Size = New System.Drawing.Size(56, 40)
        Me.txtItemEquipUnit.TabIndex = 8
        Me.txtItemEquipUnit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtItemNetWt
        '
        Me.txtItemNetWt.AutoCompleteMode = "0"
        Me.txtItemNetWt.AutoCompleteSource = "128"
        Me.txtItemNetWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtItemNetWt.Font = New System.Drawing.Font("Segoe UI Light", 8.25!)
        Me.txtItemNetWt.Location = New System.Drawing.Point(499, 312)
        Me.txtItemNetWt.Multiline = False
        Me.txtItemNetWt.Name = "txtItemNetWt"
        Me.txtItemNetWt.OSKNumpad = True
        Me.txtItemNetWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtItemNetWt.PlaceHolder = ""
        Me.txtItemNetWt.ReadOnlyText = True
        Me.txtItemNetWt.Size = New System.Drawing.Size(99, 40)
        Me.txtItemNetWt.TabIndex = 171
        Me.txtItemNetWt.TabStop = False
        Me.txtItemNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtItemEquipAdjWt
        '
        Me.txtItemEquipAdjWt.AutoCompleteMode = "0"
        Me.txtItemEquipAdjWt.AutoCompleteSource = "128"
        Me.txtItemEquipAdjWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtItemEquipAdjWt.Location = New System.Drawing.Point(405, 312)
        Me.txtItemEquipAdjWt.Multiline = False
        Me.txtItemEquipAdjWt.Name = "txtItemEquipAdjWt"
        Me.txtItemEquipAdjWt.OSKNumpad = True
        Me.txtItemEquipAdjWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtItemEquipAdjWt.PlaceHolder = ""
        Me.txtItemEquipAdjWt.ReadOnlyText = True
        Me.txtItemEquipAdjWt.Size = New System.Drawing.Size(80, 40)
        Me.txtItemEquipAdjWt.TabIndex = 170
        Me.txtItemEquipAdjWt.TabStop = False
        Me.txtItemEquipAdjWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtItemEquipWt
        '
        Me.txtItemEquipWt.AutoCompleteMode = "0"
        Me.txtItemEquipWt.AutoCompleteSource = "128"
        Me.txtItemEquipWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtItemEquipWt.Location = New System.Drawing.Point(235, 312)
        Me.txtItemEquipWt.Multiline = False
        Me.txtItemEquipWt.Name = "txtItemEquipWt"
        Me.txtItemEquipWt.OSKNumpad = True
        Me.txtItemEquipWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtItemEquipWt.PlaceHolder = ""
        Me.txtItemEquipWt.ReadOnlyText = False
        Me.txtItemEquipWt.Size = New System.Drawing.Size(103, 40)
        Me.txtItemEquipWt.TabIndex = 7
        Me.txtItemEquipWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboGrade
        '
        Me.cboGrade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboGrade.AutoSize = False
        Me.cboGrade.DefaultItemsCountInDropDown = 8
        Me.cboGrade.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboGrade.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboGrade.Location = New System.Drawing.Point(24, 108)
        Me.cboGrade.Name = "cboGrade"
        Me.cboGrade.Size = New System.Drawing.Size(414, 40)
        Me.cboGrade.TabIndex = 0
        Me.cboGrade.ThemeName = "Windows8"
        '
        'txtUOM
        '
        Me.txtUOM.AutoCompleteMode = "0"
        Me.txtUOM.AutoCompleteSource = "128"
        Me.txtUOM.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUOM.Location = New System.Drawing.Point(153, 183)
        Me.txtUOM.Multiline = False
        Me.txtUOM.Name = "txtUOM"
        Me.txtUOM.OSKNumpad = False
        Me.txtUOM.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUOM.PlaceHolder = ""
        Me.txtUOM.ReadOnlyText = True
        Me.txtUOM.Size = New System.Drawing.Size(38, 40)
        Me.txtUOM.TabIndex = 161
        Me.txtUOM.Text = "LBS"
        Me.txtUOM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtItemWt
        '
        Me.txtItemWt.AutoCompleteMode = "0"
        Me.txtItemWt.AutoCompleteSource = "128"
        Me.txtItemWt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtItemWt.Location = New System.Drawing.Point(24, 183)
        Me.txtItemWt.Multiline = False
        Me.txtItemWt.Name = "txtItemWt"
        Me.txtItemWt.OSKNumpad = True
        Me.txtItemWt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtItemWt.PlaceHolder = ""
        Me.txtItemWt.ReadOnlyText = False
        Me.txtItemWt.Size = New System.Drawing.Size(130, 40)
        Me.txtItemWt.TabIndex = 3
        Me.txtItemWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'ITextBox1
        '
        Me.ITextBox1.AutoCompleteMode = "0"
        Me.ITextBox1.AutoCompleteSource = "128"
        Me.ITextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ITextBox1.Font = New System.Drawing.Font("Segoe UI Light", 8.25!)
        Me.ITextBox1.Location = New System.Drawing.Point(24, 251)
        Me.ITextBox1.Multiline = False
        Me.ITextBox1.Name = "ITextBox1"
        Me.ITextBox1.OSKNumpad = True
        Me.ITextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ITextBox1.PlaceHolder = ""
        Me.ITextBox1.ReadOnlyText = True
        Me.ITextBox1.Size = New System.Drawing.Size(602, 124)
        Me.ITextBox1.TabIndex = 183
        Me.ITextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmBalanceGrade
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(663, 438)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblBalOrderNo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboLocation)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.cboAccount)
        Me.Controls.Add(Me.txtAccount)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cboItemPackaging)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtUnits)
        Me.Controls.Add(Me.cboItemEquip)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtItemEquipUnit)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtItemNetWt)
        Me.Controls.Add(Me.txtItemEquipAdjWt)
        Me.Controls.Add(Me.txtItemEquipWt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboGrade)
        Me.Controls.Add(Me.txtUOM)
        Me.Controls.Add(Me.Label194)
        Me.Controls.Add(Me.cmdContract)
        Me.Controls.Add(Me.cmdGrade)
        Me.Controls.Add(Me.txtItemWt)
        Me.Controls.Add(Me.ITextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmBalanceGrade"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Apply Balance Grade"
        CType(Me.cboLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItemPackaging, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItemEquip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGrade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboGrade As tlDropDown
    Friend WithEvents txtUOM As iTextBox
    Friend WithEvents Label194 As System.Windows.Forms.Label
    Friend WithEvents cmdContract As System.Windows.Forms.Button
    Friend WithEvents cmdGrade As System.Windows.Forms.Button
    Friend WithEvents txtItemWt As iTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtItemNetWt As iTextBox
    Friend WithEvents txtItemEquipAdjWt As iTextBox
    Friend WithEvents txtItemEquipWt As iTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtItemEquipUnit As iTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboItemEquip As tlDropDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtUnits As iTextBox
    Friend WithEvents cboItemPackaging As tlDropDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ITextBox1 As iTextBox
    Friend WithEvents cboAccount As tlDropDown
    Friend WithEvents txtAccount As System.Windows.Forms.Label
    Friend WithEvents cboLocation As tlDropDown
    Friend WithEvents txtLocation As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblBalOrderNo As System.Windows.Forms.Label
End Class
