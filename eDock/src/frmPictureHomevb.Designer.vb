<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPictureHomevb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPictureHomevb))
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdTakePhoto = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.pbEnlarge = New System.Windows.Forms.PictureBox()
        Me.picItemCapture = New AForge.Controls.VideoSourcePlayer()
        Me.cmdPicCapture = New System.Windows.Forms.Button()
        Me.cmdPicCapClear = New System.Windows.Forms.Button()
        Me.cmdPicCapSave = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtTicketNo = New System.Windows.Forms.Label()
        CType(Me.pbEnlarge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdDelete.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.Location = New System.Drawing.Point(976, 122)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(140, 45)
        Me.cmdDelete.TabIndex = 160
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdTakePhoto
        '
        Me.cmdTakePhoto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTakePhoto.BackColor = System.Drawing.Color.White
        Me.cmdTakePhoto.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdTakePhoto.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdTakePhoto.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdTakePhoto.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdTakePhoto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTakePhoto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTakePhoto.Location = New System.Drawing.Point(976, 42)
        Me.cmdTakePhoto.Name = "cmdTakePhoto"
        Me.cmdTakePhoto.Size = New System.Drawing.Size(140, 45)
        Me.cmdTakePhoto.TabIndex = 165
        Me.cmdTakePhoto.Text = "New Photo"
        Me.cmdTakePhoto.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdExit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdExit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(976, 228)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(140, 45)
        Me.cmdExit.TabIndex = 167
        Me.cmdExit.Text = "Close"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(175, 175)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.Location = New System.Drawing.Point(25, 71)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(196, 640)
        Me.ListView1.TabIndex = 169
        Me.ListView1.TileSize = New System.Drawing.Size(1, 1)
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'pbEnlarge
        '
        Me.pbEnlarge.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEnlarge.Location = New System.Drawing.Point(276, 71)
        Me.pbEnlarge.Name = "pbEnlarge"
        Me.pbEnlarge.Size = New System.Drawing.Size(640, 640)
        Me.pbEnlarge.TabIndex = 170
        Me.pbEnlarge.TabStop = False
        '
        'picItemCapture
        '
        Me.picItemCapture.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picItemCapture.BorderColor = System.Drawing.Color.White
        Me.picItemCapture.Location = New System.Drawing.Point(276, 71)
        Me.picItemCapture.Name = "picItemCapture"
        Me.picItemCapture.Size = New System.Drawing.Size(640, 640)
        Me.picItemCapture.TabIndex = 116
        Me.picItemCapture.VideoSource = Nothing
        Me.picItemCapture.Visible = False
        '
        'cmdPicCapture
        '
        Me.cmdPicCapture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPicCapture.BackColor = System.Drawing.Color.White
        Me.cmdPicCapture.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdPicCapture.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdPicCapture.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPicCapture.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPicCapture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPicCapture.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPicCapture.Location = New System.Drawing.Point(976, 42)
        Me.cmdPicCapture.Name = "cmdPicCapture"
        Me.cmdPicCapture.Size = New System.Drawing.Size(140, 45)
        Me.cmdPicCapture.TabIndex = 171
        Me.cmdPicCapture.Text = "Capture"
        Me.cmdPicCapture.UseVisualStyleBackColor = False
        Me.cmdPicCapture.Visible = False
        '
        'cmdPicCapClear
        '
        Me.cmdPicCapClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPicCapClear.BackColor = System.Drawing.Color.White
        Me.cmdPicCapClear.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdPicCapClear.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdPicCapClear.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPicCapClear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPicCapClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPicCapClear.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPicCapClear.Location = New System.Drawing.Point(976, 173)
        Me.cmdPicCapClear.Name = "cmdPicCapClear"
        Me.cmdPicCapClear.Size = New System.Drawing.Size(140, 45)
        Me.cmdPicCapClear.TabIndex = 172
        Me.cmdPicCapClear.Text = "Clear"
        Me.cmdPicCapClear.UseVisualStyleBackColor = False
        Me.cmdPicCapClear.Visible = False
        '
        'cmdPicCapSave
        '
        Me.cmdPicCapSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPicCapSave.BackColor = System.Drawing.Color.White
        Me.cmdPicCapSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdPicCapSave.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdPicCapSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdPicCapSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdPicCapSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPicCapSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPicCapSave.Location = New System.Drawing.Point(976, 122)
        Me.cmdPicCapSave.Name = "cmdPicCapSave"
        Me.cmdPicCapSave.Size = New System.Drawing.Size(140, 45)
        Me.cmdPicCapSave.TabIndex = 173
        Me.cmdPicCapSave.Text = "Save"
        Me.cmdPicCapSave.UseVisualStyleBackColor = False
        Me.cmdPicCapSave.Visible = False
        '
        'Label56
        '
        Me.Label56.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.FromArgb(CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.Label56.Location = New System.Drawing.Point(33, 18)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(154, 38)
        Me.Label56.TabIndex = 175
        Me.Label56.Text = "Ticket No."
        '
        'txtTicketNo
        '
        Me.txtTicketNo.Font = New System.Drawing.Font("Calibri", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTicketNo.ForeColor = System.Drawing.Color.Black
        Me.txtTicketNo.Location = New System.Drawing.Point(193, 18)
        Me.txtTicketNo.Name = "txtTicketNo"
        Me.txtTicketNo.Size = New System.Drawing.Size(197, 32)
        Me.txtTicketNo.TabIndex = 174
        Me.txtTicketNo.Text = "txtTicketNo"
        '
        'frmPictureHomevb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1151, 733)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.txtTicketNo)
        Me.Controls.Add(Me.picItemCapture)
        Me.Controls.Add(Me.cmdPicCapture)
        Me.Controls.Add(Me.cmdPicCapClear)
        Me.Controls.Add(Me.cmdPicCapSave)
        Me.Controls.Add(Me.pbEnlarge)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdTakePhoto)
        Me.Controls.Add(Me.cmdDelete)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmPictureHomevb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EDOCK - PHOTO"
        CType(Me.pbEnlarge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdDelete As Button
    Friend WithEvents cmdTakePhoto As Button
    Friend WithEvents cmdExit As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ListView1 As ListView
    Friend WithEvents pbEnlarge As PictureBox
    Friend WithEvents picItemCapture As AForge.Controls.VideoSourcePlayer
    Friend WithEvents cmdPicCapture As Button
    Friend WithEvents cmdPicCapClear As Button
    Friend WithEvents cmdPicCapSave As Button
    Friend WithEvents Label56 As Label
    Friend WithEvents txtTicketNo As Label
End Class
