''' <summary>
''' A list row that shows three text columns over two panels and marks its selected state with a
''' background tint. Setting col1, col2 or col3 stores the text and copies it into the matching
''' label. Setting iSelected goes through iBackColor, which recolors both panels. Clicks, hovers,
''' mouse-downs and mouse-moves on the row or on any of its labels or panels are raised again as the
''' row's own events, with the row as sender, so a host subscribes once per row. iIndex is only
''' stored here, and resizing keeps Panel2 at a fixed offset from the right edge.
''' </summary>
Public Class iListItem
    '------------------------------------------------
    Public Event iListItem_iClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event iListItem_iHover(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event iListItem_iMouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event iListItem_iMouseMove(ByVal sender As Object, ByVal e As System.EventArgs)
    '------------------------------------------------
    Dim pCol1 As String
    Public Property col1() As String
        Get
            Return pCol1
        End Get
        Set(ByVal value As String)
            pCol1 = value
            ' The getter returns the field rather than the label text, so the two stay equal only
            ' while text is changed through this property.
            Label1.Text = pCol1
        End Set
    End Property
    '------------------------------------------------
    Dim pCol2 As String
    Public Property col2() As String
        Get
            Return pCol2
        End Get
        Set(ByVal value As String)
            pCol2 = value
            Label2.Text = pCol2
        End Set
    End Property
    '------------------------------------------------
    Dim pCol3 As String
    Public Property col3() As String
        Get
            Return pCol3
        End Get
        Set(ByVal value As String)
            pCol3 = value
            Label3.Text = pCol3
        End Set
    End Property
    '------------------------------------------------
    Dim pBackColor As Color
    Public Property iBackColor() As Color
        Get
            Return pBackColor
        End Get
        Set(ByVal value As Color)
            pBackColor = value
            ' Both panels get the same color, so the row reads as one block when its tint changes.
            Panel1.BackColor = pBackColor
            Panel2.BackColor = pBackColor
        End Set
    End Property
    '------------------------------------------------
    Dim pSelected As Boolean
    Public Property iSelected() As Boolean
        Get
            Return pSelected
        End Get
        Set(ByVal value As Boolean)
            pSelected = value
            ' Assigning through iBackColor rather than pBackColor is what changes the panels;
            ' selected rows get a pale yellow and unselected rows get white.
            If value = True Then
                iBackColor = Color.FromArgb(254, 255, 235)
            Else
                iBackColor = Color.White
            End If
        End Set
    End Property
    '--------------------------------------------------
    Dim pIndex As Integer
    Public Property iIndex() As Integer
        Get
            Return pIndex
        End Get
        Set(ByVal value As Integer)
            pIndex = value
        End Set
    End Property
    '------------------------------------------------
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        col1 = ""
        col2 = ""
        col3 = ""
        iBackColor = Color.White
        iSelected = False
        iIndex = 0
    End Sub
    '------------------------------------------------
    Private Sub iListItem_ClickEvent(ByVal sender As System.Object, e As System.EventArgs) _
    Handles Me.Click, Label1.Click, Label2.Click, Label3.Click, Panel1.Click, Panel2.Click
        ' Sender is replaced with the row itself, so a handler gets the row even when a label or
        ' panel was the control actually clicked.
        RaiseEvent iListItem_iClick(Me, e)
    End Sub
    '------------------------------------------------
    Private Sub iListItem_HoverEvent(ByVal sender As System.Object, e As System.EventArgs) _
    Handles Me.MouseHover, Label1.MouseHover, Label2.MouseHover, Label3.MouseHover, Panel1.MouseHover, Panel2.MouseHover
        RaiseEvent iListItem_iHover(Me, e)
    End Sub
    '------------------------------------------------
    Public Sub iListItem_MouseDown(sender As System.Object, e As System.EventArgs) _
    Handles Me.MouseDown, Label1.MouseDown, Label2.MouseDown, Label3.MouseDown, Panel1.MouseDown, Panel2.MouseDown
        ' The event args pass through unchanged, so a handler that casts e to MouseEventArgs gets
        ' coordinates relative to whichever child raised the event, not to the row.
        RaiseEvent iListItem_iMouseDown(Me, e)
    End Sub
    '------------------------------------------------
    Public Sub iListItem_MouseMove(sender As System.Object, e As System.EventArgs) _
    Handles Me.MouseMove, Label1.MouseMove, Label2.MouseMove, Label3.MouseMove, Panel1.MouseMove, Panel2.MouseMove
        RaiseEvent iListItem_iMouseMove(Me, e)
    End Sub
    '------------------------------------------------
    Private Sub Panel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Using p As New Pen(Color.DarkGray)
            ' The line positions come from the row's size, not Panel1's. For example, a 200 by 30
            ' row draws from (0,30) to (200,30) in Panel1's coordinates.
            e.Graphics.DrawLine(p, New Point(0, Me.Height), New Point(Me.Width, Me.Height))
        End Using

        'TOP/RIGHT TO BOTTOM/RIGHT
        Using p As New Pen(Brushes.DarkGray)
            e.Graphics.DrawLine(p, New Point(Me.Width, 0), New Point(Me.Width, Me.Height))
        End Using

    End Sub
    '------------------------------------------------
    Private Sub Panel2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Using p As New Pen(Brushes.DarkGray)
            ' The line sits at Width-1, the last pixel column of Panel2; for a 32-wide panel that
            ' is x=31.
            e.Graphics.DrawLine(p, New Point(Panel2.Width - 1, 0), New Point(Panel2.Width - 1, Me.Height))
        End Using
    End Sub
    '------------------------------------------------
    Private Sub iListItem_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        ' The left edge is kept 32 pixels in from the right, so a 300-wide row puts Panel2 at 268.
        Panel2.Left = Me.Width - 32
    End Sub
    '------------------------------------------------
End Class
