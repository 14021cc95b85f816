' Flat Gainsboro button, 93 wide and 82 high, with a one-pixel border and centered text.
Imports System.Windows.Forms

Public Class tButton
    Inherits Button
    Public Sub New()
        Height = 82
        Width = 93
        FlatStyle = Windows.Forms.FlatStyle.Flat
        FlatAppearance.BorderSize = 1
        BackColor = Color.Gainsboro
        TextAlign = ContentAlignment.MiddleCenter
    End Sub

End Class
