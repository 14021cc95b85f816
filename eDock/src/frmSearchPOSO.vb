' Searches by order number and reconfigures the main form's open-loads filters to show that order.
' The OK handler asks CheckOrderNo for a code string and stays open when it is "E". Otherwise it
' sets the receiving and shipping type buttons from the letters R and S, forces every status
' filter on, and labels the order as PO# or SO#. Finally it refreshes the list with Fill_OpenLoads
' and closes.
Option Explicit On

Imports System.Windows.Forms

Public Class frmSearchPOSO

    ''' <summary>
    ''' Main form whose filter flags, buttons and order label a successful search changes.
    ''' </summary>
    Private f As frmMain

    Public Sub New(ByRef pf As frmMain)
        InitializeComponent()
        Me.f = pf

        txtOrderNo.Focus()

    End Sub

    Private Sub BtnSelect_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        ' Empty input stops here, before CheckOrderNo is called.
        If txtOrderNo.Text = "" Then
            MsgBox("Enter an Order Number to search.", vbInformation, "Missing Order Number")
            Exit Sub
        End If

        Dim r As String = CStr(CheckOrderNo(txtOrderNo.Text))

        If r = "E" Then 'do not close if no results found
            MsgBox("No Orders found.", MsgBoxStyle.Information, "No Results")
            Exit Sub
        End If

        ' SetButtonFormat is called only when the flag differs from the wanted state. Receiving is
        ' wanted on when the code contains R and off otherwise, and shipping below follows S the
        ' same way.
        If r.Contains("R") Then
            If Not f.OpenSearchTypeReceiving Then f.SetButtonFormat(f.cmdSearchReceiving, f.OpenSearchTypeReceiving, "OpenSearchTypeReceiving")
        ElseIf Not r.Contains("R") Then
            If f.OpenSearchTypeReceiving Then f.SetButtonFormat(f.cmdSearchReceiving, f.OpenSearchTypeReceiving, "OpenSearchTypeReceiving")
        End If
        If r.Contains("S") Then
            If Not f.OpenSearchTypeShipping Then f.SetButtonFormat(f.cmdSearchShipping, f.OpenSearchTypeShipping, "OpenSearchTypeShipping")
        ElseIf Not r.Contains("S") Then
            If f.OpenSearchTypeShipping Then f.SetButtonFormat(f.cmdSearchShipping, f.OpenSearchTypeShipping, "OpenSearchTypeShipping")
        End If
        f.SetButtonFormatDate(f.cmdSearchAll, "ALL")
        ' Status filters that are off are switched on, so the order shows whatever its status.
        If Not f.OpenSearchStatusOpen Then f.SetButtonFormat(f.cmdSearchOpen, f.OpenSearchStatusOpen, "OpenSearchStatusOpen")
        If Not f.OpenSearchStatusScaled Then f.SetButtonFormat(f.cmdSearchScaled, f.OpenSearchStatusScaled, "OpenSearchStatusScaled")
        If Not f.OpenSearchStatusStarted Then f.SetButtonFormat(f.cmdSearchStarted, f.OpenSearchStatusStarted, "OpenSearchStatusStarted")
        If Not f.OpenSearchStatusCompleted Then f.SetButtonFormat(f.cmdSearchCompleted, f.OpenSearchStatusCompleted, "OpenSearchStatusCompleted")

        f.lblOrderNo.Text = txtOrderNo.Text
        f.lblOrderNo.Visible = True

        ' When both P and C appear, the PO# prefix wins. With neither, the bare number set above
        ' stays.
        If r.Contains("P") And r.Contains("C") Then
            f.lblOrderNo.Text = ("PO# " + txtOrderNo.Text)
        ElseIf r.Contains("P") Then
            f.lblOrderNo.Text = ("PO# " + txtOrderNo.Text)
        ElseIf r.Contains("C") Then
            f.lblOrderNo.Text = ("SO# " + txtOrderNo.Text)
        End If

        ' The refresh runs after all filter and label changes, so the list reflects them.
        Call Fill_OpenLoads(f)
        Me.Close()

    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
