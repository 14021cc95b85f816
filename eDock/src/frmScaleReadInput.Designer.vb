<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScaleReadInput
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScaleReadInput))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdToggleASCII = New System.Windows.Forms.Button()
        Me.cmdClearText = New System.Windows.Forms.Button()
        Me.cmdCopyText = New System.Windows.Forms.Button()
        Me.lblDataFeed = New System.Windows.Forms.Label()
        Me.txtScaleData = New System.Windows.Forms.TextBox()
        Me.Com1 = New System.IO.Ports.SerialPort(Me.components)
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(265, 297)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(78, 23)
        Me.cmdClose.TabIndex = 11
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdToggleASCII
        '
        Me.cmdToggleASCII.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdToggleASCII.Location = New System.Drawing.Point(179, 297)
        Me.cmdToggleASCII.Name = "cmdToggleASCII"
        Me.cmdToggleASCII.Size = New System.Drawing.Size(80, 23)
        Me.cmdToggleASCII.TabIndex = 10
        Me.cmdToggleASCII.Text = "Toggle ASCII"
        Me.cmdToggleASCII.UseVisualStyleBackColor = True
        '
        'cmdClearText
        '
        Me.cmdClearText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClearText.Location = New System.Drawing.Point(95, 297)
        Me.cmdClearText.Name = "cmdClearText"
        Me.cmdClearText.Size = New System.Drawing.Size(78, 23)
        Me.cmdClearText.TabIndex = 9
        Me.cmdClearText.Text = "Clear Text"
        Me.cmdClearText.UseVisualStyleBackColor = True
        '
        'cmdCopyText
        '
        Me.cmdCopyText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCopyText.Location = New System.Drawing.Point(11, 297)
        Me.cmdCopyText.Name = "cmdCopyText"
        Me.cmdCopyText.Size = New System.Drawing.Size(78, 23)
        Me.cmdCopyText.TabIndex = 8
        Me.cmdCopyText.Text = "Copy Text"
        Me.cmdCopyText.UseVisualStyleBackColor = True
        '
        'lblDataFeed
        '
        Me.lblDataFeed.AutoSize = True
        Me.lblDataFeed.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDataFeed.Location = New System.Drawing.Point(12, 9)
        Me.lblDataFeed.Name = "lblDataFeed"
        Me.lblDataFeed.Size = New System.Drawing.Size(57, 13)
        Me.lblDataFeed.TabIndex = 7
        Me.lblDataFeed.Text = "Data Feed"
        '
        'txtScaleData
        '
        Me.txtScaleData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScaleData.Location = New System.Drawing.Point(11, 28)
        Me.txtScaleData.Multiline = True
        Me.txtScaleData.Name = "txtScaleData"
        Me.txtScaleData.Size = New System.Drawing.Size(332, 262)
        Me.txtScaleData.TabIndex = 6
        '
        'frmScaleReadInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(353, 331)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdToggleASCII)
        Me.Controls.Add(Me.cmdClearText)
        Me.Controls.Add(Me.cmdCopyText)
        Me.Controls.Add(Me.lblDataFeed)
        Me.Controls.Add(Me.txtScaleData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmScaleReadInput"
        Me.Text = "Test Connection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdToggleASCII As System.Windows.Forms.Button
    Friend WithEvents cmdClearText As System.Windows.Forms.Button
    Friend WithEvents cmdCopyText As System.Windows.Forms.Button
    Friend WithEvents lblDataFeed As System.Windows.Forms.Label
    Friend WithEvents txtScaleData As System.Windows.Forms.TextBox
    Friend WithEvents Com1 As System.IO.Ports.SerialPort
End Class
