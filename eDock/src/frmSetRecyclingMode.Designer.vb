<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetRecyclingMode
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
        Me.lblRecyclingMode = New System.Windows.Forms.Label()
        Me.cboRecyclingMode = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New eDockButton()
        Me.SuspendLayout()
        '
        'lblRecyclingMode
        '
        Me.lblRecyclingMode.Location = New System.Drawing.Point(12, 15)
        Me.lblRecyclingMode.Size = New System.Drawing.Size(330, 20)
        Me.lblRecyclingMode.Text = "Select the mode eDock runs in:"
        '
        'cboRecyclingMode
        '
        Me.cboRecyclingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecyclingMode.Items.AddRange(New Object() {"PLASTICS/PAPER STOCK (SERIAL)", "RECYCLING PLANT (BULK)"})
        Me.cboRecyclingMode.Location = New System.Drawing.Point(12, 40)
        Me.cboRecyclingMode.Name = "cboRecyclingMode"
        Me.cboRecyclingMode.Size = New System.Drawing.Size(330, 21)
        Me.cboRecyclingMode.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(248, 76)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'frmSetRecyclingMode
        '
        Me.AcceptButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(354, 122)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblRecyclingMode, Me.cboRecyclingMode, Me.cmdOK})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetRecyclingMode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eDock Mode"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblRecyclingMode As System.Windows.Forms.Label
    Friend WithEvents cboRecyclingMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As eDockButton
End Class
