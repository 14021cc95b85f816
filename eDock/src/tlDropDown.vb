' Specialises the Telerik drop-down list with 12 pt Segoe UI text, 50-pixel rows, wide scroll and
' arrow parts and the Windows8 theme. When the popup opens, it is widened to fit the widest item
' text. Its height is then set from the room below the control and the parent panel, and on
' frmMain its screen position is set too. Closing is deferred: the first close request is
' cancelled and starts a 20 ms timer, and the timer's tick clears shouldCancel and closes the
' popup, so that second request goes through. PopupClosed then re-arms shouldCancel for the next
' opening.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.ComponentModel

Public Class tlDropDown
    Inherits RadDropDownList
    ''' <summary>
    ''' Started only by a cancelled close request; its tick carries out the deferred close.
    ''' </summary>
    Private WithEvents timer As New Timer()
    ''' <summary>
    ''' True while close requests are blocked; only timer_Tick clears it, just before closing, and
    ''' tlDropDown_PopupClosed sets it again after every close.
    ''' </summary>
    Private shouldCancel As Boolean

    Public Sub New()
        MyBase.New()

        shouldCancel = True
        shouldCancel = True
        timer = New Timer()
        timer.Interval = 20

        '  Subscribe to the tick event
        AddHandler timer.Tick, AddressOf timer_Tick

        ' Hooked on the popup form rather than the control, so clicks on list items reach
        ' Popup_MouseUp.
        AddHandler Me.DropDownListElement.Popup.MouseUp, AddressOf Popup_MouseUp

        DropDownListElement.DefaultItemsCountInDropDown = 8
        ' Selection-only style: the text cannot be edited, and typing drives the keyboard search
        ' and Append auto-complete.
        Me.DropDownStyle = RadDropDownStyle.DropDownList
        Me.DropDownListElement.EditableElement.TextAlignment = ContentAlignment.MiddleLeft
        '   Extends keeboard search
        Me.DropDownListElement.ListElement.KeyboardSearchResetInterval = 2000
        ' The 50-pixel row height is also the divisor tlDropDown_PopupOpening uses to count how
        ' many rows fit below the control.
        Me.ListElement.ItemHeight = 50
        Me.ListElement.Font = New Font("Segoe UI", 12)
        Me.Font = New Font("Segoe UI", 12)

        '  Set the thumb length proportion to 0 (only the default minimal size matters) 
        Me.ListElement.VScrollBar.ThumbLengthProportion = 0
        Me.ListElement.VScrollBar.MinThumbLength = 50

        Me.ListElement.VScrollBar.MinSize = New Size(40, 0)
        Me.DropDownListElement.ArrowButton.MinSize = New Size(40, 0)

        Me.AutoCompleteMode = AutoCompleteMode.Append
        Me.AutoSize = False

        Me.DropDownListElement.MinSize = New Size(0, 40)

        ' AutoSize is off above, so this 40-pixel height is kept; it matches the element's minimum
        ' height.
        Me.Size = New Size(150, 40)
        Me.ThemeName = "Windows8"

        Me.Text = ""

    End Sub
    '   Stop timer altogether if popup closes
    Private Sub tlDropDown_PopupClosed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles Me.PopupClosed
        ' Stops the timer as well, in case the popup closed by another path before the timer
        ' ticked.
        Try
            shouldCancel = True
            timer.[Stop]()

        Catch ex As Exception
            General.ErrorHandler("tlDropDown", "tlDropDown_PopupClosed", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub tlDropDown_PopupClosing(sender As Object, args As Telerik.WinControls.UI.RadPopupClosingEventArgs) Handles Me.PopupClosing
        Try
            ' The first request is cancelled and starts the timer; the second, raised by
            ' CloseDropDown inside timer_Tick with shouldCancel False, is allowed through.
            args.Cancel = shouldCancel
            If shouldCancel Then
                timer.Start()
            End If

        Catch ex As Exception
            General.ErrorHandler("tlDropDown", "tlDropDown_PopupClosing", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub tlDropDown_PopupOpening(sender As Object, e As CancelEventArgs) Handles Me.PopupOpening
        ' Count ends as the widest item text in pixels, measured with the control's font.
        Dim Count% = 0
        For intCnt% = 0 To Me.Items.Count - 1
            Count% = Math.Max(Count%, TextRenderer.MeasureText(Me.Items(intCnt%).Text, Me.Font).Width)
        Next

        Dim dblBottom% = 0
        Dim intItemsCount% = 2
        ' Rows that fit between the control's top and the parent's bottom, at 50 px each. With
        ' parent height 600 and Y 100, that is 500 / 50 = 10. With 4 items it becomes 4; with 20
        ' items it becomes 9.
        dblBottom = Me.Parent.Height - Me.Location.Y
        intItemsCount = Math.Floor(dblBottom / 50)
        If Me.Items.Count < intItemsCount Then
            intItemsCount = Me.Items.Count
        Else
            intItemsCount = intItemsCount - 1
        End If

        ' Adds twice the scroll bar width so the widest text is not covered by the bar.
        If Me.ListElement.VScrollBar.VsbVisible Then Count = Count + (Me.ListElement.VScrollBar.Size.Width * 2)

        ' Half of the outer-minus-client width is taken as one side border, and the top offset is
        ' the remaining vertical frame after two such borders. Borderless forms zero these offsets
        ' and the 8-pixel top gap.
        Dim intLeftOffset% = (Me.FindForm.Width - Me.FindForm.ClientSize.Width) / 2
        Dim intTopOffset% = Me.FindForm.Height - Me.FindForm.ClientSize.Height - (2 * intLeftOffset)
        Dim intTopDiff% = 8
        Dim intLeftDiff% = 0

        If Me.FindForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None Then
            intLeftOffset% = 0
            intTopOffset% = 0
            intTopDiff% = 0
        End If

        ' The popup is only ever widened here, never narrowed.
        If Me.DropDownListElement.Popup.Width < Count Then
            Me.DropDownListElement.Popup.Width = Count
        End If

        ' Known parent panels add pixel offsets and extra rows. The offsets matter only for the
        ' frmMain position below, while the extra rows feed every height branch. For example,
        ' PanelPRItemRoute turns 9 rows into 19 before the cap.
        If Me.Parent.Name = "PanelAttributesPlasticDtl" Then
            intTopDiff% = intTopDiff + 490
            intLeftDiff% = intLeftDiff% + 270
            intItemsCount% = intItemsCount + 5
        ElseIf Me.Parent.Name = "PanelPRItemFields" Then
            intTopDiff% = intTopDiff + 5
            intLeftDiff% = intLeftDiff% + 215
            intItemsCount% = intItemsCount + 5
        ElseIf Me.Parent.Name = "PanelRcvItemDetail" Then
            intTopDiff% = intTopDiff + 0
            intLeftDiff% = intLeftDiff% + 0
        ElseIf Me.Parent.Name = "PanelPRItemRoute" Then
            intTopDiff% = intTopDiff + 5
            intLeftDiff% = intLeftDiff% + 215
            intItemsCount% = intItemsCount + 10
        ElseIf Me.Parent.Name = "PanelRcvItemRolls" Or Me.Parent.Name = "PanelRcvItemPlastics" Or Me.Parent.Name = "PanelRcvItemDefault" Then
            intTopDiff% = intTopDiff + 5
            intLeftDiff% = intLeftDiff% + 215
            intItemsCount% = intItemsCount + 5

        ElseIf Me.Parent.Name = "pnlChkRoll" Or Me.Parent.Name = "pnlChkSheet" Or Me.Parent.Name = "pnlChkDefault" Or Me.Parent.Name = "pnlChkDefault" Or Me.Parent.Name = "pnlChkPlastic" Then
            intTopDiff% = intTopDiff + 100
            intLeftDiff% = intLeftDiff% - 0
            intItemsCount% = intItemsCount + 5

        ElseIf Me.Parent.Name = "PanelHeader" Then
            intLeftDiff% = intLeftDiff% - 0
            intItemsCount% = intItemsCount + 10
        End If

        ' Caps rows at the item count, so on frmMain the popup is no taller than its items need;
        ' the other branches add four rows after this cap.
        If Me.Items.Count < intItemsCount Then intItemsCount = Me.Items.Count

        If Me.FindForm.Name = "frmMain" Then
            Dim args = TryCast(e, Telerik.WinControls.UI.RadPopupOpeningEventArgs)
            ' Screen position just below the control: the form's screen origin plus frame offsets,
            ' the parent's and the control's locations, the control's height, and the per-panel
            ' offsets.
            args.CustomLocation = New Point(Me.FindForm.Location.X + intLeftOffset + Me.Parent.Location.X + Me.Location.X + intLeftDiff, Me.FindForm.Location.Y + intTopOffset + Me.Parent.Location.Y + Me.Location.Y + Me.Height + intTopDiff)
            ' Height is rows times item height plus one pixel; with 5 rows of 50 px that gives
            ' 251.
            Me.DropDownListElement.Popup.Height = (intItemsCount * Me.DropDownListElement.ItemHeight()) + 1
        ElseIf Me.FindForm.Name = "frmBalanceGrade" Then
            ' With fewer than 8 items the exact row count is used; otherwise four extra rows are
            ' added.
            If Me.Items.Count < 8 Then
                Me.DropDownListElement.Popup.Height = (intItemsCount * Me.DropDownListElement.ItemHeight()) + 1
            Else
                Me.DropDownListElement.Popup.Height = ((intItemsCount + 4) * Me.DropDownListElement.ItemHeight()) + 1
            End If

        Else
            Me.DropDownListElement.Popup.Height = ((intItemsCount + 4) * Me.DropDownListElement.ItemHeight()) + 1

        End If
    End Sub


    ''' <summary>
    ''' Returns True only for the parent name "PanelAttributesPlasticDtl", boxed as Object.
    ''' </summary>
    Private Function DontFormatDD(ParentName As String) As Object
        Dim blnPrs As Boolean = False
        If ParentName = "PanelAttributesPlasticDtl" Then
            blnPrs = True
        End If
        Return blnPrs
    End Function

    ''' <summary>
    ''' Runs each time a list item is formatted. It leaves only a 1-pixel light gray bottom border
    ''' as a row separator and re-applies the 12 pt font.
    ''' </summary>
    Private Sub tlDropDown_VisualListItemFormatting(sender As Object, args As Telerik.WinControls.UI.VisualItemFormattingEventArgs) Handles Me.VisualListItemFormatting
        args.VisualItem.BorderBoxStyle = Telerik.WinControls.BorderBoxStyle.FourBorders
        args.VisualItem.BorderBottomColor = Color.LightGray
        args.VisualItem.DrawBorder = True
        args.VisualItem.BorderTopWidth = 0
        args.VisualItem.BorderLeftWidth = 0
        args.VisualItem.BorderRightWidth = 0
        args.VisualItem.BorderBottomWidth = 1
        args.VisualItem.Font = New Font("Segoe UI", 12)
    End Sub


    ''' <summary>
    ''' If the popup is no longer visible, nothing happens here, and tlDropDown_PopupClosed is what
    ''' stops the timer.
    ''' </summary>
    Private Sub timer_Tick(sender As Object, e As EventArgs)
        Try
            If Me.IsPopupVisible Then
                shouldCancel = False
                Me.CloseDropDown()
                timer.Stop()
            End If

        Catch ex As Exception
            General.ErrorHandler("tlDropDown", "timer_Tick", ex.Message, 1, ex)
        End Try
    End Sub

    Private Sub Popup_MouseUp(sender As Object, e As MouseEventArgs)
        Dim popup As DropDownPopupForm = TryCast(sender, DropDownPopupForm)
        ' Looks up the list item under the pointer in popup coordinates; clicks on anything other
        ' than an item are ignored.
        Dim visElement As Telerik.WinControls.UI.RadListVisualItem = TryCast(popup.ElementTree.GetElementAtPoint(e.Location), Telerik.WinControls.UI.RadListVisualItem)
        If visElement IsNot Nothing Then
            ' Applies an opacity animation from 1.0 to 1.0 to the clicked item.
            Dim animation As New AnimatedPropertySetting(Telerik.WinControls.VisualElement.OpacityProperty, 1.0, 1.0, 80, 1)
            animation.ApplyValue(visElement)
        End If
    End Sub

End Class
