<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSessionItems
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSessionItems))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.LotNo = New System.Windows.Forms.ColumnHeader()
        Me.SerialNo = New System.Windows.Forms.ColumnHeader()
        Me.Product = New System.Windows.Forms.ColumnHeader()
        Me.Weight = New System.Windows.Forms.ColumnHeader()
        Me.Units = New System.Windows.Forms.ColumnHeader()
        Me.Packaging = New System.Windows.Forms.ColumnHeader()
        Me.Specs = New System.Windows.Forms.ColumnHeader()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.lblWeight = New System.Windows.Forms.Label()
        Me.lblItemCount = New System.Windows.Forms.Label()
        Me.Location = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LotNo, Me.SerialNo, Me.Location, Me.Product, Me.Weight, Me.Units, Me.Packaging, Me.Specs})
        Me.ListView1.Location = New System.Drawing.Point(12, 48)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(1137, 433)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'LotNo
        '
        Me.LotNo.Text = "Item-ID"
        Me.LotNo.Width = 89
        '
        'SerialNo
        '
        Me.SerialNo.Text = "Serial No"
        Me.SerialNo.Width = 91
        '
        'Product
        '
        Me.Product.Text = "Product"
        Me.Product.Width = 237
        '
        'Weight
        '
        Me.Weight.Text = "Weight (LBS)"
        Me.Weight.Width = 79
        '
        'Units
        '
        Me.Units.Text = "Units"
        Me.Units.Width = 48
        '
        'Packaging
        '
        Me.Packaging.Text = "Packaging"
        Me.Packaging.Width = 162
        '
        'Specs
        '
        Me.Specs.Text = "Specs"
        Me.Specs.Width = 358
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExport.BackColor = System.Drawing.Color.White
        Me.cmdExport.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExport.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.cmdExport.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkGray
        Me.cmdExport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExport.Image = CType(resources.GetObject("cmdExport.Image"), System.Drawing.Image)
        Me.cmdExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExport.Location = New System.Drawing.Point(12, 12)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(127, 28)
        Me.cmdExport.TabIndex = 169
        Me.cmdExport.Text = "Export To Excel    "
        Me.cmdExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'lblWeight
        '
        Me.lblWeight.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblWeight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblWeight.Location = New System.Drawing.Point(830, 18)
        Me.lblWeight.Name = "lblWeight"
        Me.lblWeight.Size = New System.Drawing.Size(183, 15)
        Me.lblWeight.TabIndex = 244
        Me.lblWeight.Text = "Total Weight 1234 LBS"
        Me.lblWeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblItemCount
        '
        Me.lblItemCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblItemCount.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblItemCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblItemCount.Location = New System.Drawing.Point(1019, 18)
        Me.lblItemCount.Name = "lblItemCount"
        Me.lblItemCount.Size = New System.Drawing.Size(130, 15)
        Me.lblItemCount.TabIndex = 246
        Me.lblItemCount.Text = "Item-Count 12300"
        Me.lblItemCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Location
        '
        Me.Location.Text = "Location"
        Me.Location.Width = 70
        '
        'frmSessionItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1178, 493)
        Me.Controls.Add(Me.lblItemCount)
        Me.Controls.Add(Me.lblWeight)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.ListView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSessionItems"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Session Items"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents LotNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents Weight As System.Windows.Forms.ColumnHeader
    Friend WithEvents Units As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents SerialNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents Product As System.Windows.Forms.ColumnHeader
    Friend WithEvents Packaging As System.Windows.Forms.ColumnHeader
    Friend WithEvents Specs As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblWeight As System.Windows.Forms.Label
    Friend WithEvents lblItemCount As System.Windows.Forms.Label
    Friend WithEvents Location As System.Windows.Forms.ColumnHeader
End Class
