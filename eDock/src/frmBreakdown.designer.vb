<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBreakdown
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
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.chkAppend = New System.Windows.Forms.CheckBox
        Me.txtTotWeight = New eDock.iTextBox
        Me.Label100 = New System.Windows.Forms.Label
        Me.txtUnits = New eDock.iTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtWeight1 = New eDock.iTextBox
        Me.txtWeight2 = New eDock.iTextBox
        Me.txtWeight5 = New eDock.iTextBox
        Me.txtWeight6 = New eDock.iTextBox
        Me.txtWeight7 = New eDock.iTextBox
        Me.txtWeight8 = New eDock.iTextBox
        Me.txtWeight9 = New eDock.iTextBox
        Me.txtWeight10 = New eDock.iTextBox
        Me.txtWeight4 = New eDock.iTextBox
        Me.txtWeight3 = New eDock.iTextBox
        Me.SuspendLayout()
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.Color.LightGray
        Me.cmdApply.FlatAppearance.BorderSize = 0
        Me.cmdApply.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdApply.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApply.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApply.Location = New System.Drawing.Point(200, 12)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(94, 34)
        Me.cmdApply.TabIndex = 10
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.LightGray
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(200, 52)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(94, 34)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'chkAppend
        '
        Me.chkAppend.AutoSize = True
        Me.chkAppend.Location = New System.Drawing.Point(200, 101)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.Size = New System.Drawing.Size(80, 17)
        Me.chkAppend.TabIndex = 12
        Me.chkAppend.Text = "Append Wt"
        Me.chkAppend.UseVisualStyleBackColor = True
        '
        'txtTotWeight
        '
        Me.txtTotWeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTotWeight.Location = New System.Drawing.Point(68, 402)
        Me.txtTotWeight.Multiline = False
        Me.txtTotWeight.Name = "txtTotWeight"
        Me.txtTotWeight.OSKNumpad = True
        Me.txtTotWeight.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtTotWeight.PlaceHolder = ""
        Me.txtTotWeight.ReadOnlyText = True
        Me.txtTotWeight.Size = New System.Drawing.Size(121, 40)
        Me.txtTotWeight.TabIndex = 143
        Me.txtTotWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label100.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label100.Location = New System.Drawing.Point(9, 413)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(52, 18)
        Me.Label100.TabIndex = 144
        Me.Label100.Text = "Weight"
        '
        'txtUnits
        '
        Me.txtUnits.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUnits.Location = New System.Drawing.Point(68, 441)
        Me.txtUnits.Multiline = False
        Me.txtUnits.Name = "txtUnits"
        Me.txtUnits.OSKNumpad = True
        Me.txtUnits.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUnits.PlaceHolder = ""
        Me.txtUnits.ReadOnlyText = True
        Me.txtUnits.Size = New System.Drawing.Size(121, 40)
        Me.txtUnits.TabIndex = 145
        Me.txtUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(9, 451)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 18)
        Me.Label1.TabIndex = 146
        Me.Label1.Text = "Units"
        '
        'txtWeight1
        '
        Me.txtWeight1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight1.Location = New System.Drawing.Point(46, 12)
        Me.txtWeight1.Multiline = False
        Me.txtWeight1.Name = "txtWeight1"
        Me.txtWeight1.OSKNumpad = True
        Me.txtWeight1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight1.PlaceHolder = ""
        Me.txtWeight1.ReadOnlyText = False
        Me.txtWeight1.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight1.TabIndex = 0
        Me.txtWeight1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight2
        '
        Me.txtWeight2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight2.Location = New System.Drawing.Point(46, 51)
        Me.txtWeight2.Multiline = False
        Me.txtWeight2.Name = "txtWeight2"
        Me.txtWeight2.OSKNumpad = True
        Me.txtWeight2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight2.PlaceHolder = ""
        Me.txtWeight2.ReadOnlyText = False
        Me.txtWeight2.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight2.TabIndex = 1
        Me.txtWeight2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight5
        '
        Me.txtWeight5.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight5.Location = New System.Drawing.Point(46, 168)
        Me.txtWeight5.Multiline = False
        Me.txtWeight5.Name = "txtWeight5"
        Me.txtWeight5.OSKNumpad = True
        Me.txtWeight5.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight5.PlaceHolder = ""
        Me.txtWeight5.ReadOnlyText = False
        Me.txtWeight5.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight5.TabIndex = 4
        Me.txtWeight5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight6
        '
        Me.txtWeight6.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight6.Location = New System.Drawing.Point(46, 207)
        Me.txtWeight6.Multiline = False
        Me.txtWeight6.Name = "txtWeight6"
        Me.txtWeight6.OSKNumpad = True
        Me.txtWeight6.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight6.PlaceHolder = ""
        Me.txtWeight6.ReadOnlyText = False
        Me.txtWeight6.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight6.TabIndex = 5
        Me.txtWeight6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight7
        '
        Me.txtWeight7.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight7.Location = New System.Drawing.Point(46, 246)
        Me.txtWeight7.Multiline = False
        Me.txtWeight7.Name = "txtWeight7"
        Me.txtWeight7.OSKNumpad = True
        Me.txtWeight7.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight7.PlaceHolder = ""
        Me.txtWeight7.ReadOnlyText = False
        Me.txtWeight7.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight7.TabIndex = 6
        Me.txtWeight7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight8
        '
        Me.txtWeight8.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight8.Location = New System.Drawing.Point(46, 285)
        Me.txtWeight8.Multiline = False
        Me.txtWeight8.Name = "txtWeight8"
        Me.txtWeight8.OSKNumpad = True
        Me.txtWeight8.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight8.PlaceHolder = ""
        Me.txtWeight8.ReadOnlyText = False
        Me.txtWeight8.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight8.TabIndex = 7
        Me.txtWeight8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight9
        '
        Me.txtWeight9.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight9.Location = New System.Drawing.Point(46, 324)
        Me.txtWeight9.Multiline = False
        Me.txtWeight9.Name = "txtWeight9"
        Me.txtWeight9.OSKNumpad = True
        Me.txtWeight9.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight9.PlaceHolder = ""
        Me.txtWeight9.ReadOnlyText = False
        Me.txtWeight9.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight9.TabIndex = 8
        Me.txtWeight9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight10
        '
        Me.txtWeight10.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight10.Location = New System.Drawing.Point(46, 363)
        Me.txtWeight10.Multiline = False
        Me.txtWeight10.Name = "txtWeight10"
        Me.txtWeight10.OSKNumpad = True
        Me.txtWeight10.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight10.PlaceHolder = ""
        Me.txtWeight10.ReadOnlyText = False
        Me.txtWeight10.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight10.TabIndex = 9
        Me.txtWeight10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight4
        '
        Me.txtWeight4.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight4.Location = New System.Drawing.Point(46, 129)
        Me.txtWeight4.Multiline = False
        Me.txtWeight4.Name = "txtWeight4"
        Me.txtWeight4.OSKNumpad = True
        Me.txtWeight4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight4.PlaceHolder = ""
        Me.txtWeight4.ReadOnlyText = False
        Me.txtWeight4.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight4.TabIndex = 3
        Me.txtWeight4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWeight3
        '
        Me.txtWeight3.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeight3.Location = New System.Drawing.Point(46, 90)
        Me.txtWeight3.Multiline = False
        Me.txtWeight3.Name = "txtWeight3"
        Me.txtWeight3.OSKNumpad = True
        Me.txtWeight3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight3.PlaceHolder = ""
        Me.txtWeight3.ReadOnlyText = False
        Me.txtWeight3.Size = New System.Drawing.Size(143, 40)
        Me.txtWeight3.TabIndex = 2
        Me.txtWeight3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmBreakdown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(306, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtWeight3)
        Me.Controls.Add(Me.txtWeight4)
        Me.Controls.Add(Me.txtWeight10)
        Me.Controls.Add(Me.txtWeight9)
        Me.Controls.Add(Me.txtWeight8)
        Me.Controls.Add(Me.txtWeight7)
        Me.Controls.Add(Me.txtWeight6)
        Me.Controls.Add(Me.txtWeight5)
        Me.Controls.Add(Me.txtWeight2)
        Me.Controls.Add(Me.txtWeight1)
        Me.Controls.Add(Me.txtUnits)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTotWeight)
        Me.Controls.Add(Me.Label100)
        Me.Controls.Add(Me.chkAppend)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmBreakdown"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Breakdown"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents chkAppend As System.Windows.Forms.CheckBox
    Friend WithEvents txtTotWeight As eDock.iTextBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents txtUnits As eDock.iTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtWeight1 As eDock.iTextBox
    Friend WithEvents txtWeight2 As eDock.iTextBox
    Friend WithEvents txtWeight5 As eDock.iTextBox
    Friend WithEvents txtWeight6 As eDock.iTextBox
    Friend WithEvents txtWeight7 As eDock.iTextBox
    Friend WithEvents txtWeight8 As eDock.iTextBox
    Friend WithEvents txtWeight9 As eDock.iTextBox
    Friend WithEvents txtWeight10 As eDock.iTextBox
    Friend WithEvents txtWeight4 As eDock.iTextBox
    Friend WithEvents txtWeight3 As eDock.iTextBox
End Class
