''' <summary>
''' Dialog for entering up to ten weights: NumberMask filters each keystroke, and after every key
''' release the form recounts the top-level weight boxes, showing how many hold a nonzero value and
''' their sum. Tag starts at vbCancel, and only Apply changes it to vbOK.
''' </summary>
Public Class frmBreakdown

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Tag = vbCancel

    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click

        ' Callers read Tag after the dialog returns. New starts it at vbCancel.
        Me.Tag = vbOK
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub txtWeight1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWeight10.KeyPress, txtWeight1.KeyPress, txtWeight9.KeyPress, txtWeight8.KeyPress, txtWeight7.KeyPress, txtWeight6.KeyPress, txtWeight5.KeyPress, txtWeight4.KeyPress, txtWeight3.KeyPress, txtWeight2.KeyPress

        ' Setting Handled to True discards the typed character.
        e.Handled = NumberMask(e.KeyChar, True, True, False)

    End Sub

    Private Sub txtWeight1_KeyUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWeight10.KeyUp, txtWeight1.KeyUp, txtWeight9.KeyUp, txtWeight8.KeyUp, txtWeight7.KeyUp, txtWeight6.KeyUp, txtWeight5.KeyUp, txtWeight4.KeyUp, txtWeight3.KeyUp, txtWeight2.KeyUp

        Dim ldblWeight As Double = 0
        Dim liUnits As Integer = 0
        Try
            For Each lcntControl As Control In Me.Controls
                ' Only direct children of the form are scanned, so weight boxes inside a container
                ' are skipped.
                If lcntControl.GetType.Name = "iTextBox" Then
                    If Strings.Left(lcntControl.Name, 9) = "txtWeight" Then
                        ' Zero or blank boxes are not counted; weights 120, 0 and 80 give 2 units
                        ' and 200 total.
                        If CnvStgNum(lcntControl.Text) <> 0 Then
                            ldblWeight += CnvStgNum(lcntControl.Text)
                            liUnits += 1
                        End If
                    End If
                End If
            Next
            txtUnits.Text = liUnits
            ' 1234.6 displays as "1,235".
            txtTotWeight.Text = Format(ldblWeight, "#,##0")
        Catch ex As Exception
            ErrorHandler("frmBreakdown", "txtWeight1_KeyUp", ex.Message, 1, ex)
        End Try

    End Sub

End Class
