<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrade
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
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.cmdItemDown = New eDock.tButton()
        Me.cmdItemUp = New eDock.tButton()
        Me.PanelItemGrades = New System.Windows.Forms.Panel()
        Me.cmdItemGrade = New System.Windows.Forms.Button()
        Me.cmdItemContract = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Panel33
        '
        Me.Panel33.Location = New System.Drawing.Point(779, 48)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(30, 181)
        Me.Panel33.TabIndex = 114
        '
        'cmdItemDown
        '
        Me.cmdItemDown.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdItemDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemDown.Location = New System.Drawing.Point(815, 131)
        Me.cmdItemDown.Name = "cmdItemDown"
        Me.cmdItemDown.Size = New System.Drawing.Size(36, 81)
        Me.cmdItemDown.TabIndex = 113
        Me.cmdItemDown.Text = "˅"
        Me.cmdItemDown.UseVisualStyleBackColor = False
        '
        'cmdItemUp
        '
        Me.cmdItemUp.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdItemUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemUp.Location = New System.Drawing.Point(815, 53)
        Me.cmdItemUp.Name = "cmdItemUp"
        Me.cmdItemUp.Size = New System.Drawing.Size(36, 81)
        Me.cmdItemUp.TabIndex = 112
        Me.cmdItemUp.Text = "˄"
        Me.cmdItemUp.UseVisualStyleBackColor = False
        '
        'PanelItemGrades
        '
        Me.PanelItemGrades.AutoScroll = True
        Me.PanelItemGrades.Location = New System.Drawing.Point(41, 53)
        Me.PanelItemGrades.Name = "PanelItemGrades"
        Me.PanelItemGrades.Size = New System.Drawing.Size(754, 163)
        Me.PanelItemGrades.TabIndex = 111
        '
        'cmdItemGrade
        '
        Me.cmdItemGrade.BackColor = System.Drawing.Color.White
        Me.cmdItemGrade.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdItemGrade.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdItemGrade.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemGrade.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemGrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemGrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemGrade.Location = New System.Drawing.Point(784, 10)
        Me.cmdItemGrade.Name = "cmdItemGrade"
        Me.cmdItemGrade.Size = New System.Drawing.Size(94, 25)
        Me.cmdItemGrade.TabIndex = 116
        Me.cmdItemGrade.Text = "Grade"
        Me.cmdItemGrade.UseVisualStyleBackColor = False
        '
        'cmdItemContract
        '
        Me.cmdItemContract.BackColor = System.Drawing.Color.White
        Me.cmdItemContract.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdItemContract.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdItemContract.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdItemContract.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdItemContract.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdItemContract.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemContract.Location = New System.Drawing.Point(691, 10)
        Me.cmdItemContract.Name = "cmdItemContract"
        Me.cmdItemContract.Size = New System.Drawing.Size(94, 25)
        Me.cmdItemContract.TabIndex = 115
        Me.cmdItemContract.Text = "Contract"
        Me.cmdItemContract.UseVisualStyleBackColor = False
        '
        'frmGrade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(915, 384)
        Me.Controls.Add(Me.cmdItemGrade)
        Me.Controls.Add(Me.cmdItemContract)
        Me.Controls.Add(Me.Panel33)
        Me.Controls.Add(Me.cmdItemDown)
        Me.Controls.Add(Me.cmdItemUp)
        Me.Controls.Add(Me.PanelItemGrades)
        Me.Name = "frmGrade"
        Me.Text = "frmGrade"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents cmdItemDown As eDock.tButton
    Friend WithEvents cmdItemUp As eDock.tButton
    Friend WithEvents PanelItemGrades As System.Windows.Forms.Panel
    Friend WithEvents cmdItemGrade As System.Windows.Forms.Button
    Friend WithEvents cmdItemContract As System.Windows.Forms.Button
End Class
