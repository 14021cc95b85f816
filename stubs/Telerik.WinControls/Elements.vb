' Stands in for the element tree, enums, event args and theme types of Telerik UI for WinForms.
' The real library can't be had here; this is a plain working replacement written from eDock's
' calls. The controls here draw with plain WinForms, so elements only keep the styling values set
' on them (every chain eDock walks returns a real object).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Telerik.WinControls

    Public Enum BorderBoxStyle
        SingleBorder
        FourBorders
    End Enum

    Public Enum ElementVisibility
        Visible
        Hidden
        Collapsed
    End Enum

    Public Enum GradientStyles
        Solid
    End Enum

    Public Enum RadDropDownStyle
        DropDownList
    End Enum

    Public Enum ValueResetFlags
        ' 32 is the value eDock passes in CType form (frmMain.TabsAndOpenTickets.vb).
        Local = 32
    End Enum

    Public Class RadElementCollection
        Inherits System.Collections.ObjectModel.Collection(Of RadElement)
    End Class

    ''' <summary>Base element: size, margin, visibility and child elements.</summary>
    Public Class RadElement
        ' Properties are named by their property name; ResetValue and AnimatedPropertySetting use it.
        Public Shared ReadOnly MarginProperty As String = "Margin"

        Public Property MinSize As Size
        Public Property Size As Size
        Public Property AutoSize As Boolean = True
        Public Property Margin As Padding
        Public Property Visibility As ElementVisibility = ElementVisibility.Visible
        Public ReadOnly Property Children As New RadElementCollection()

        ''' <summary>Puts the named property back to the value a new element of this kind has.</summary>
        Public Sub ResetValue(prop As Object, flags As ValueResetFlags)
            ' Takes the default from a fresh element of the same type made by its parameterless
            ' constructor, and ignores flags. Telerik's ResetValue instead clears the locally set
            ' value, so the property falls back to its style or default value.
            Dim p = Me.GetType().GetProperty(CStr(prop))
            If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(Me, p.GetValue(Activator.CreateInstance(Me.GetType())))
        End Sub
    End Class

    Public Class VisualElement
        Inherits RadElement
        ''' <summary>
        ''' No property named Opacity exists on these elements, so ResetValue and
        ''' AnimatedPropertySetting.ApplyValue with this name do nothing. In Telerik they change the
        ''' element's opacity.
        ''' </summary>
        Public Shared ReadOnly OpacityProperty As String = "Opacity"
        Public Shared ReadOnly FontProperty As String = "Font"

        Private _font As Font
        ''' <summary>Nothing (or reset) means the default control font.</summary>
        Public Property Font As Font
            Get
                Return If(_font, Control.DefaultFont)
            End Get
            Set(value As Font)
                _font = value
            End Set
        End Property
        Public Property ForeColor As Color = Color.Black
    End Class

    ''' <summary>Sets a property of an element to its end value (no frames are animated here).</summary>
    Public Class AnimatedPropertySetting
        Private ReadOnly prop As Object
        Private ReadOnly endValue As Object

        ''' <summary>
        ''' startValue, frames and interval are dropped. Telerik's AnimatedPropertySetting uses them
        ''' to step the value from start to end over time.
        ''' </summary>
        Public Sub New(prop As Object, startValue As Object, endValue As Object, frames As Integer, interval As Integer)
            Me.prop = prop
            Me.endValue = endValue
        End Sub

        Public Sub ApplyValue(element As RadElement)
            Dim p = element.GetType().GetProperty(CStr(prop))
            If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(element, Convert.ChangeType(endValue, p.PropertyType))
        End Sub
    End Class

    ''' <summary>Element tree of a popup. The drop-down list is a native list, so no element lies under any point.</summary>
    Public Class ComponentThemableElementTree
        Public Function GetElementAtPoint(pt As Point) As RadElement
            Return Nothing
        End Function
    End Class

    Public NotInheritable Class ThemeResolutionService
        Private Sub New()
        End Sub
        ''' <summary>
        ''' Only holds the name: setting it applies no theme, whereas in Telerik it sets the theme
        ''' that every control in the application uses.
        ''' </summary>
        Public Shared Property ApplicationThemeName As String
    End Class

End Namespace

Namespace Telerik.WinControls.Enumerations
    Public Enum ToggleState
        Off = 0
        [On] = 1
    End Enum
End Namespace

Namespace Telerik.WinControls.Primitives
    Public Class BorderPrimitive
        Inherits RadElement
    End Class

    Public Class CheckPrimitive
        Inherits RadElement
    End Class

    Public Class FillPrimitive
        Inherits RadElement
    End Class

    Public Class ImagePrimitive
        Inherits RadElement
        Public Property Image As Image
    End Class
End Namespace

Namespace Telerik.WinControls.Themes
    ''' <summary>Theme component dropped on forms; themes are not applied here.</summary>
    Public Class Windows8Theme
        Inherits Component
    End Class
End Namespace

' Namespaces eDock only imports: one placeholder type each so the Imports resolve.
Namespace Telerik.WinControls.Themes.Windows8
    Public NotInheritable Class Windows8NamespaceMarker
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace Telerik.WinControls.Data
    Public NotInheritable Class DataNamespaceMarker
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace Telerik.WinControls.UI.Docking
    Public NotInheritable Class DockingNamespaceMarker
        Private Sub New()
        End Sub
    End Class
End Namespace

Namespace Telerik.WinControls.UI.Data
    ''' <summary>Arguments of RadDropDownList.SelectedIndexChanged: the new position.</summary>
    Public Class PositionChangedEventArgs
        Inherits EventArgs
        Public Sub New(position As Integer)
            Me.Position = position
        End Sub
        Public ReadOnly Property Position As Integer
    End Class
End Namespace

Namespace Telerik.WinControls.UI

    Public Enum CheckBoxesPosition
        Top
    End Enum

    Public Enum HeaderNavigationMode
        MonthYearCalendar
    End Enum

    Public Enum ListViewType
        DetailsView
    End Enum

    Public Enum ScrollState
        AlwaysHide
    End Enum

    ''' <summary>Element with text, alignment and border styling.</summary>
    Public Class LightVisualElement
        Inherits VisualElement
        Public Shared ReadOnly DrawBorderProperty As String = "DrawBorder"
        Public Shared ReadOnly BorderColorProperty As String = "BorderColor"
        Public Shared ReadOnly BorderBoxStyleProperty As String = "BorderBoxStyle"
        Public Shared ReadOnly BorderGradientStyleProperty As String = "BorderGradientStyle"
        Public Shared ReadOnly TextAlignmentProperty As String = "TextAlignment"

        Public Property Text As String = ""
        Public Property TextAlignment As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property DrawBorder As Boolean
        Public Property BorderColor As Color = Color.Gray
        Public Property BorderBoxStyle As BorderBoxStyle = BorderBoxStyle.SingleBorder
        Public Property BorderGradientStyle As GradientStyles = GradientStyles.Solid
        Public Property BorderBottomColor As Color = Color.Gray
        Public Property BorderTopWidth As Integer = 1
        Public Property BorderLeftWidth As Integer = 1
        Public Property BorderRightWidth As Integer = 1
        Public Property BorderBottomWidth As Integer = 1
    End Class

    Public Class RadButtonElement
        Inherits LightVisualElement
    End Class

    Public Class RadScrollBarElement
        Inherits RadElement
        Friend IsVisible As Func(Of Boolean) = Function() False

        Public Sub New()
            Size = New Size(SystemInformation.VerticalScrollBarWidth, 0)
        End Sub
        Public Property ThumbLengthProportion As Double
        Public Property MinThumbLength As Integer
        ''' <summary>True while the list has more rows than it shows at once.</summary>
        Public ReadOnly Property VsbVisible As Boolean
            Get
                Return IsVisible()
            End Get
        End Property
    End Class

    ' ---- drop-down list elements ----

    Public Class RadListVisualItem
        Inherits LightVisualElement
    End Class

    Public Class RadListElement
        Inherits RadElement
        Public Property ItemHeight As Integer = 18
        Public Property Font As Font = Control.DefaultFont
        Public Property KeyboardSearchResetInterval As Integer = 300
        Public ReadOnly Property VScrollBar As New RadScrollBarElement()
    End Class

    Public Class RadDropDownListArrowButtonElement
        Inherits RadElement
    End Class

    Public Class RadDropDownListEditableAreaElement
        Inherits LightVisualElement
    End Class

    ''' <summary>The drop-down part of a RadDropDownList: its size is the combo box's drop-down size.</summary>
    Public Class DropDownPopupForm
        Private ReadOnly owner As RadDropDownList

        Friend Sub New(owner As RadDropDownList)
            Me.owner = owner
        End Sub

        ' The list is the native combo-box list, which reports no mouse events of its own.
        Public Event MouseUp As MouseEventHandler
        Public ReadOnly Property ElementTree As New ComponentThemableElementTree()

        Public Property Width As Integer
            Get
                Return owner.DropDownWidth
            End Get
            Set(value As Integer)
                owner.DropDownWidth = value
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return owner.DropDownHeight
            End Get
            Set(value As Integer)
                owner.DropDownHeight = value
            End Set
        End Property
    End Class

    Public Class RadDropDownListElement
        Inherits RadElement
        Private ReadOnly owner As RadDropDownList

        Friend Sub New(owner As RadDropDownList)
            Me.owner = owner
            Popup = New DropDownPopupForm(owner)
            ListElement.VScrollBar.IsVisible = Function() owner.Items.Count > owner.MaxDropDownItems
        End Sub

        Public ReadOnly Property Popup As DropDownPopupForm
        Public ReadOnly Property ListElement As New RadListElement()
        Public ReadOnly Property ArrowButton As New RadDropDownListArrowButtonElement()
        Public ReadOnly Property EditableElement As New RadDropDownListEditableAreaElement()

        ''' <summary>Height of one row of the native drop-down list.</summary>
        Public ReadOnly Property ItemHeight As Integer
            Get
                Return owner.ItemHeight
            End Get
        End Property

        ''' <summary>Rows shown before the list scrolls (0 keeps the current count).</summary>
        Public Property DefaultItemsCountInDropDown As Integer
            Get
                Return owner.MaxDropDownItems
            End Get
            Set(value As Integer)
                If value > 0 Then owner.MaxDropDownItems = Math.Min(value, 100)
            End Set
        End Property
    End Class

    ' ---- list view elements ----

    Public Class BaseListViewElement
        Inherits RadElement
        Public ReadOnly Property VScrollBar As New RadScrollBarElement()
    End Class

    Public Class DetailListViewElement
        Inherits BaseListViewElement
        Public ReadOnly Property ColumnScrollBar As New RadScrollBarElement()
    End Class

    Public Class RadListViewElement
        Inherits RadElement
        Public ReadOnly Property ViewElement As BaseListViewElement = New DetailListViewElement()
    End Class

    Public Class RadCheckmark
        Inherits RadElement
        Public ReadOnly Property ImageElement As New Primitives.ImagePrimitive()
        Public ReadOnly Property Border As New Primitives.BorderPrimitive()
        Public ReadOnly Property Fill As New Primitives.FillPrimitive()
        Public ReadOnly Property CheckElement As New Primitives.CheckPrimitive()
    End Class

    Public Class ListViewItemCheckbox
        Inherits RadElement
        Public ReadOnly Property CheckMarkPrimitive As New RadCheckmark()
    End Class

    ''' <summary>Visual row of a list view, showing Data.</summary>
    Public Class BaseListViewVisualItem
        Inherits LightVisualElement
        Public Property Data As ListViewDataItem
        Public ReadOnly Property ToggleElement As RadElement = New ListViewItemCheckbox()
    End Class

    ''' <summary>Cell of a details view; Data is its column.</summary>
    Public Class DetailListViewCellElement
        Inherits LightVisualElement
        Public Property Data As ListViewDetailColumn
    End Class

    Public Class DetailListViewHeaderCellElement
        Inherits DetailListViewCellElement
    End Class

    Public Class DetailListViewDataCellElement
        Inherits DetailListViewCellElement
        Public Property Row As ListViewDataItem
    End Class

    ' ---- date picker elements ----

    Public Class CalendarNavigationElement
        Inherits RadElement
        Public Sub New()
            ' One row holding the previous/next buttons.
            Dim buttons As New RadElement()
            buttons.Children.Add(New RadButtonElement())
            buttons.Children.Add(New RadButtonElement())
            Children.Add(buttons)
        End Sub
    End Class

    Public Class RadCalendarElement
        Inherits RadElement
        Public ReadOnly Property CalendarNavigationElement As New CalendarNavigationElement()
    End Class

    Public Class RadCalendar
        Public Property HeaderHeight As Integer = 24
        Public Property HeaderNavigationMode As HeaderNavigationMode
        Public Property ShowFooter As Boolean
        Public ReadOnly Property TodayButton As New RadButtonElement()
        Public ReadOnly Property ClearButton As New RadButtonElement()
        Public ReadOnly Property CalendarElement As New RadCalendarElement()
    End Class

    Public Class RadDateTimePickerCalendar
        Public Sub New(calendar As RadCalendar)
            Me.Calendar = calendar
        End Sub
        Public ReadOnly Property Calendar As RadCalendar
        Public Property DropDownMinSize As Size
    End Class

    Public Class RadDateTimePickerElement
        Inherits RadElement
        Private ReadOnly behavior As RadDateTimePickerCalendar

        Public Sub New()
            behavior = New RadDateTimePickerCalendar(Calendar)
        End Sub

        Public ReadOnly Property Calendar As New RadCalendar()
        Public ReadOnly Property ArrowButton As New RadElement()
        Public Property CalendarSize As Size

        Public Function GetCurrentBehavior() As Object
            Return behavior
        End Function
    End Class

    ' ---- event args ----

    Public Class RadPopupOpeningEventArgs
        Inherits CancelEventArgs
        Public Property CustomLocation As Point
    End Class

    Public Class RadPopupClosingEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class RadPopupClosedEventArgs
        Inherits EventArgs
    End Class

    Public Class VisualItemFormattingEventArgs
        Inherits EventArgs
        Public Sub New(visualItem As RadListVisualItem)
            Me.VisualItem = visualItem
        End Sub
        Public ReadOnly Property VisualItem As RadListVisualItem
    End Class

    Public Class ListViewItemEventArgs
        Inherits EventArgs
        Public Sub New(item As ListViewDataItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As ListViewDataItem
    End Class

    Public Class ListViewCellFormattingEventArgs
        Inherits EventArgs
        Public Sub New(cellElement As DetailListViewCellElement)
            Me.CellElement = cellElement
        End Sub
        Public ReadOnly Property CellElement As DetailListViewCellElement
    End Class

    Public Class ListViewVisualItemEventArgs
        Inherits EventArgs
        Public Sub New(visualItem As BaseListViewVisualItem)
            Me.VisualItem = visualItem
        End Sub
        Public ReadOnly Property VisualItem As BaseListViewVisualItem
    End Class

End Namespace
