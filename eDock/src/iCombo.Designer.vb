<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class iCombo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iCombo))
        Me.Panel = New System.Windows.Forms.Panel()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.PanelWhite = New System.Windows.Forms.Panel()
        Me.ComboBox = New eDock.eComboBox()
        Me.PanelSelected = New System.Windows.Forms.Panel()
        Me.imDropDown = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout
        '
        'Panel
        '
        Me.Panel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel.BackColor = System.Drawing.Color.White
        Me.Panel.Controls.Add(Me.PictureBox)
        Me.Panel.Controls.Add(Me.PanelWhite)
        Me.Panel.Controls.Add(Me.ComboBox)
        Me.Panel.Controls.Add(Me.PanelSelected)
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(332, 40)
        Me.Panel.TabIndex = 3
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.PictureBox.Image = CType(resources.GetObject("PictureBox.Image"),System.Drawing.Image)
        Me.PictureBox.ImageLocation = ""
        Me.PictureBox.Location = New System.Drawing.Point(303, 2)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(26, 36)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox.TabIndex = 3
        Me.PictureBox.TabStop = false
        '
        'PanelWhite
        '
        Me.PanelWhite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.PanelWhite.BackColor = System.Drawing.Color.White
        Me.PanelWhite.Location = New System.Drawing.Point(300, 3)
        Me.PanelWhite.Name = "PanelWhite"
        Me.PanelWhite.Size = New System.Drawing.Size(21, 33)
        Me.PanelWhite.TabIndex = 18
        '
        'ComboBox
        '
        Me.ComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.ComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox.Font = New System.Drawing.Font("Calibri", 12!)
        Me.ComboBox.FormattingEnabled = true
        Me.ComboBox.Location = New System.Drawing.Point(3, 7)
        Me.ComboBox.Name = "ComboBox"
        Me.ComboBox.Size = New System.Drawing.Size(324, 27)
        Me.ComboBox.TabIndex = 4
        '
        'PanelSelected
        '
        Me.PanelSelected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.PanelSelected.BackColor = System.Drawing.Color.White
        Me.PanelSelected.Location = New System.Drawing.Point(3, 4)
        Me.PanelSelected.Name = "PanelSelected"
        Me.PanelSelected.Size = New System.Drawing.Size(298, 32)
        Me.PanelSelected.TabIndex = 17
        '
        'imDropDown
        '
        Me.imDropDown.ImageStream = CType(resources.GetObject("imDropDown.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.imDropDown.TransparentColor = System.Drawing.Color.Transparent
        Me.imDropDown.Images.SetKeyName(0, "24x36DD.png")
        Me.imDropDown.Images.SetKeyName(1, "24x36DDMH.png")
        '
        'iCombo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Panel)
        Me.Name = "iCombo"
        Me.Size = New System.Drawing.Size(332, 40)
        Me.Panel.ResumeLayout(false)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents imDropDown As System.Windows.Forms.ImageList
    Friend WithEvents PanelSelected As System.Windows.Forms.Panel
    Friend WithEvents PanelWhite As System.Windows.Forms.Panel
    Friend WithEvents ComboBox As eDock.eComboBox

End Class
