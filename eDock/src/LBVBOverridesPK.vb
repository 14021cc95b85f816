' Label and Panel subclasses whose only change is turning DoubleBuffered on in the constructor, so
' each paints through an off-screen buffer to cut flicker.
Imports System.Windows.Forms

''' -----------------------------------------------------------------------------
''' <summary>
'''  Double buffered label and panel
''' </summary>
''' -----------------------------------------------------------------------------
Public Class DBLabel
    Inherits Label

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

End Class
Public Class DBPanel
    Inherits Panel

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub
End Class
