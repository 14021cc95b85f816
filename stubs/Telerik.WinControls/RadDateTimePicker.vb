' Stands in for Telerik's RadDateTimePicker.
' The real library can't be had here; this is a plain working replacement written from eDock's
' calls, built on the WinForms DateTimePicker (Value, Format, ValueChanged come from it).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Telerik.WinControls.UI

    ''' <summary>Date picker on a WinForms DateTimePicker with the Telerik element tree eDock styles.</summary>
    Public Class RadDateTimePicker
        Inherits DateTimePicker
        Implements ISupportInitialize

        Public ReadOnly Property DateTimePickerElement As New RadDateTimePickerElement()

        Public Property CalendarSize As Size
            Get
                Return DateTimePickerElement.CalendarSize
            End Get
            Set(value As Size)
                DateTimePickerElement.CalendarSize = value
            End Set
        End Property

        Public Property ThemeName As String
        Public Property AllowShowFocusCues As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
