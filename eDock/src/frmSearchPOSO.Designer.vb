<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSearchPOSO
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.txtOrderNo = New eDock.iTextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 164
        Me.Label1.Text = "Enter Order Number"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(108, 81)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 166
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'txtOrderNo
        '
        Me.txtOrderNo.AutoCompleteMode = "0"
        Me.txtOrderNo.AutoCompleteSource = "128"
        Me.txtOrderNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrderNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOrderNo.Location = New System.Drawing.Point(25, 36)
        Me.txtOrderNo.Multiline = False
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.OSKNumpad = False
        Me.txtOrderNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtOrderNo.PlaceHolder = ""
        Me.txtOrderNo.ReadOnlyText = False
        Me.txtOrderNo.Size = New System.Drawing.Size(239, 33)
        Me.txtOrderNo.TabIndex = 165
        Me.txtOrderNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(189, 81)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 167
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSearchPOSO
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(290, 114)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtOrderNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSearchPOSO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search by Order Number"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents txtOrderNo As iTextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
