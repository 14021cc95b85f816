<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMissingItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMissingItem))
        Me.Label234 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label217 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lnkDelete = New System.Windows.Forms.LinkLabel()
        Me.txtSessionID = New eDock.iTextBox()
        Me.cboUnitType = New eDock.tlDropDown()
        Me.txtUnits = New eDock.iTextBox()
        Me.cboGrade = New eDock.tlDropDown()
        Me.txtAttributes = New eDock.iTextBox()
        Me.txtWeight = New eDock.iTextBox()
        Me.txtSerialNo = New eDock.iTextBox()
        Me.txtLocation = New eDock.iTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.cboUnitType,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.cboGrade,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Label234
        '
        Me.Label234.AutoSize = true
        Me.Label234.Font = New System.Drawing.Font("Arial", 9!)
        Me.Label234.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Label234.Location = New System.Drawing.Point(24, 20)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(56, 15)
        Me.Label234.TabIndex = 235
        Me.Label234.Text = "SERIAL#"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Arial", 9!)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Label1.Location = New System.Drawing.Point(25, 237)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 15)
        Me.Label1.TabIndex = 237
        Me.Label1.Text = "WEIGHT (LBS)"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Arial", 9!)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Label2.Location = New System.Drawing.Point(24, 167)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 15)
        Me.Label2.TabIndex = 239
        Me.Label2.Text = "ATTRIBUTES"
        '
        'Label217
        '
        Me.Label217.AutoSize = true
        Me.Label217.Font = New System.Drawing.Font("Arial", 9!)
        Me.Label217.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Label217.Location = New System.Drawing.Point(24, 93)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(67, 15)
        Me.Label217.TabIndex = 241
        Me.Label217.Text = "PRODUCT"
        '
        'Label192
        '
        Me.Label192.AutoSize = true
        Me.Label192.Font = New System.Drawing.Font("Arial", 9!)
        Me.Label192.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Label192.Location = New System.Drawing.Point(350, 93)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(75, 15)
        Me.Label192.TabIndex = 242
        Me.Label192.Text = "PACKAGING"
        '
        'Label193
        '
        Me.Label193.AutoSize = true
        Me.Label193.Font = New System.Drawing.Font("Arial", 9!)
        Me.Label193.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Label193.Location = New System.Drawing.Point(570, 93)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(14, 15)
        Me.Label193.TabIndex = 243
        Me.Label193.Text = "#"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdSave.Location = New System.Drawing.Point(468, 333)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(140, 45)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = false
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Arial", 9!)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Label3.Location = New System.Drawing.Point(180, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 250
        Me.Label3.Text = "SESSION ID"
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = true
        Me.lnkDelete.LinkColor = System.Drawing.Color.FromArgb(CType(CType(90,Byte),Integer), CType(CType(90,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.lnkDelete.Location = New System.Drawing.Point(24, 349)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(122, 13)
        Me.lnkDelete.TabIndex = 252
        Me.lnkDelete.Text = "Delete This Missing Item"
        '
        'txtSessionID
        '
        Me.txtSessionID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSessionID.Location = New System.Drawing.Point(177, 37)
        Me.txtSessionID.Multiline = false
        Me.txtSessionID.Name = "txtSessionID"
        Me.txtSessionID.OSKNumpad = true
        Me.txtSessionID.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSessionID.PlaceHolder = ""
        Me.txtSessionID.ReadOnlyText = true
        Me.txtSessionID.Size = New System.Drawing.Size(118, 40)
        Me.txtSessionID.TabIndex = 7
        Me.txtSessionID.TabStop = false
        Me.txtSessionID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboUnitType
        '
        Me.cboUnitType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboUnitType.AutoSize = false
        Me.cboUnitType.DefaultItemsCountInDropDown = 8
        Me.cboUnitType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboUnitType.Font = New System.Drawing.Font("Segoe UI", 12!)
        Me.cboUnitType.Location = New System.Drawing.Point(347, 110)
        Me.cboUnitType.Name = "cboUnitType"
        Me.cboUnitType.Size = New System.Drawing.Size(205, 40)
        Me.cboUnitType.TabIndex = 2
        Me.cboUnitType.ThemeName = "Windows8"
        '
        'txtUnits
        '
        Me.txtUnits.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUnits.Location = New System.Drawing.Point(551, 110)
        Me.txtUnits.Multiline = false
        Me.txtUnits.Name = "txtUnits"
        Me.txtUnits.OSKNumpad = true
        Me.txtUnits.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUnits.PlaceHolder = ""
        Me.txtUnits.ReadOnlyText = false
        Me.txtUnits.Size = New System.Drawing.Size(57, 40)
        Me.txtUnits.TabIndex = 3
        Me.txtUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboGrade
        '
        Me.cboGrade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboGrade.AutoSize = false
        Me.cboGrade.DefaultItemsCountInDropDown = 8
        Me.cboGrade.DropDownMinSize = New System.Drawing.Size(750, 0)
        Me.cboGrade.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboGrade.Font = New System.Drawing.Font("Segoe UI", 12!)
        Me.cboGrade.Location = New System.Drawing.Point(21, 110)
        Me.cboGrade.Name = "cboGrade"
        Me.cboGrade.Size = New System.Drawing.Size(308, 40)
        Me.cboGrade.TabIndex = 1
        Me.cboGrade.ThemeName = "Windows8"
        '
        'txtAttributes
        '
        Me.txtAttributes.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAttributes.Location = New System.Drawing.Point(21, 184)
        Me.txtAttributes.Multiline = false
        Me.txtAttributes.Name = "txtAttributes"
        Me.txtAttributes.OSKNumpad = true
        Me.txtAttributes.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAttributes.PlaceHolder = ""
        Me.txtAttributes.ReadOnlyText = false
        Me.txtAttributes.Size = New System.Drawing.Size(587, 40)
        Me.txtAttributes.TabIndex = 4
        Me.txtAttributes.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtWeight
        '
        Me.txtWeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight.Location = New System.Drawing.Point(21, 254)
        Me.txtWeight.Multiline = false
        Me.txtWeight.Name = "txtWeight"
        Me.txtWeight.OSKNumpad = true
        Me.txtWeight.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight.PlaceHolder = ""
        Me.txtWeight.ReadOnlyText = false
        Me.txtWeight.Size = New System.Drawing.Size(117, 40)
        Me.txtWeight.TabIndex = 5
        Me.txtWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtSerialNo
        '
        Me.txtSerialNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSerialNo.Location = New System.Drawing.Point(21, 37)
        Me.txtSerialNo.Multiline = false
        Me.txtSerialNo.Name = "txtSerialNo"
        Me.txtSerialNo.OSKNumpad = true
        Me.txtSerialNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSerialNo.PlaceHolder = ""
        Me.txtSerialNo.ReadOnlyText = true
        Me.txtSerialNo.Size = New System.Drawing.Size(137, 40)
        Me.txtSerialNo.TabIndex = 1
        Me.txtSerialNo.TabStop = false
        Me.txtSerialNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtLocation
        '
        Me.txtLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLocation.Location = New System.Drawing.Point(160, 254)
        Me.txtLocation.Multiline = false
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.OSKNumpad = true
        Me.txtLocation.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtLocation.PlaceHolder = ""
        Me.txtLocation.ReadOnlyText = false
        Me.txtLocation.Size = New System.Drawing.Size(117, 40)
        Me.txtLocation.TabIndex = 6
        Me.txtLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Font = New System.Drawing.Font("Arial", 9!)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.Label4.Location = New System.Drawing.Point(164, 237)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 15)
        Me.Label4.TabIndex = 254
        Me.Label4.Text = "LOCATION"
        '
        'frmMissingItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 400)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lnkDelete)
        Me.Controls.Add(Me.txtSessionID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Label192)
        Me.Controls.Add(Me.Label193)
        Me.Controls.Add(Me.cboUnitType)
        Me.Controls.Add(Me.txtUnits)
        Me.Controls.Add(Me.Label217)
        Me.Controls.Add(Me.cboGrade)
        Me.Controls.Add(Me.txtAttributes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtWeight)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSerialNo)
        Me.Controls.Add(Me.Label234)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmMissingItem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Missing Items"
        Me.TopMost = true
        CType(Me.cboUnitType,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboGrade,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents txtSerialNo As eDock.iTextBox
    Friend WithEvents Label234 As System.Windows.Forms.Label
    Friend WithEvents txtWeight As eDock.iTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAttributes As eDock.iTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label217 As System.Windows.Forms.Label
    Friend WithEvents cboGrade As eDock.tlDropDown
    Friend WithEvents Label192 As System.Windows.Forms.Label
    Friend WithEvents Label193 As System.Windows.Forms.Label
    Friend WithEvents cboUnitType As eDock.tlDropDown
    Friend WithEvents txtUnits As eDock.iTextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtSessionID As eDock.iTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lnkDelete As System.Windows.Forms.LinkLabel
    Friend WithEvents txtLocation As eDock.iTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
