Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddBulk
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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddBulk))
        Me.cmdOK = New eDockButton()
        Me.cmdCancel = New eDockButton()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtUnits = New eTextBox()
        Me.txtTarePer = New eTextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtQty = New eTextBox()
        Me.lblItemNet = New System.Windows.Forms.Label()
        Me.cboGrade = New tlDropDown()
        Me.cmdItemGrade = New System.Windows.Forms.Button()
        Me.cmdItemContract = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboUnitType = New tlDropDown()
        Me.cboPlasticsMelt = New tlDropDown()
        Me.cboColor = New tlDropDown()
        Me.cboFinish = New tlDropDown()
        Me.cboLCondition = New tlDropDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Windows8Theme1 = New Telerik.WinControls.Themes.Windows8Theme()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtComment = New eTextBox()
        Me.txtTotWt = New eTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.txtUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTarePer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUnitType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPlasticsMelt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLCondition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotWt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdOK.FlatAppearance.BorderSize = 0
        Me.cmdOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Segoe UI Light", 8.5!, System.Drawing.FontStyle.Bold)
        Me.cmdOK.Location = New System.Drawing.Point(351, 390)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(94, 34)
        Me.cmdOK.TabIndex = 65
        Me.cmdOK.Text = "Create"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI Light", 8.5!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.Location = New System.Drawing.Point(451, 390)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(94, 34)
        Me.cmdCancel.TabIndex = 70
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label43.ForeColor = System.Drawing.Color.DimGray
        Me.Label43.Location = New System.Drawing.Point(12, 85)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(75, 15)
        Me.Label43.TabIndex = 119
        Me.Label43.Text = "PACKAGING"
        '
        'txtUnits
        '
        Me.txtUnits.AutoSize = False
        Me.txtUnits.Font = New System.Drawing.Font("Arial", 16.0!)
        Me.txtUnits.Location = New System.Drawing.Point(202, 103)
        Me.txtUnits.Name = "txtUnits"
        Me.txtUnits.Size = New System.Drawing.Size(47, 40)
        Me.txtUnits.TabIndex = 20
        '
        'txtTarePer
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Me.txtTarePer.Appearance = Appearance3
        Me.txtTarePer.AutoSize = False
        Me.txtTarePer.BackColor = System.Drawing.Color.White
        Me.txtTarePer.Font = New System.Drawing.Font("Arial", 16.0!)
        Me.txtTarePer.Location = New System.Drawing.Point(255, 103)
        Me.txtTarePer.Name = "txtTarePer"
        Me.txtTarePer.Size = New System.Drawing.Size(104, 40)
        Me.txtTarePer.TabIndex = 25
        Me.txtTarePer.TabStop = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label38.ForeColor = System.Drawing.Color.DimGray
        Me.Label38.Location = New System.Drawing.Point(219, 87)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(14, 15)
        Me.Label38.TabIndex = 121
        Me.Label38.Text = "#"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label37.ForeColor = System.Drawing.Color.DimGray
        Me.Label37.Location = New System.Drawing.Point(252, 86)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(68, 15)
        Me.Label37.TabIndex = 122
        Me.Label37.Text = "UNIT-TARE"
        '
        'txtQty
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Me.txtQty.Appearance = Appearance4
        Me.txtQty.AutoSize = False
        Me.txtQty.BackColor = System.Drawing.SystemColors.Control
        Me.txtQty.Font = New System.Drawing.Font("Arial", 16.0!)
        Me.txtQty.Location = New System.Drawing.Point(455, 103)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.ReadOnly = True
        Me.txtQty.Size = New System.Drawing.Size(84, 40)
        Me.txtQty.TabIndex = 35
        Me.txtQty.TabStop = False
        '
        'lblItemNet
        '
        Me.lblItemNet.AutoSize = True
        Me.lblItemNet.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblItemNet.ForeColor = System.Drawing.Color.DimGray
        Me.lblItemNet.Location = New System.Drawing.Point(453, 86)
        Me.lblItemNet.Name = "lblItemNet"
        Me.lblItemNet.Size = New System.Drawing.Size(31, 15)
        Me.lblItemNet.TabIndex = 124
        Me.lblItemNet.Text = "NET"
        '
        'cboGrade
        '
        Me.cboGrade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboGrade.AutoSize = False
        Me.cboGrade.DefaultItemsCountInDropDown = 8
        Me.cboGrade.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboGrade.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboGrade.Location = New System.Drawing.Point(15, 27)
        Me.cboGrade.Name = "cboGrade"
        Me.cboGrade.Size = New System.Drawing.Size(332, 40)
        Me.cboGrade.TabIndex = 0
        Me.cboGrade.ThemeName = "Windows8"
        '
        'cmdItemGrade
        '
        Me.cmdItemGrade.BackColor = System.Drawing.Color.White
        Me.cmdItemGrade.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdItemGrade.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemGrade.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemGrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemGrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemGrade.Location = New System.Drawing.Point(446, 27)
        Me.cmdItemGrade.Name = "cmdItemGrade"
        Me.cmdItemGrade.Size = New System.Drawing.Size(94, 40)
        Me.cmdItemGrade.TabIndex = 10
        Me.cmdItemGrade.Text = "Grade"
        Me.cmdItemGrade.UseVisualStyleBackColor = False
        '
        'cmdItemContract
        '
        Me.cmdItemContract.BackColor = System.Drawing.Color.White
        Me.cmdItemContract.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdItemContract.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemContract.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemContract.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemContract.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemContract.Location = New System.Drawing.Point(353, 27)
        Me.cmdItemContract.Name = "cmdItemContract"
        Me.cmdItemContract.Size = New System.Drawing.Size(94, 40)
        Me.cmdItemContract.TabIndex = 5
        Me.cmdItemContract.Text = "Contract"
        Me.cmdItemContract.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 15)
        Me.Label2.TabIndex = 126
        Me.Label2.Text = "Product"
        '
        'cboUnitType
        '
        Me.cboUnitType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboUnitType.AutoSize = False
        Me.cboUnitType.DefaultItemsCountInDropDown = 8
        Me.cboUnitType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboUnitType.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboUnitType.Location = New System.Drawing.Point(15, 103)
        Me.cboUnitType.Name = "cboUnitType"
        Me.cboUnitType.Size = New System.Drawing.Size(181, 40)
        Me.cboUnitType.TabIndex = 15
        Me.cboUnitType.ThemeName = "Windows8"
        '
        'cboPlasticsMelt
        '
        Me.cboPlasticsMelt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPlasticsMelt.AutoSize = False
        Me.cboPlasticsMelt.DefaultItemsCountInDropDown = 8
        Me.cboPlasticsMelt.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboPlasticsMelt.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboPlasticsMelt.Location = New System.Drawing.Point(208, 241)
        Me.cboPlasticsMelt.Name = "cboPlasticsMelt"
        Me.cboPlasticsMelt.Size = New System.Drawing.Size(186, 40)
        Me.cboPlasticsMelt.TabIndex = 55
        Me.cboPlasticsMelt.ThemeName = "Windows8"
        '
        'cboColor
        '
        Me.cboColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboColor.AutoSize = False
        Me.cboColor.DefaultItemsCountInDropDown = 8
        Me.cboColor.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboColor.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboColor.Location = New System.Drawing.Point(15, 241)
        Me.cboColor.Name = "cboColor"
        Me.cboColor.Size = New System.Drawing.Size(186, 40)
        Me.cboColor.TabIndex = 50
        Me.cboColor.ThemeName = "Windows8"
        '
        'cboFinish
        '
        Me.cboFinish.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFinish.AutoSize = False
        Me.cboFinish.DefaultItemsCountInDropDown = 8
        Me.cboFinish.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboFinish.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboFinish.Location = New System.Drawing.Point(208, 174)
        Me.cboFinish.Name = "cboFinish"
        Me.cboFinish.Size = New System.Drawing.Size(186, 40)
        Me.cboFinish.TabIndex = 45
        Me.cboFinish.ThemeName = "Windows8"
        '
        'cboLCondition
        '
        Me.cboLCondition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLCondition.AutoSize = False
        Me.cboLCondition.DefaultItemsCountInDropDown = 8
        Me.cboLCondition.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboLCondition.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboLCondition.Location = New System.Drawing.Point(15, 174)
        Me.cboLCondition.Name = "cboLCondition"
        Me.cboLCondition.Size = New System.Drawing.Size(186, 40)
        Me.cboLCondition.TabIndex = 40
        Me.cboLCondition.ThemeName = "Windows8"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(12, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 15)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "GRADE/TYPE"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(205, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 15)
        Me.Label3.TabIndex = 138
        Me.Label3.Text = "FORM"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label4.ForeColor = System.Drawing.Color.DimGray
        Me.Label4.Location = New System.Drawing.Point(12, 225)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 15)
        Me.Label4.TabIndex = 139
        Me.Label4.Text = "COLOR"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(205, 225)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 15)
        Me.Label5.TabIndex = 140
        Me.Label5.Text = "MELT"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label6.ForeColor = System.Drawing.Color.DimGray
        Me.Label6.Location = New System.Drawing.Point(12, 291)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 15)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "COMMENTS"
        '
        'txtComment
        '
        Me.txtComment.Font = New System.Drawing.Font("Arial", 16.0!)
        Me.txtComment.Location = New System.Drawing.Point(12, 309)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(333, 115)
        Me.txtComment.TabIndex = 60
        '
        'txtTotWt
        '
        Me.txtTotWt.AutoSize = False
        Me.txtTotWt.Font = New System.Drawing.Font("Arial", 16.0!)
        Me.txtTotWt.Location = New System.Drawing.Point(365, 103)
        Me.txtTotWt.Name = "txtTotWt"
        Me.txtTotWt.Size = New System.Drawing.Size(84, 40)
        Me.txtTotWt.TabIndex = 30
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label7.ForeColor = System.Drawing.Color.DimGray
        Me.Label7.Location = New System.Drawing.Point(363, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 15)
        Me.Label7.TabIndex = 144
        Me.Label7.Text = "TOTAL"
        '
        'frmAddBulk
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(557, 434)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtTotWt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboPlasticsMelt)
        Me.Controls.Add(Me.cboColor)
        Me.Controls.Add(Me.cboFinish)
        Me.Controls.Add(Me.cboLCondition)
        Me.Controls.Add(Me.cboUnitType)
        Me.Controls.Add(Me.cboGrade)
        Me.Controls.Add(Me.cmdItemGrade)
        Me.Controls.Add(Me.cmdItemContract)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.lblItemNet)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.txtUnits)
        Me.Controls.Add(Me.txtTarePer)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAddBulk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Bulk"
        CType(Me.txtUnits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTarePer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUnitType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPlasticsMelt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFinish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLCondition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotWt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As eDockButton
    Friend WithEvents cmdCancel As eDockButton
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtUnits As eTextBox
    Friend WithEvents txtTarePer As eTextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtQty As eTextBox
    Friend WithEvents lblItemNet As System.Windows.Forms.Label
    Friend WithEvents cboGrade As tlDropDown
    Friend WithEvents cmdItemGrade As Button
    Friend WithEvents cmdItemContract As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents cboUnitType As tlDropDown
    Friend WithEvents cboPlasticsMelt As tlDropDown
    Friend WithEvents cboColor As tlDropDown
    Friend WithEvents cboFinish As tlDropDown
    Friend WithEvents cboLCondition As tlDropDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Windows8Theme1 As Telerik.WinControls.Themes.Windows8Theme
    Friend WithEvents Label6 As Label
    Friend WithEvents txtComment As eTextBox
    Friend WithEvents txtTotWt As eTextBox
    Friend WithEvents Label7 As Label

End Class
