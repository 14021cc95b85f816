<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class iDatePicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iDatePicker))
        Me.Panel = New System.Windows.Forms.Panel()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.DateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.imDropDown = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel.BackColor = System.Drawing.Color.White
        Me.Panel.Controls.Add(Me.PictureBox)
        Me.Panel.Controls.Add(Me.DateTimePicker)
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(117, 40)
        Me.Panel.TabIndex = 4
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.Image = CType(resources.GetObject("PictureBox.Image"), System.Drawing.Image)
        Me.PictureBox.ImageLocation = ""
        Me.PictureBox.Location = New System.Drawing.Point(88, 2)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(26, 36)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox.TabIndex = 3
        Me.PictureBox.TabStop = False
        '
        'DateTimePicker
        '
        Me.DateTimePicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker.CalendarFont = New System.Drawing.Font("Calibri", 12.0!)
        Me.DateTimePicker.CustomFormat = ""
        Me.DateTimePicker.Font = New System.Drawing.Font("Calibri", 12.0!)
        Me.DateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker.Location = New System.Drawing.Point(4, 7)
        Me.DateTimePicker.Name = "DateTimePicker"
        Me.DateTimePicker.Size = New System.Drawing.Size(108, 27)
        Me.DateTimePicker.TabIndex = 5
        Me.DateTimePicker.Value = New Date(2014, 12, 24, 0, 0, 0, 0)
        '
        'imDropDown
        '
        Me.imDropDown.ImageStream = CType(resources.GetObject("imDropDown.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imDropDown.TransparentColor = System.Drawing.Color.Transparent
        Me.imDropDown.Images.SetKeyName(0, "24x36DD.png")
        Me.imDropDown.Images.SetKeyName(1, "24x36DDMH.png")
        '
        'iDatePicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel)
        Me.Name = "iDatePicker"
        Me.Size = New System.Drawing.Size(117, 40)
        Me.Panel.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents imDropDown As System.Windows.Forms.ImageList
    Friend WithEvents DateTimePicker As System.Windows.Forms.DateTimePicker
End Class
