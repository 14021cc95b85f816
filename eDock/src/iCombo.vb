''' <summary>
''' Wraps a ComboBox in panels and a drop-down picture so it looks like a flat, bordered combo that
''' turns blue while focused. Clicking the picture or any surrounding panel focuses the inner combo
''' and opens its list. Focus and drop-down handlers share the job of setting the colors: GotFocus
''' and DropDownClosed apply the highlight, while DropDown and LostFocus restore white. The ComboBox
''' events are raised again with the control itself as sender, and properties such as Text,
''' SelectedIndex, SelectedItem and DropDownStyle pass through to the inner ComboBox.
''' </summary>
Public Class iCombo

#Region "Control de Focus y BackColor"

    Private Sub Panel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel.Paint
        ControlPaint.DrawBorder(e.Graphics, Panel.ClientRectangle, Color.DarkGray, ButtonBorderStyle.Solid)
    End Sub

#End Region

#Region "Funciones Propias Control"

    ''' <summary>
    ''' Raised for clicks on the picture and the panels that PictureBox_Click handles.
    ''' </summary>
    Public Event Click(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub PictureBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox.Click, PanelSelected.Click, PanelWhite.Click, Panel.Click

        ' The list is opened only when the sender is not a ComboBox, but Click is raised either
        ' way. Resetting the image to index 0 clears the hover image, since the drop-down takes
        ' the mouse away.
        If Not TypeOf sender Is System.Windows.Forms.ComboBox Then
            ComboBox.Focus()
            ComboBox.DroppedDown = True
            PictureBox.Image = imDropDown.Images(0)
            PictureBox.SizeMode = PictureBoxSizeMode.CenterImage
        End If

        RaiseEvent Click(Me, e)

    End Sub

    ''' <summary>
    ''' Index 1 of imDropDown is the hover image and index 0 is the normal one.
    ''' </summary>
    Private Sub PictureBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox.MouseHover
        PictureBox.Image = imDropDown.Images(1)
        PictureBox.SizeMode = PictureBoxSizeMode.CenterImage
    End Sub

    Private Sub PictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox.MouseLeave
        PictureBox.Image = imDropDown.Images(0)
        PictureBox.SizeMode = PictureBoxSizeMode.CenterImage
    End Sub

    ''' <summary>
    ''' While the list is open the combo is shown white even though it keeps focus.
    ''' </summary>
    Private Sub ComboBox_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.DropDown
        PanelSelected.BackColor = Color.White
        ComboBox.BackColor = Color.White
        ComboBox.ForeColor = Color.Black
    End Sub

    Private Sub ComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.DropDownClosed
        ' Reapplies the highlight only if focus stayed in the combo. If focus moved away,
        ' LostFocus has already set white.
        If ComboBox.Focused Then
            PanelSelected.BackColor = Color.FromArgb(43, 155, 255)
            ComboBox.BackColor = Color.FromArgb(43, 155, 255)
            ComboBox.ForeColor = Color.White
        End If
    End Sub

    Private Sub ComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.GotFocus
        PanelSelected.BackColor = Color.FromArgb(43, 155, 255)
        ComboBox.BackColor = Color.FromArgb(43, 155, 255)
        ComboBox.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Declared with EventArgs but raised with a KeyEventArgs, so subscribers must cast e to read
    ''' the key. PreviewKeyDown below works the same way with PreviewKeyDownEventArgs.
    ''' </summary>
    Public Event KeyDown(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub ComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    Private Sub ComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.LostFocus
        PanelSelected.BackColor = Color.White
        ComboBox.BackColor = Color.White
        ComboBox.ForeColor = Color.Black
    End Sub

    Public Event PreviewKeyDown(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub ComboBox_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles ComboBox.PreviewKeyDown
        RaiseEvent PreviewKeyDown(Me, e)
    End Sub

    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.SelectedIndexChanged
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Each child is enabled or disabled together with the control. When disabled, every back color
    ''' becomes SystemColors.Control, giving the usual gray look.
    ''' </summary>
    Private Sub iCombo_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Panel.BackColor = Color.White
            PanelSelected.BackColor = Color.White
            PanelWhite.BackColor = Color.White
            ComboBox.BackColor = Color.White
            Panel.Enabled = True
            ComboBox.Enabled = True
            PictureBox.Enabled = True
            PanelSelected.Enabled = True
            PanelWhite.Enabled = True
        Else
            Panel.BackColor = SystemColors.Control
            PanelSelected.BackColor = SystemColors.Control
            PanelWhite.BackColor = SystemColors.Control
            ComboBox.BackColor = SystemColors.Control
            Panel.Enabled = False
            ComboBox.Enabled = False
            PictureBox.Enabled = False
            PanelSelected.Enabled = False
            PanelWhite.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Focus that lands on the control or its panels is passed to the inner combo, so its GotFocus
    ''' handler applies the highlight.
    ''' </summary>
    Private Sub iCombo_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus, Panel.GotFocus, PanelSelected.GotFocus, PanelWhite.GotFocus
        ComboBox.Focus()
    End Sub

    ''' <summary>
    ''' Asks for a repaint of the control after every resize.
    ''' </summary>
    Private Sub iCombo_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Invalidate()
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Must follow InitializeComponent, because it reads the combo's designed size. It clips
        ' the combo to a rectangle starting 4 pixels in from the top and left. For example, a
        ' 120x21 combo keeps x 4 to 118 and y 4 to 17, which hides its native border. The clip is
        ' not recomputed on resize.
        Dim myRegRect As New Rectangle(4, 4, ComboBox.Width - 6, ComboBox.Height - 8)
        ComboBox.Region = New Region(myRegRect)
    End Sub

#End Region

    ''' <summary>
    ''' These attributes make the property visible in the designer and the property grid, available
    ''' for data binding, and written into designer code.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> <System.ComponentModel.Browsable(True)> <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Overrides Property Text() As String
        Get
            Return ComboBox.Text
        End Get
        Set(ByVal value As String)
            ComboBox.Text = value
        End Set
    End Property

    <System.ComponentModel.Bindable(True)> <System.ComponentModel.Browsable(True)> <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property SelectedIndex() As Integer
        Get
            Return ComboBox.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ComboBox.SelectedIndex = value
        End Set
    End Property

    <System.ComponentModel.Bindable(True)> <System.ComponentModel.Browsable(True)> <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return ComboBox.DropDownStyle
        End Get
        Set(ByVal value As System.Windows.Forms.ComboBoxStyle)
            ComboBox.DropDownStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same text as Text; the setter converts the given object with CStr.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> <System.ComponentModel.Browsable(True)> <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property Value() As Object
        Get
            Return ComboBox.Text
        End Get
        Set(ByVal value As Object)
            ComboBox.Text = CStr(value)
        End Set
    End Property

    Public Property SelectedItem() As Object
        Get
            Return ComboBox.SelectedItem
        End Get
        Set(ByVal value As Object)
            ComboBox.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the inner combo directly, for example to fill its Items. The setter replaces the
    ''' field with the given combo cast to eComboBox.
    ''' </summary>
    Public Property cb() As System.Windows.Forms.ComboBox

        Get
            Return ComboBox
        End Get
        Set(ByVal value As System.Windows.Forms.ComboBox)
            ComboBox = CType(value, eComboBox)
        End Set
    End Property

End Class
