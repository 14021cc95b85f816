' Tracks whether the current item has unsaved edits and keeps the three item screens' exit buttons
' labelled to match. The form's window is also created with composited painting.
Imports eDock.Utilities

Imports System.Xml.Serialization
Imports System.Drawing.Printing
Imports C1.C1Report
Imports Microsoft.VisualBasic.FileIO
Imports eDock.Services.Clients

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

#Region " Fields "

#End Region



#Region " Common Properties for  Cancel / Close and Delete buttons "


    ''' <summary>
    ''' Assigning True labels all three exit buttons "Cancel", so leaving discards edits. False
    ''' restores "Close". The label changes on every assignment, even when the value is unchanged.
    ''' </summary>
    Public Property ItemChanged As Boolean
        Set(value As Boolean)
            pItemChanged = value

            If value = True Then
                cmdPRItemCancel.Text = "Cancel"
                cmdPSItemClose.Text = "Cancel"
                cmdRcvItemBack.Text = "Cancel"
            Else
                cmdPRItemCancel.Text = "Close"
                cmdPSItemClose.Text = "Close"
                cmdRcvItemBack.Text = "Close"
            End If
        End Set
        Get
            Return pItemChanged
        End Get

    End Property

    ''' <summary>
    ''' Only stores the flag and changes no button text, unlike ItemChanged.
    ''' </summary>
    Public Property ItemChkChanged As Boolean
        Set(value As Boolean)
            pItemChkChanged = value

        End Set
        Get
            Return pItemChkChanged
        End Get
    End Property

#End Region

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim c As CreateParams = MyBase.CreateParams
            ' ORs in WS_EX_COMPOSITED so the form and its child controls are double-buffered,
            ' reducing flicker. Other extended styles are kept.
            c.ExStyle = c.ExStyle Or &H2000000
            Return c
        End Get
    End Property

End Class
