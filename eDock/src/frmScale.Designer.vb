<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScale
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
        Me.grpIP = New System.Windows.Forms.GroupBox()
        Me.grpSerial = New System.Windows.Forms.GroupBox()
        Me.lblScaleMode = New System.Windows.Forms.Label()
        Me.cboScaleMode = New System.Windows.Forms.ComboBox()
        Me.lblIPScaleNm = New System.Windows.Forms.Label()
        Me.txtIPScaleNm = New System.Windows.Forms.TextBox()
        Me.lblIPAddress = New System.Windows.Forms.Label()
        Me.txtIPAddress = New System.Windows.Forms.TextBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.lblIPStartChar = New System.Windows.Forms.Label()
        Me.txtIPStartChar = New System.Windows.Forms.TextBox()
        Me.lblIPEndChar = New System.Windows.Forms.Label()
        Me.txtIPEndChar = New System.Windows.Forms.TextBox()
        Me.lblScaleName = New System.Windows.Forms.Label()
        Me.txtScaleName = New System.Windows.Forms.TextBox()
        Me.lblComPort = New System.Windows.Forms.Label()
        Me.cboComPort = New System.Windows.Forms.ComboBox()
        Me.lblBaudRate = New System.Windows.Forms.Label()
        Me.cboBaudRate = New System.Windows.Forms.ComboBox()
        Me.lblParity = New System.Windows.Forms.Label()
        Me.cboParity = New System.Windows.Forms.ComboBox()
        Me.lblDataBit = New System.Windows.Forms.Label()
        Me.cboDataBit = New System.Windows.Forms.ComboBox()
        Me.lblStopBit = New System.Windows.Forms.Label()
        Me.cboStopBit = New System.Windows.Forms.ComboBox()
        Me.lblStartingCharacter = New System.Windows.Forms.Label()
        Me.txtStartingCharacter = New System.Windows.Forms.TextBox()
        Me.lblEndingChar = New System.Windows.Forms.Label()
        Me.txtEndingChar = New System.Windows.Forms.TextBox()
        Me.cmdOK = New eDockButton()
        Me.cmdCancel = New eDockButton()
        Me.SuspendLayout()
        '
        'cboScaleMode
        '
        Me.lblScaleMode.Location = New System.Drawing.Point(10, 15)
        Me.lblScaleMode.Size = New System.Drawing.Size(110, 20)
        Me.lblScaleMode.Text = "Scale Type"
        Me.cboScaleMode.Location = New System.Drawing.Point(125, 12)
        Me.cboScaleMode.Name = "cboScaleMode"
        Me.cboScaleMode.Size = New System.Drawing.Size(180, 20)
        Me.cboScaleMode.TabIndex = 0
        Me.cboScaleMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScaleMode.Items.AddRange(New Object() {"IP", "Serial"})
        '
        'txtIPScaleNm
        '
        Me.lblIPScaleNm.Location = New System.Drawing.Point(10, 23)
        Me.lblIPScaleNm.Size = New System.Drawing.Size(110, 20)
        Me.lblIPScaleNm.Text = "Scale Name"
        Me.txtIPScaleNm.Location = New System.Drawing.Point(125, 20)
        Me.txtIPScaleNm.Name = "txtIPScaleNm"
        Me.txtIPScaleNm.Size = New System.Drawing.Size(180, 20)
        Me.txtIPScaleNm.TabIndex = 1
        '
        'txtIPAddress
        '
        Me.lblIPAddress.Location = New System.Drawing.Point(10, 51)
        Me.lblIPAddress.Size = New System.Drawing.Size(110, 20)
        Me.lblIPAddress.Text = "IP Address"
        Me.txtIPAddress.Location = New System.Drawing.Point(125, 48)
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(180, 20)
        Me.txtIPAddress.TabIndex = 2
        '
        'txtPort
        '
        Me.lblPort.Location = New System.Drawing.Point(10, 79)
        Me.lblPort.Size = New System.Drawing.Size(110, 20)
        Me.lblPort.Text = "Port"
        Me.txtPort.Location = New System.Drawing.Point(125, 76)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(180, 20)
        Me.txtPort.TabIndex = 3
        '
        'txtIPStartChar
        '
        Me.lblIPStartChar.Location = New System.Drawing.Point(10, 107)
        Me.lblIPStartChar.Size = New System.Drawing.Size(110, 20)
        Me.lblIPStartChar.Text = "Start Character"
        Me.txtIPStartChar.Location = New System.Drawing.Point(125, 104)
        Me.txtIPStartChar.Name = "txtIPStartChar"
        Me.txtIPStartChar.Size = New System.Drawing.Size(180, 20)
        Me.txtIPStartChar.TabIndex = 4
        '
        'txtIPEndChar
        '
        Me.lblIPEndChar.Location = New System.Drawing.Point(10, 135)
        Me.lblIPEndChar.Size = New System.Drawing.Size(110, 20)
        Me.lblIPEndChar.Text = "End Character"
        Me.txtIPEndChar.Location = New System.Drawing.Point(125, 132)
        Me.txtIPEndChar.Name = "txtIPEndChar"
        Me.txtIPEndChar.Size = New System.Drawing.Size(180, 20)
        Me.txtIPEndChar.TabIndex = 5
        '
        'txtScaleName
        '
        Me.lblScaleName.Location = New System.Drawing.Point(10, 23)
        Me.lblScaleName.Size = New System.Drawing.Size(110, 20)
        Me.lblScaleName.Text = "Scale Name"
        Me.txtScaleName.Location = New System.Drawing.Point(125, 20)
        Me.txtScaleName.Name = "txtScaleName"
        Me.txtScaleName.Size = New System.Drawing.Size(180, 20)
        Me.txtScaleName.TabIndex = 6
        '
        'cboComPort
        '
        Me.lblComPort.Location = New System.Drawing.Point(10, 51)
        Me.lblComPort.Size = New System.Drawing.Size(110, 20)
        Me.lblComPort.Text = "COM Port"
        Me.cboComPort.Location = New System.Drawing.Point(125, 48)
        Me.cboComPort.Name = "cboComPort"
        Me.cboComPort.Size = New System.Drawing.Size(180, 20)
        Me.cboComPort.TabIndex = 7
        Me.cboComPort.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        '
        'cboBaudRate
        '
        Me.lblBaudRate.Location = New System.Drawing.Point(10, 79)
        Me.lblBaudRate.Size = New System.Drawing.Size(110, 20)
        Me.lblBaudRate.Text = "Baud Rate"
        Me.cboBaudRate.Location = New System.Drawing.Point(125, 76)
        Me.cboBaudRate.Name = "cboBaudRate"
        Me.cboBaudRate.Size = New System.Drawing.Size(180, 20)
        Me.cboBaudRate.TabIndex = 8
        Me.cboBaudRate.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200"})
        '
        'cboParity
        '
        Me.lblParity.Location = New System.Drawing.Point(10, 107)
        Me.lblParity.Size = New System.Drawing.Size(110, 20)
        Me.lblParity.Text = "Parity"
        Me.cboParity.Location = New System.Drawing.Point(125, 104)
        Me.cboParity.Name = "cboParity"
        Me.cboParity.Size = New System.Drawing.Size(180, 20)
        Me.cboParity.TabIndex = 9
        Me.cboParity.Items.AddRange(New Object() {"N", "O", "E", "M", "S"})
        '
        'cboDataBit
        '
        Me.lblDataBit.Location = New System.Drawing.Point(10, 135)
        Me.lblDataBit.Size = New System.Drawing.Size(110, 20)
        Me.lblDataBit.Text = "Data Bits"
        Me.cboDataBit.Location = New System.Drawing.Point(125, 132)
        Me.cboDataBit.Name = "cboDataBit"
        Me.cboDataBit.Size = New System.Drawing.Size(180, 20)
        Me.cboDataBit.TabIndex = 10
        Me.cboDataBit.Items.AddRange(New Object() {"7", "8"})
        '
        'cboStopBit
        '
        Me.lblStopBit.Location = New System.Drawing.Point(10, 163)
        Me.lblStopBit.Size = New System.Drawing.Size(110, 20)
        Me.lblStopBit.Text = "Stop Bits"
        Me.cboStopBit.Location = New System.Drawing.Point(125, 160)
        Me.cboStopBit.Name = "cboStopBit"
        Me.cboStopBit.Size = New System.Drawing.Size(180, 20)
        Me.cboStopBit.TabIndex = 11
        Me.cboStopBit.Items.AddRange(New Object() {"1", "2"})
        '
        'txtStartingCharacter
        '
        Me.lblStartingCharacter.Location = New System.Drawing.Point(10, 191)
        Me.lblStartingCharacter.Size = New System.Drawing.Size(110, 20)
        Me.lblStartingCharacter.Text = "Start Character"
        Me.txtStartingCharacter.Location = New System.Drawing.Point(125, 188)
        Me.txtStartingCharacter.Name = "txtStartingCharacter"
        Me.txtStartingCharacter.Size = New System.Drawing.Size(180, 20)
        Me.txtStartingCharacter.TabIndex = 12
        '
        'txtEndingChar
        '
        Me.lblEndingChar.Location = New System.Drawing.Point(10, 219)
        Me.lblEndingChar.Size = New System.Drawing.Size(110, 20)
        Me.lblEndingChar.Text = "End Character"
        Me.txtEndingChar.Location = New System.Drawing.Point(125, 216)
        Me.txtEndingChar.Name = "txtEndingChar"
        Me.txtEndingChar.Size = New System.Drawing.Size(180, 20)
        Me.txtEndingChar.TabIndex = 13
        '
        'grpIP
        '
        Me.grpIP.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblIPScaleNm, Me.txtIPScaleNm, Me.lblIPAddress, Me.txtIPAddress, Me.lblPort, Me.txtPort, Me.lblIPStartChar, Me.txtIPStartChar, Me.lblIPEndChar, Me.txtIPEndChar})
        Me.grpIP.Location = New System.Drawing.Point(12, 44)
        Me.grpIP.Name = "grpIP"
        Me.grpIP.Size = New System.Drawing.Size(320, 250)
        Me.grpIP.Text = "IP Scale"
        '
        'grpSerial
        '
        Me.grpSerial.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblScaleName, Me.txtScaleName, Me.lblComPort, Me.cboComPort, Me.lblBaudRate, Me.cboBaudRate, Me.lblParity, Me.cboParity, Me.lblDataBit, Me.cboDataBit, Me.lblStopBit, Me.cboStopBit, Me.lblStartingCharacter, Me.txtStartingCharacter, Me.lblEndingChar, Me.txtEndingChar})
        Me.grpSerial.Location = New System.Drawing.Point(12, 44)
        Me.grpSerial.Name = "grpSerial"
        Me.grpSerial.Size = New System.Drawing.Size(320, 250)
        Me.grpSerial.Text = "Serial Scale"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(138, 304)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(238, 304)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "Cancel"
        '
        'frmScale
        '
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(344, 350)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblScaleMode, Me.cboScaleMode, Me.grpIP, Me.grpSerial, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scale"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpIP As System.Windows.Forms.GroupBox
    Friend WithEvents grpSerial As System.Windows.Forms.GroupBox
    Friend WithEvents lblScaleMode As System.Windows.Forms.Label
    Friend WithEvents cboScaleMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblIPScaleNm As System.Windows.Forms.Label
    Friend WithEvents txtIPScaleNm As System.Windows.Forms.TextBox
    Friend WithEvents lblIPAddress As System.Windows.Forms.Label
    Friend WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents lblIPStartChar As System.Windows.Forms.Label
    Friend WithEvents txtIPStartChar As System.Windows.Forms.TextBox
    Friend WithEvents lblIPEndChar As System.Windows.Forms.Label
    Friend WithEvents txtIPEndChar As System.Windows.Forms.TextBox
    Friend WithEvents lblScaleName As System.Windows.Forms.Label
    Friend WithEvents txtScaleName As System.Windows.Forms.TextBox
    Friend WithEvents lblComPort As System.Windows.Forms.Label
    Friend WithEvents cboComPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblBaudRate As System.Windows.Forms.Label
    Friend WithEvents cboBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents lblParity As System.Windows.Forms.Label
    Friend WithEvents cboParity As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataBit As System.Windows.Forms.Label
    Friend WithEvents cboDataBit As System.Windows.Forms.ComboBox
    Friend WithEvents lblStopBit As System.Windows.Forms.Label
    Friend WithEvents cboStopBit As System.Windows.Forms.ComboBox
    Friend WithEvents lblStartingCharacter As System.Windows.Forms.Label
    Friend WithEvents txtStartingCharacter As System.Windows.Forms.TextBox
    Friend WithEvents lblEndingChar As System.Windows.Forms.Label
    Friend WithEvents txtEndingChar As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As eDockButton
    Friend WithEvents cmdCancel As eDockButton
End Class
