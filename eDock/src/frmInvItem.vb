''' <summary>
''' Takes lot numbers one at a time and passes each, with the frmMain given to the constructor, to
''' Shipping.Item_AddByLotNoForm. OK then clears the box, resets button colours and refocuses for
''' the next entry. Cancel sets done and disposes the form.
''' </summary>
Public Class frmInvItem

    Public done As Boolean = False
    Public _pf As frmMain


    Public Sub New(ByVal pf As frmMain)
        InitializeComponent()

        FormCollectionClass.Forms.Add(Me)

        Me.Tag = MsgBoxResult.Ok

        ' Add any initialization after the InitializeComponent() call.
        _pf = pf

    End Sub


    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        Shipping.Item_AddByLotNoForm(_pf, txtLotNo.Text)
        txtLotNo.Text = ""
        cmdOK.BackColor = Color.Gainsboro
        cmdOK.ForeColor = Color.Black
        txtLotNo.Focus()

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        done = True
        Me.Dispose()
    End Sub
End Class
