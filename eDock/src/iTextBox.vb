' A user control that wraps a TextBox inside a bordered Panel and forwards most text box
' properties to that inner TextBox. It shows a gray placeholder while the box is empty, clears it
' on Enter, restores it on Leave, and the Text getter hides it from callers. On Enter it selects
' all text and, when GOSK is True, writes on-screen keyboard values under a per-user registry key.
' OSKNumpad picks which set of values is written. ResizeForm keeps the Panel sized to the control
' and the TextBox inset within it, both at construction and on every resize.
Imports Microsoft.Win32
Imports System.ComponentModel

Public Class iTextBox
    Private _PlaceHolder As String = ""
    Private _OSKNumpad As Boolean = False
    Const OSKPath As String = "Software\\Microsoft\\TabletTip\\1.7"
    ''' <summary>
    ''' Opened or created once per instance when the field initializes, as a writable key.
    ''' TextBox_Enter writes to it.
    ''' </summary>
    Dim OSKRegKey As RegistryKey = Registry.CurrentUser.CreateSubKey(OSKPath)
    ''' <summary>
    ''' These three events hide the base control events of the same name. The handlers near the end
    ''' raise them with the inner TextBox as sender. TextChanged also fires when the placeholder
    ''' itself is written into the box.
    ''' </summary>
    Public Event TextChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    Public Event KeyUp(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Gets or sets text associated with this control
    ''' </summary>
    ''' <returns>The text associated with this control.</returns>
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    <Bindable(True)>
    Public Overrides Property Text As String
        Get
            ' Both sides are trimmed. With placeholder "Name" and box text "Name ", this returns
            ' "". A user who types the placeholder text also gets "". With an empty placeholder, a
            ' box of only spaces returns "".
            If TextBox.Text.Trim = _PlaceHolder.Trim Then
                Return ""
            Else
                Return TextBox.Text
            End If
        End Get
        Set(value As String)
            TextBox.Text = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    <Bindable(True)>
    Public Property PlaceHolder() As String
        Get
            Return _PlaceHolder
        End Get
        Set(ByVal value As String)
            _PlaceHolder = value
            ' The placeholder is only shown when the box is blank after trimming. Otherwise the
            ' existing text stays and is drawn black.
            If TextBox.Text.Trim = "" And _PlaceHolder <> "" Then
                TextBox.Text = _PlaceHolder
                TextBox.ForeColor = Color.Gray
            Else
                TextBox.ForeColor = Color.Black
            End If
        End Set
    End Property

    ''' <summary>
    ''' Determines the text alignment of the underlying
    ''' text box control.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property TextAlign As HorizontalAlignment
        Get
            Return TextBox.TextAlign
        End Get
        Set(value As HorizontalAlignment)
            TextBox.TextAlign = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the background color for the control
    ''' </summary>
    ''' <returns>A <see cref="T:System.Drawing.Color" /> that represents the background color of the control. The default is the value of the <see cref="P:System.Windows.Forms.Control.DefaultBackColor" /> property.</returns>
    ''' <PermissionSet><IPermission class="System.Security.Permissions.EnvironmentPermission, mscorlib, Version=2.0.3600.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" version="1" Unrestricted="true" /><IPermission class="System.Security.Permissions.SecurityPermission, mscorlib, Version=2.0.3600.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" version="1" Flags="UnmanagedCode" /></PermissionSet>
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Overrides Property BackColor As Color
        Get
            Return TextBox.BackColor
        End Get
        Set(value As Color)
            TextBox.BackColor = value
            ' The Panel is colored too, so the margin around the inset TextBox matches it.
            Panel.BackColor = value
        End Set
    End Property


    ''' <summary>
    ''' Determines the appearance of a password on the text box control.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property PasswordChar As Char
        Get
            Return TextBox.PasswordChar
        End Get
        Set(value As Char)
            TextBox.PasswordChar = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property Multiline As Boolean
        Get
            Return TextBox.Multiline
        End Get
        Set(value As Boolean)
            TextBox.Multiline = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property CharacterCasing As CharacterCasing
        Get
            Return TextBox.CharacterCasing
        End Get
        Set(value As CharacterCasing)
            TextBox.CharacterCasing = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether the text in the underlying text box is
    ''' read-only or not
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property ReadOnlyText As Boolean
        Get
            Return TextBox.ReadOnly
        End Get
        Set(value As Boolean)
            TextBox.ReadOnly = value
            If value = True Then
                ' Only the surrounding Panel is recolored here. The inner TextBox colour is left
                ' as the ReadOnly setting leaves it.
                Panel.BackColor = SystemColors.Control
            Else
                Panel.BackColor = Color.White
            End If

        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property OSKNumpad As Boolean
        Get
            ' Only stored here. TextBox_Enter reads it to choose which registry values to write.
            Return _OSKNumpad
        End Get
        Set(value As Boolean)
            _OSKNumpad = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property AutoCompleteMode As String
        Get
            ' Exposed as String, so the text box's enumeration value is converted implicitly in
            ' both directions.
            Return TextBox.AutoCompleteMode
        End Get
        Set(value As String)
            TextBox.AutoCompleteMode = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property AutoCompleteSource As String
        Get
            Return TextBox.AutoCompleteSource
        End Get
        Set(value As String)
            TextBox.AutoCompleteSource = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Bindable(True)> _
    Public Property AutoCompleteCustomSource As AutoCompleteStringCollection
        Get
            Return TextBox.AutoCompleteCustomSource
        End Get
        Set(value As AutoCompleteStringCollection)
            TextBox.AutoCompleteCustomSource = value
        End Set
    End Property

    ''' <summary>
    ''' Focus is always handed to the inner TextBox, so that is where focus is reported from.
    ''' </summary>
    Public Overrides ReadOnly Property Focused As Boolean
        Get
            Return TextBox.Focused
        End Get
    End Property

    ''' <summary>
    ''' Gives callers direct access to the inner TextBox for anything these wrappers do not forward.
    ''' </summary>
    Public ReadOnly Property txt As TextBox
        Get
            Return TextBox
        End Get
    End Property

    Private Sub Panel1_Click(sender As Object, e As EventArgs) Handles Panel.Click
        ' Clicks on the Panel margin around the TextBox move focus into the TextBox.
        TextBox.Focus()
    End Sub

    Private Sub Panel1_GotFocus(sender As Object, e As EventArgs) Handles Panel.GotFocus
        TextBox.Focus()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel.Paint
        ' Draws a one-pixel dark gray border around the Panel, which fills the whole control.
        ControlPaint.DrawBorder(e.Graphics, Me.Panel.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' An I-beam over the Panel margin makes the whole control read as a text field.
        Panel.Cursor = Cursors.IBeam
        ResizeForm()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub TextBox_Enter(sender As Object, e As EventArgs) Handles TextBox.Enter
        Try
            ' The placeholder is cleared before the selection is set. That way the select-all
            ' covers real text only. Placeholder "Search" gives an empty box with length 0, while
            ' "abc" selects characters 0 to 3.
            If TextBox.Text.Trim = _PlaceHolder.Trim Then TextBox.Text = ""
            TextBox.ForeColor = Color.Black
            TextBox.SelectionStart = 0
            TextBox.SelectionLength = TextBox.Text.Length
            If GOSK = True Then
                ' Registry write failures are swallowed here, so they never reach the outer
                ' handler and its prompt.
                Try
                    If _OSKNumpad Then
                        OSKRegKey.SetValue("KeyboardLayoutPreference", 1, RegistryValueKind.DWord)
                        OSKRegKey.SetValue("LastUsedModalityWasHandwriting", 0, RegistryValueKind.DWord)
                        OSKRegKey.SetValue("EdgeTargetDockedState", 0, RegistryValueKind.DWord)
                        OSKRegKey.SetValue("ThumbKeyboardSizePreference", 2, RegistryValueKind.DWord)
                    Else
                        OSKRegKey.SetValue("EdgeTargetDockedState", 0, RegistryValueKind.DWord)
                        OSKRegKey.SetValue("KeyboardLayoutPreference", 0, RegistryValueKind.DWord)
                        OSKRegKey.SetValue("LastUsedModalityWasHandwriting", 0, RegistryValueKind.DWord)
                    End If
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ErrorHandler("iTextBox", "Enter", ex.Message, 1, ex)
            ' Answering Yes turns GOSK off and stores it with SaveSetting. It then walks TextBox
            ' to Panel to iTextBox to its form, expecting a frmMain, to uncheck chkOSK. A failed
            ' cast at any step just exits.
            If MsgBox("Disable on screen keyboard feature?", vbInformation + vbYesNo, "Keyboard") = vbYes Then
                GOSK = False
                SaveSetting("eDock", "Settings", "OSK", GOSK)
                Dim oValue = TryCast(sender, TextBox)
                If IsNothing(oValue) Then Exit Sub
                Dim oParent = TryCast(oValue.Parent, Panel)
                If IsNothing(oParent) Then Exit Sub
                Dim oiTextBox = TryCast(oParent.Parent, iTextBox)
                If IsNothing(oiTextBox) Then Exit Sub
                Dim [of] = TryCast(oiTextBox.ParentForm, frmMain)
                If IsNothing([of]) Then Exit Sub
                [of].chkOSK.Checked = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The user control itself never keeps focus; it passes it straight to the inner TextBox.
    ''' </summary>
    Private Sub iTextBox_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        TextBox.Focus()
    End Sub

    Private Sub iTextBox_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeForm()
    End Sub

    Private Sub ResizeForm()
        ' The Panel fills the control. The TextBox is 8 pixels narrower and 2 pixels shorter than
        ' the Panel, and its left edge is not set here.
        Panel.Width = Me.Width
        TextBox.Width = Me.Width - 8
        Panel.Height = Me.Height
        TextBox.Height = Panel.Height - 2
        If TextBox.Multiline Then
            TextBox.Top = Panel.Top + 1
        Else
            ' Centers a single-line box vertically. The division yields a Double, which is rounded
            ' when assigned to Top. With a Panel height of 25 and a TextBox height of 20, the
            ' result is 12.5 - 10 = 2.5, which rounds to 2.
            TextBox.Top = (Panel.Height / 2) - (TextBox.Height / 2)
        End If
        ' Pending messages are processed before the control is marked for repaint.
        Application.DoEvents()
        Me.Invalidate()
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox.KeyPress
        RaiseEvent KeyPress(sender, e)
    End Sub

    Private Sub TextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox.KeyUp
        RaiseEvent KeyUp(sender, e)
    End Sub

    Private Sub TextBox_Leave(sender As Object, e As EventArgs) Handles TextBox.Leave
        Try
            ' Unlike Enter, this test does not trim the placeholder. A box holding only spaces,
            ' under a non-empty placeholder, keeps its spaces rather than getting the placeholder
            ' back.
            If (TextBox.Text = "" Or TextBox.Text.Trim = _PlaceHolder) And _PlaceHolder <> "" Then
                TextBox.Text = _PlaceHolder
                TextBox.ForeColor = Color.Gray
            End If
            ' The selection is hidden once focus leaves, so the select-all done on Enter is not
            ' drawn while the box is inactive.
            TextBox.HideSelection = True
            CloseOSK()
        Catch ex As Exception
            ErrorHandler("iTextBox", "TextBox_Leave", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub TextBox_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox.MouseDown
        ' Every mouse press selects the whole text again, matching the select-all done in
        ' TextBox_Enter.
        TextBox.SelectAll()
    End Sub

    Private Sub TextBox_TextChanged(sender As Object, e As EventArgs) Handles TextBox.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Lets callers select all text in the inner TextBox without going through txt.
    ''' </summary>
    Public Sub SelectAll()
        TextBox.SelectAll()
    End Sub

End Class
