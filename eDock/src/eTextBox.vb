' On entering the editor, starts an on-screen keyboard process and keeps it in oskProcess, unless
' GOSK is False or that process is still running. On leaving, it calls CloseOSK.
Imports System.Diagnostics
Public Class eTextBox
    Inherits Infragistics.Win.UltraWinEditors.UltraTextEditor
    Protected Overridable Sub eTextBox_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        Try
            If GOSK = False Then Exit Sub

            If oskProcess Is Nothing OrElse oskProcess.HasExited Then


                ' An exited process is closed before oskProcess is replaced, which releases its
                ' resources.
                If Not oskProcess Is Nothing AndAlso oskProcess.HasExited Then
                    oskProcess.Close()
                End If


                ' The tabtip path is tried first, then the System32 osk path, then the bare name
                ' osk.exe.
                If IO.File.Exists("C:\Program Files\Common Files\microsoft shared\ink\tabtip.exe") Then
                    oskProcess = Process.Start("C:\Program Files\Common Files\microsoft shared\ink\tabtip.exe")
                ElseIf IO.File.Exists("C:\Windows\System32\osk.exe") Then
                    oskProcess = Process.Start("C:\Windows\System32\osk.exe")
                Else
                    Try
                        oskProcess = Process.Start("osk.exe")
                    Catch ex As Exception
                        ' Answering Yes sets GOSK to False, so later Enter events return at once.
                        If MsgBox("No keyboard found. Disable on screen keyboard feature?", vbYesNo + vbInformation, "Keyboard") = vbYes Then
                            GOSK = False
                        End If
                    End Try
                End If


            End If
        Catch ex As Exception
            ErrorHandler("eTextBox", "Enter", ex.Message, 1, ex)
        End Try


    End Sub

    Private Sub eTextBox_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        CloseOSK()
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
