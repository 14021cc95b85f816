<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmScaleSelect
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboScaleReceivingSelect = New eDock.iCombo()
        Me.SuspendLayout()
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(297, 47)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnSelect.TabIndex = 0
        Me.btnSelect.Text = "Select"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 161
        Me.Label1.Text = "Select Scale"
        '
        'cboScaleReceivingSelect
        '
        Me.cboScaleReceivingSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScaleReceivingSelect.Location = New System.Drawing.Point(22, 38)
        Me.cboScaleReceivingSelect.Name = "cboScaleReceivingSelect"
        Me.cboScaleReceivingSelect.SelectedIndex = -1
        Me.cboScaleReceivingSelect.SelectedItem = Nothing
        Me.cboScaleReceivingSelect.Size = New System.Drawing.Size(247, 41)
        Me.cboScaleReceivingSelect.TabIndex = 160
        Me.cboScaleReceivingSelect.Value = ""
        '
        'FrmScaleSelect
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(393, 104)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboScaleReceivingSelect)
        Me.Controls.Add(Me.btnSelect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmScaleSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scale Selection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents cboScaleReceivingSelect As iCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
