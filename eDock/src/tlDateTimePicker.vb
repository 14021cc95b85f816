' Telerik date picker sized for touch: a fixed 130 by 40 box with a 12-point font, short date
' format, and a 400 by 400 calendar. The calendar's header, arrow, navigation buttons and Today
' button are enlarged to about 40 pixels. All settings are made once in the constructor, with the
' Windows8 theme applied last.
Imports System.Windows.Forms
Imports Telerik.WinControls.UI
Imports System.Drawing
Imports Telerik.WinControls

Public class tlDateTimePicker 
	Inherits RadDateTimePicker

	Public Sub New()
           MyBase.New()
            'Change Font Because Ridick Font is For Poopy Butts
            Me.AutoSize = False
            ' AutoSize is turned off just above, so this fixed size holds.
            Me.Size = New Size(130, 40)
            Me.Font = New System.Drawing.Font("Segoe UI", 12)

            Me.Format = DateTimePickerFormat.Short
            Me.DateTimePickerElement.ArrowButton.MinSize = New Size(40, 0)

            'Makees The Little Arrow's Work with Fat Fingers
            Me.DateTimePickerElement.Calendar.HeaderNavigationMode = Telerik.WinControls.UI.HeaderNavigationMode.MonthYearCalendar


            '<--------------------------------------------------------------------------------------------------
            '<--------------------------------------Change Size of Legend---------------------------------------
            '<----------------------------Calendar Estimated Measurements
            Me.DateTimePickerElement.CalendarSize = New Size(400, 400)
            Me.DateTimePickerElement.Calendar.HeaderHeight = 40
            ' All later uses of behaviour need the current behavior to be a
            ' RadDateTimePickerCalendar, since TryCast yields Nothing for any other type.
            Dim behaviour As RadDateTimePickerCalendar = TryCast(DateTimePickerElement.GetCurrentBehavior(), RadDateTimePickerCalendar)
            behaviour.DropDownMinSize = New Size(320, 300)
            '<--------------------------------------------------------------------------------------------------


            '<--------------------------------------------------------------------------------------------------
            'Change the Size of Today and Clear ButtonsS------------------------------------------------------
            '<----------------------------Calendar Estimated Measurements
            '<--------------------------------------------------------------------------------------------------
            'Null Clear from the datepickerS------------------------------------------------------------------
            behaviour.Calendar.ShowFooter = True
            ' The footer stays shown for the Today button while Clear is collapsed, so the footer
            ' offers no way to null the value.
            behaviour.Calendar.ClearButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            behaviour.Calendar.TodayButton.AutoSize = False
            behaviour.Calendar.TodayButton.Size = New Size(70, 40)

            Dim c As RadCalendar = behaviour.Calendar
            Dim ce As RadCalendarElement = c.CalendarElement

            ' Only RadButtonElement children of the navigation bar's first child get the 40 by 40
            ' minimum; other elements keep their size.
            For Each element As RadElement In ce.CalendarNavigationElement.Children(0).Children
                If TypeOf element Is RadButtonElement Then
                    element.MinSize = New Size(40, 40)
                End If
            Next element
            Me.ThemeName = "Windows8"
           End Sub

End Class
