<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvLkup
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvLkup))
        Me.cmdOK = New eDockButton()
        Me.cmdCancel = New eDockButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.imListview = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblWarehouse = New System.Windows.Forms.Label()
        Me.cmdItemGrade = New System.Windows.Forms.Button()
        Me.cmdItemContract = New System.Windows.Forms.Button()
        Me.cboGrade = New eDock.tlDropDown()
        Me.lvwItems = New eDock.tlListView()
        Me.cmdScanner = New System.Windows.Forms.Button()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.cmdClearAll = New System.Windows.Forms.Button()
        Me.cmdItemReserved = New System.Windows.Forms.Button()
        Me.cboSO = New eDock.tlDropDown()
        Me.txtScan = New System.Windows.Forms.TextBox()
        Me.cmdTypePaste = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUnitTotal = New System.Windows.Forms.Label()
        Me.txtWtTotal = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSelUnits = New System.Windows.Forms.Label()
        Me.txtSelWt = New System.Windows.Forms.Label()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvwItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdOK.FlatAppearance.BorderSize = 0
        Me.cmdOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Segoe UI Light", 8.5!, System.Drawing.FontStyle.Bold)
        Me.cmdOK.Location = New System.Drawing.Point(925, 495)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(94, 34)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI Light", 8.5!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.Location = New System.Drawing.Point(1025, 495)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(94, 34)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(323, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Choose one or more inventory lots to add to the shipment:"
        '
        'imListview
        '
        Me.imListview.ImageStream = CType(resources.GetObject("imListview.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imListview.TransparentColor = System.Drawing.Color.Transparent
        Me.imListview.Images.SetKeyName(0, "Transparent28x28.png")
        Me.imListview.Images.SetKeyName(1, "smallCheckNoBG.png")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(12, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Product"
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(15, 503)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(20, 19)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 66
        Me.PictureBox3.TabStop = False
        '
        'lblWarehouse
        '
        Me.lblWarehouse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblWarehouse.AutoSize = True
        Me.lblWarehouse.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblWarehouse.Location = New System.Drawing.Point(41, 504)
        Me.lblWarehouse.Name = "lblWarehouse"
        Me.lblWarehouse.Size = New System.Drawing.Size(63, 16)
        Me.lblWarehouse.TabIndex = 65
        Me.lblWarehouse.Text = "Location"
        '
        'cmdItemGrade
        '
        Me.cmdItemGrade.BackColor = System.Drawing.Color.White
        Me.cmdItemGrade.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdItemGrade.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemGrade.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemGrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemGrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemGrade.Location = New System.Drawing.Point(446, 56)
        Me.cmdItemGrade.Name = "cmdItemGrade"
        Me.cmdItemGrade.Size = New System.Drawing.Size(94, 40)
        Me.cmdItemGrade.TabIndex = 117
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
        Me.cmdItemContract.Location = New System.Drawing.Point(353, 56)
        Me.cmdItemContract.Name = "cmdItemContract"
        Me.cmdItemContract.Size = New System.Drawing.Size(94, 40)
        Me.cmdItemContract.TabIndex = 116
        Me.cmdItemContract.Text = "Contract"
        Me.cmdItemContract.UseVisualStyleBackColor = False
        '
        'cboGrade
        '
        Me.cboGrade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboGrade.AutoSize = False
        Me.cboGrade.DefaultItemsCountInDropDown = 8
        Me.cboGrade.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboGrade.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboGrade.Location = New System.Drawing.Point(15, 56)
        Me.cboGrade.Name = "cboGrade"
        Me.cboGrade.Size = New System.Drawing.Size(332, 40)
        Me.cboGrade.TabIndex = 0
        Me.cboGrade.ThemeName = "Windows8"
        '
        'lvwItems
        '
        Me.lvwItems.AllowEdit = False
        Me.lvwItems.AllowRemove = False
        Me.lvwItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lvwItems.EnableColumnSort = True
        Me.lvwItems.EnableKineticScrolling = True
        Me.lvwItems.Font = New System.Drawing.Font("Calibri Light", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwItems.ImageList = Me.imListview
        Me.lvwItems.ItemSize = New System.Drawing.Size(200, 50)
        Me.lvwItems.ItemSpacing = -1
        Me.lvwItems.Location = New System.Drawing.Point(15, 109)
        Me.lvwItems.Name = "lvwItems"
        Me.lvwItems.ShowCheckBoxes = True
        Me.lvwItems.ShowGridLines = True
        Me.lvwItems.Size = New System.Drawing.Size(1104, 380)
        Me.lvwItems.TabIndex = 118
        Me.lvwItems.Text = "TlListView1"
        Me.lvwItems.ThemeName = "Windows8"
        Me.lvwItems.ViewType = Telerik.WinControls.UI.ListViewType.DetailsView
        '
        'cmdScanner
        '
        Me.cmdScanner.BackColor = System.Drawing.Color.White
        Me.cmdScanner.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdScanner.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdScanner.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdScanner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdScanner.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdScanner.Location = New System.Drawing.Point(661, 56)
        Me.cmdScanner.Name = "cmdScanner"
        Me.cmdScanner.Size = New System.Drawing.Size(98, 40)
        Me.cmdScanner.TabIndex = 119
        Me.cmdScanner.Text = "Start Scanner "
        Me.cmdScanner.UseVisualStyleBackColor = False
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.BackColor = System.Drawing.Color.White
        Me.cmdSelectAll.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdSelectAll.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdSelectAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelectAll.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectAll.Location = New System.Drawing.Point(850, 56)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(94, 40)
        Me.cmdSelectAll.TabIndex = 120
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = False
        '
        'cmdClearAll
        '
        Me.cmdClearAll.BackColor = System.Drawing.Color.White
        Me.cmdClearAll.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdClearAll.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdClearAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdClearAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClearAll.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearAll.Location = New System.Drawing.Point(943, 56)
        Me.cmdClearAll.Name = "cmdClearAll"
        Me.cmdClearAll.Size = New System.Drawing.Size(94, 40)
        Me.cmdClearAll.TabIndex = 121
        Me.cmdClearAll.Text = "Clear All"
        Me.cmdClearAll.UseVisualStyleBackColor = False
        '
        'cmdItemReserved
        '
        Me.cmdItemReserved.BackColor = System.Drawing.Color.White
        Me.cmdItemReserved.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdItemReserved.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemReserved.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemReserved.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemReserved.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemReserved.Location = New System.Drawing.Point(536, 56)
        Me.cmdItemReserved.Name = "cmdItemReserved"
        Me.cmdItemReserved.Size = New System.Drawing.Size(94, 40)
        Me.cmdItemReserved.TabIndex = 122
        Me.cmdItemReserved.Text = "Reserved"
        Me.cmdItemReserved.UseVisualStyleBackColor = False
        '
        'cboSO
        '
        Me.cboSO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSO.AutoSize = False
        Me.cboSO.DefaultItemsCountInDropDown = 8
        Me.cboSO.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cboSO.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cboSO.Location = New System.Drawing.Point(15, 56)
        Me.cboSO.Name = "cboSO"
        Me.cboSO.Size = New System.Drawing.Size(332, 40)
        Me.cboSO.TabIndex = 123
        Me.cboSO.ThemeName = "Windows8"
        Me.cboSO.Visible = False
        '
        'txtScan
        '
        Me.txtScan.Location = New System.Drawing.Point(661, 67)
        Me.txtScan.Name = "txtScan"
        Me.txtScan.Size = New System.Drawing.Size(100, 20)
        Me.txtScan.TabIndex = 124
        '
        'cmdTypePaste
        '
        Me.cmdTypePaste.BackColor = System.Drawing.Color.White
        Me.cmdTypePaste.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdTypePaste.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdTypePaste.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdTypePaste.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTypePaste.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTypePaste.Location = New System.Drawing.Point(757, 56)
        Me.cmdTypePaste.Name = "cmdTypePaste"
        Me.cmdTypePaste.Size = New System.Drawing.Size(98, 40)
        Me.cmdTypePaste.TabIndex = 125
        Me.cmdTypePaste.Text = "Type/Paste"
        Me.cmdTypePaste.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(125, 506)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 126
        Me.Label3.Text = "Total Units: "
        '
        'txtUnitTotal
        '
        Me.txtUnitTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtUnitTotal.AutoSize = True
        Me.txtUnitTotal.Location = New System.Drawing.Point(184, 506)
        Me.txtUnitTotal.Name = "txtUnitTotal"
        Me.txtUnitTotal.Size = New System.Drawing.Size(0, 13)
        Me.txtUnitTotal.TabIndex = 127
        '
        'txtWtTotal
        '
        Me.txtWtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtWtTotal.AutoSize = True
        Me.txtWtTotal.Location = New System.Drawing.Point(312, 506)
        Me.txtWtTotal.Name = "txtWtTotal"
        Me.txtWtTotal.Size = New System.Drawing.Size(0, 13)
        Me.txtWtTotal.TabIndex = 129
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(240, 506)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "Total Weight: "
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(451, 506)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 13)
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "Total Units Selected: "
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(658, 506)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 13)
        Me.Label6.TabIndex = 131
        Me.Label6.Text = "Total Weight Selected: "
        '
        'txtSelUnits
        '
        Me.txtSelUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSelUnits.AutoSize = True
        Me.txtSelUnits.Location = New System.Drawing.Point(566, 506)
        Me.txtSelUnits.Name = "txtSelUnits"
        Me.txtSelUnits.Size = New System.Drawing.Size(13, 13)
        Me.txtSelUnits.TabIndex = 132
        Me.txtSelUnits.Text = "0"
        '
        'txtSelWt
        '
        Me.txtSelWt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSelWt.AutoSize = True
        Me.txtSelWt.Location = New System.Drawing.Point(783, 506)
        Me.txtSelWt.Name = "txtSelWt"
        Me.txtSelWt.Size = New System.Drawing.Size(13, 13)
        Me.txtSelWt.TabIndex = 133
        Me.txtSelWt.Text = "0"
        '
        'frmInvLkup
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1131, 537)
        Me.Controls.Add(Me.txtSelWt)
        Me.Controls.Add(Me.txtSelUnits)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtWtTotal)
        Me.Controls.Add(Me.txtUnitTotal)
        Me.Controls.Add(Me.cmdTypePaste)
        Me.Controls.Add(Me.cboSO)
        Me.Controls.Add(Me.cmdItemReserved)
        Me.Controls.Add(Me.cmdClearAll)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.lvwItems)
        Me.Controls.Add(Me.cboGrade)
        Me.Controls.Add(Me.cmdItemGrade)
        Me.Controls.Add(Me.cmdItemContract)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.lblWarehouse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdScanner)
        Me.Controls.Add(Me.txtScan)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmInvLkup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inventory Lookup"
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As eDockButton
    Friend WithEvents cmdCancel As eDockButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents imListview As ImageList
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents lblWarehouse As Label
    Friend WithEvents cmdItemGrade As Button
    Friend WithEvents cmdItemContract As Button
    Friend WithEvents cboGrade As tlDropDown
    Friend WithEvents lvwItems As tlListView
    Friend WithEvents cmdScanner As Button
    Friend WithEvents cmdSelectAll As Button
    Friend WithEvents cmdClearAll As Button
    Friend WithEvents cmdItemReserved As Button
    Friend WithEvents cboSO As tlDropDown
    Friend WithEvents txtScan As TextBox
    Friend WithEvents cmdTypePaste As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtUnitTotal As Label
    Friend WithEvents txtWtTotal As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtSelUnits As Label
    Friend WithEvents txtSelWt As Label
End Class
