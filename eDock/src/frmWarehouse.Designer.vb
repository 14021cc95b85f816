<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWarehouse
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
        Me.lvwWarehouse = New eDock.tlListView()
        Me.cmdClose = New eDock.BorderlessButton()
        Me.lblSwitchToWarehouse = New System.Windows.Forms.Label()
        CType(Me.lvwWarehouse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvwWarehouse
        '
        Me.lvwWarehouse.AllowEdit = False
        Me.lvwWarehouse.AllowRemove = False
        Me.lvwWarehouse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvwWarehouse.EnableColumnSort = True
        Me.lvwWarehouse.EnableKineticScrolling = True
        Me.lvwWarehouse.Font = New System.Drawing.Font("Calibri Light", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwWarehouse.GroupItemSize = New System.Drawing.Size(100, 20)
        Me.lvwWarehouse.HorizontalScrollState = Telerik.WinControls.UI.ScrollState.AlwaysHide
        Me.lvwWarehouse.ItemSize = New System.Drawing.Size(100, 50)
        Me.lvwWarehouse.ItemSpacing = -1
        Me.lvwWarehouse.Location = New System.Drawing.Point(0, 45)
        Me.lvwWarehouse.Name = "lvwWarehouse"
        Me.lvwWarehouse.ShowGridLines = True
        Me.lvwWarehouse.Size = New System.Drawing.Size(453, 375)
        Me.lvwWarehouse.TabIndex = 114
        Me.lvwWarehouse.Text = "TlListView1"
        Me.lvwWarehouse.ThemeName = "Windows8"
        Me.lvwWarehouse.ViewType = Telerik.WinControls.UI.ListViewType.DetailsView
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Image = My.Resources.Resources.X
        Me.cmdClose.Location = New System.Drawing.Point(413, 8)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(10)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Padding = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Size = New System.Drawing.Size(23, 24)
        Me.cmdClose.TabIndex = 116
        Me.cmdClose.Text = " "
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'lblSwitchToWarehouse
        '
        Me.lblSwitchToWarehouse.Font = New System.Drawing.Font("Arial", 16.0!)
        Me.lblSwitchToWarehouse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSwitchToWarehouse.Location = New System.Drawing.Point(24, -2)
        Me.lblSwitchToWarehouse.Name = "lblSwitchToWarehouse"
        Me.lblSwitchToWarehouse.Size = New System.Drawing.Size(277, 46)
        Me.lblSwitchToWarehouse.TabIndex = 117
        Me.lblSwitchToWarehouse.Text = "Switch to Warehouse"
        Me.lblSwitchToWarehouse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmWarehouse
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(444, 410)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSwitchToWarehouse)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lvwWarehouse)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWarehouse"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.lvwWarehouse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwWarehouse As eDock.tlListView
    Friend WithEvents cmdClose As eDock.BorderlessButton
    Friend WithEvents lblSwitchToWarehouse As System.Windows.Forms.Label
End Class
