<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseInfo
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblServerNm = New System.Windows.Forms.Label()
        Me.txtServerNm = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblDatabaseNm = New System.Windows.Forms.Label()
        Me.txtDatabaseNm = New System.Windows.Forms.TextBox()
        Me.cmdOK = New eDockButton()
        Me.cmdCancel = New eDockButton()
        Me.SuspendLayout()
        '
        'lblServerNm
        '
        Me.lblServerNm.Location = New System.Drawing.Point(12, 15)
        Me.lblServerNm.Size = New System.Drawing.Size(110, 20)
        Me.lblServerNm.Text = "Server"
        '
        'txtServerNm
        '
        Me.txtServerNm.Location = New System.Drawing.Point(128, 12)
        Me.txtServerNm.Name = "txtServerNm"
        Me.txtServerNm.Size = New System.Drawing.Size(220, 20)
        Me.txtServerNm.TabIndex = 0
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(12, 45)
        Me.lblPassword.Size = New System.Drawing.Size(110, 20)
        Me.lblPassword.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(128, 42)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(220, 20)
        Me.txtPassword.TabIndex = 1
        '
        'lblDatabaseNm
        '
        Me.lblDatabaseNm.Location = New System.Drawing.Point(12, 75)
        Me.lblDatabaseNm.Size = New System.Drawing.Size(110, 20)
        Me.lblDatabaseNm.Text = "Database"
        '
        'txtDatabaseNm
        '
        Me.txtDatabaseNm.Location = New System.Drawing.Point(128, 72)
        Me.txtDatabaseNm.Name = "txtDatabaseNm"
        Me.txtDatabaseNm.Size = New System.Drawing.Size(220, 20)
        Me.txtDatabaseNm.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(154, 108)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(254, 108)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'frmDatabaseInfo
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(362, 154)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblServerNm, Me.txtServerNm, Me.lblPassword, Me.txtPassword, Me.lblDatabaseNm, Me.txtDatabaseNm, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Database Connection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblServerNm As System.Windows.Forms.Label
    Friend WithEvents txtServerNm As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblDatabaseNm As System.Windows.Forms.Label
    Friend WithEvents txtDatabaseNm As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As eDockButton
    Friend WithEvents cmdCancel As eDockButton
End Class
