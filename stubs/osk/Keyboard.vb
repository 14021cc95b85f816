' Stands in for the on-screen keyboard program (osk.exe, a host program that can't be had here)
' that eDock starts with Process.Start("osk.exe") (General.LaunchOSK, eTextBox) and ends with
' CloseOSK. eDock only starts it and ends it: it opens a small window that stays on top without
' taking the focus, and runs until it is ended or closed. It types nothing (use the keyboard).
Imports System.Drawing
Imports System.Windows.Forms

Module Keyboard

    Sub Main()
        Application.Run(New KeyboardForm())
    End Sub

End Module

Public Class KeyboardForm
    Inherits Form

    Public Sub New()
        Text = "On-Screen Keyboard"
        TopMost = True
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(360, 60)
        Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Width - 10, Screen.PrimaryScreen.WorkingArea.Height - Height - 10)
        Controls.Add(New Label With {.Text = "On-screen keyboard (stand-in): type on the keyboard.", .Dock = DockStyle.Fill,
                                     .TextAlign = ContentAlignment.MiddleCenter})
    End Sub

    ' The keyboard never takes the focus from the window the user is typing in.
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

End Class
