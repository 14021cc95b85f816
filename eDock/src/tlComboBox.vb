Imports System.Windows.Forms
Imports Telerik.WinControls.UI
Imports System.Drawing
Imports Telerik.WinControls

''' <summary>
''' Touch-sized drop-down list. A close request is deferred by one timer tick so the picked row
''' stays visible briefly before the popup closes.
''' </summary>
Public Class tlComboBox
    Inherits RadDropDownList

    Private WithEvents timer As New Timer()
    ''' <summary>
    ''' When True, the next PopupClosing is cancelled and the timer started. timer_Tick sets it
    ''' False so the following close goes through.
    ''' </summary>
    Dim shouldCancel As Boolean = True

    Public Sub New()
        MyBase.New()
        'Set the Run Cancel Method to True.
        shouldCancel = True

        'Run Custom timer to add smooth selecting animation 
        timer = New Timer()
        ' A deferred close happens on the first tick, about 20 ms after the cancelled close.
        timer.Interval = 20
        AddHandler timer.Tick, AddressOf timer_Tick

        'add Custom drop down feel/selection - flicker free
        AddHandler Me.DropDownListElement.Popup.MouseUp, AddressOf Popup_MouseUp

        '8 and 5 Item List in Free Dropdown is the Ideal Number
        Me.DropDownListElement.DefaultItemsCountInDropDown = 8

        'Used to Too Sensitive / Custom Formating
        Me.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        DirectCast(Me.DropDownListElement.EditableElement, Telerik.WinControls.UI.LightVisualElement).TextAlignment = System.Drawing.ContentAlignment.MiddleLeft


        '<--------------------------------------------------------------------------------------------------
        '<--------------------------------------Change Size of Legend Jump--------------------------------->
        '<-----------------------------------------KeyboardSearchResetInterval----------------------------->
        '<--------------------------------------------------------------------------------------------------
        'Changes response 
        Me.DropDownListElement.ListElement.KeyboardSearchResetInterval = 2000
        '<-getter/setter property for combobox to set the interval for erasing the item 
        '<--------------------------------------------------------------------------------------------------

        'Legend Change Sizes
        Me.ListElement.ItemHeight = 50
        ' The item height of 50 set above is also hard-coded in the row count in PopupOpening, so
        ' change both together.
        Me.ListElement.Font = New System.Drawing.Font("Segoe UI", 12)
        Me.Font = New System.Drawing.Font("Segoe UI", 14)
        Me.ListElement.VScrollBar.ThumbLengthProportion = 0
        Me.ListElement.VScrollBar.MinThumbLength = 50
        ' Minimum widths of 40 pixels keep the scroll bar and arrow button large enough for
        ' fingers.
        Me.ListElement.VScrollBar.MinSize = New Size(40, 0)
        Me.DropDownListElement.ArrowButton.MinSize = New Size(40, 0)


        Me.AutoCompleteMode = AutoCompleteMode.Append
        Me.AutoSize = False
        ' With AutoSize off, the 40-pixel height below is kept.
        Me.DropDownListElement.MinSize = New Size(0, 40)
        Me.Size = New Drawing.Size(150, 40)
        Me.ThemeName = "Windows8"
        Me.Text = ""
    End Sub

    ''' <summary>
    ''' Re-arm the deferral for the next close and drop any pending tick.
    ''' </summary>
    Private Sub tlDropDown_PopupClosed(sender As Object, args As RadPopupClosedEventArgs) Handles Me.PopupClosed
        shouldCancel = True
        timer.Stop()
    End Sub


    ''' <summary>
    ''' The first close is cancelled and handed to the timer. The close started by the tick passes
    ''' because shouldCancel is then False.
    ''' </summary>
    Private Sub tlDropDown_PopupClosing(sender As Object, args As RadPopupClosingEventArgs) Handles Me.PopupClosing
        args.Cancel = shouldCancel
        If shouldCancel Then timer.Start()
    End Sub

    ''' <summary>
    ''' Sizes the popup to the longest item and to the room below the control in its parent. On
    ''' frmMain it also sets the popup's screen position.
    ''' </summary>
    Private Sub tlDropDown_PopupOpening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.PopupOpening

        Dim largestLengthWidth As Integer = 0
        ''Used to find longest legend item width
        For i As Integer = 0 To Me.Items.Count - 1
            ' Measured with the control's 14 pt font, not the 12 pt list font.
            largestLengthWidth = Math.Max(largestLengthWidth, TextRenderer.MeasureText(Me.Items(i).Text, Me.Font).Width)
        Next

        '******************************************************
        '*************** SET FORM FACTORS *********************
        '******************************************************
        Dim MaxHeight As Integer = 0
        Dim DropdownItemsCount As Integer = 2

        'Generate the max height possible for our item
        MaxHeight = Me.Parent.Height - Me.Location.Y

        'How many combobox items can fit into that height?
        DropdownItemsCount = CInt(Math.Floor(MaxHeight / 50)) '50 = item height

        'If we have less items than the max items we would show, only show the number of items we have (-header -footer)
        If Me.Items.Count < DropdownItemsCount Then
            DropdownItemsCount = Me.Items.Count
        Else
            ' When not all items fit, one row is dropped. Example: parent 600 high, control at Y
            ' 200, so 400 / 50 = 8 rows, then 7.
            DropdownItemsCount = DropdownItemsCount - 1
        End If

        If Me.ListElement.VScrollBar.VsbVisible Then
            ' Widened by twice the scroll bar width so the text clears the bar.
            largestLengthWidth = largestLengthWidth + Me.ListElement.VScrollBar.Size.Width * 2
        End If

        'Form border adjustments
        Dim fBorder As Integer = CInt((Me.FindForm.Width - Me.FindForm.ClientSize.Width) / 2)
        ' Example: window 816 × 839 with client 800 × 800 gives border 8 and title bar 839 - 800 -
        ' 16 = 23.
        Dim fTitleBarHeight As Integer = (Me.FindForm.Height - Me.FindForm.ClientSize.Height) - 2 * fBorder
        Dim addX As Integer = 8
        Dim addY As Integer = 0
        '*THIS IS FOR POPUPS ON DIFFERENT PANELS 
        'Define Base Numbers and possible shifts from those base numbers
        If Me.FindForm.FormBorderStyle = FormBorderStyle.None Then
            ' A borderless form has no frame to step over, so all frame offsets are zero.
            fBorder = 0
            fTitleBarHeight = 0
            addX = 0
        End If

        'Widen the popup to fit the longest item
        If Me.DropDownListElement.Popup.Width < largestLengthWidth Then Me.DropDownListElement.Popup.Width = largestLengthWidth

        'Found Specific Popup's That Need Different Location
        If Me.Parent.Name = "PanelAttributesPlasticDtl" Then
            ' These cases match parent panel names exactly. A renamed panel falls back to the
            ' default placement and row count.
            addX = addX + 490
            addY = addY + 270
            DropdownItemsCount = DropdownItemsCount + 5
        ElseIf Me.Parent.Name = "PanelPRItemFields" Then
            addX = addX + 5
            addY = addY + 215
            DropdownItemsCount = DropdownItemsCount + 5
        ElseIf Me.Parent.Name = "PanelPRItemRoute" Then
            addX = addX + 5
            addY = addY + 215
            DropdownItemsCount = DropdownItemsCount + 10
        ElseIf (Me.Parent.Name = "PanelRcvItemRolls") Or (Me.Parent.Name = "PanelRcvItemPlastics") Or (Me.Parent.Name = "PanelRcvItemDefault") Then
            addX = addX + 5
            addY = addY + 215
            DropdownItemsCount = DropdownItemsCount + 5
        ElseIf (Me.Parent.Name = "pnlChkRoll") Or (Me.Parent.Name = "pnlChkSheet") Or (Me.Parent.Name = "pnlChkDefault") Or (Me.Parent.Name = "pnlChkDefault") Or (Me.Parent.Name = "pnlChkPlastic") Then
            addX = addX + 100
            addY = addY - 0
            DropdownItemsCount = DropdownItemsCount + 5
        End If


        ' The extra rows added per panel can never exceed the number of items. With no items, the
        ' count is 0.
        If Me.Items.Count < DropdownItemsCount Then DropdownItemsCount = Me.Items.Count

        If Me.FindForm.Name = "frmMain" Then
            Dim args As RadPopupOpeningEventArgs = TryCast(e, RadPopupOpeningEventArgs)
            ' Screen point built from the form origin, frame, parent position and control
            ' position, plus the per-panel shifts.
            args.CustomLocation = New Point(Me.FindForm.Location.X + fBorder + Me.Parent.Location.X + Me.Location.X + addY, Me.FindForm.Location.Y + fTitleBarHeight + Me.Parent.Location.Y + Me.Location.Y + Me.Height + addX)
            ' Example: 7 rows × 50 + 1 = 351 pixels.
            Me.DropDownListElement.Popup.Height = DropdownItemsCount * Me.DropDownListElement.ItemHeight + 1
        Else
            ' Four extra rows of height leave room for a header and scrolling. With no items, this
            ' is still 4 rows high.
            Me.DropDownListElement.Popup.Height = (DropdownItemsCount + 4) * Me.DropDownListElement.ItemHeight + 1 'Account for a header and scroll
        End If
    End Sub
    ''' <summary>
    ''' Returns True only for "PanelAttributesPlasticDtl", as a boxed Boolean.
    ''' </summary>
    Private Function DontFormatDD(ParentName As String) As Object
        Dim bOK As Object = False
        If ParentName = "PanelAttributesPlasticDtl" Then
            bOK = True
        End If
        Return bOK
    End Function

    ''' <summary>
    ''' Each row gets only a 1-pixel light gray bottom line as a separator.
    ''' </summary>
    Private Sub tlDropDown_VisualListItemFormatting(sender As Object, args As VisualItemFormattingEventArgs) Handles MyBase.VisualListItemFormatting
        args.VisualItem.BorderBoxStyle = BorderBoxStyle.FourBorders
        args.VisualItem.BorderBottomColor = Color.LightGray
        args.VisualItem.DrawBorder = True
        args.VisualItem.BorderTopWidth = 0
        args.VisualItem.BorderLeftWidth = 0
        args.VisualItem.BorderRightWidth = 0
        args.VisualItem.BorderBottomWidth = 1
        args.VisualItem.Font = New System.Drawing.Font("Segoe UI", 12)


    End Sub


    ''' <summary>
    ''' shouldCancel must be cleared before CloseDropDown, or PopupClosing would cancel this close
    ''' too.
    ''' </summary>
    Private Sub timer_Tick(sender As Object, e As EventArgs)
        'The Timer :) to be checked everytihng
        If IsPopupVisible Then
            shouldCancel = False
            CloseDropDown()

            'Turn it on/off
            timer.Stop()
        End If
    End Sub

    Private Sub Popup_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim dropDownForm As DropDownPopupForm = TryCast(sender, DropDownPopupForm)
        ' Releases that land off a list item give Nothing here and are ignored.
        Dim itemAtPoint As RadListVisualItem = TryCast(dropDownForm.ElementTree.GetElementAtPoint(e.Location), RadListVisualItem)

        If itemAtPoint IsNot Nothing Then
            'Animation of the item opacity
            Dim animation As New AnimatedPropertySetting(VisualElement.OpacityProperty, 1.0, 1.0, 80, 1)
            animation.ApplyValue(itemAtPoint)

        End If
    End Sub

End Class
