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


#Region " Public Properties "

    Public Property SavedReceive As Boolean
    Public Property SavedShip As Boolean

    Public Property Dept As String
    Public Property TradeType As String
    Public Property Warehouse As String
    Public Property JobDt As String
    Public Property ID As String
    Public Property ShipID As String
    Public Property KeyedText As String
    Public Property TicketType As String
    Public Property BuySellNo As String

    Public Property HasSoldAsGrades As Boolean
    Public Property GrossDtRcv As Date?
    Public Property TareDtRcv As Date?

    Public Property RouteType As String
    Public Property FreightChg As Double
    Public Property PSNotes As String
    Public Property PRNotes As String
    Public Property ScaleTicketNotes As String

    Public Property FreightPaid As Boolean
    Public Property SupplierPaid As Boolean
    Public Property ClosedPeriod As Boolean
    Public Property InvoiceDt As String
    Public Property IsManualContract As Boolean
    Public Property OldGrossWt As Integer
    Public Property OldTareWt As Integer
    Public Property OldJobNo As Integer
    Public Property IsNewTicket As Boolean
    Public Property PickUpNo As String
    Public Property DeliveryItemID As Long
    Public Property ShipCarrierPaid As Boolean
    Public Property ShipWeighedBy As String
    Public Property ShipRelNo As String
    Public Property PrevInvoiced As Boolean
    Public Property ReceivingCurrency As String
    Public Property ReceivingFxRate As Decimal
    Public Property GrossDtShip As Date?
    Public Property TareDtShip As Date?
    Public Property NetDtShip As Date?

    Public Property TimeStampReceive As Long
    Public Property TimeStampShip As Long
    Public Property BSTimeStamp As Long

    Public Property OrigPriceText As Double
    Public Property OrigWeight As Double
    Public Property OrigPriceUOMText As String

#End Region

#Region " Public Properties specific to New Inventory "

    Public Property HasInactiveAccount As Boolean
    Public Property SupplierID As String

    Public Property Price As Double
    Public Property PriceUOM As String
    Public Property Cost As Double
    Public Property DetailID As Long
    Public Property WeightUOM As String

    'to store if the grade is from PO Detail
    Public Property bGradeFromPO As Boolean
    Public Property PONo As String
    Public Property PPO_ID As String
    Public Property Spec As String
    Public Property ItemCpID As String
    Public Property ItemLocation As String
    Public Property ItemBuySellNo As String
    Public Property ChkBoxIsChecked As Boolean

    Public Property IsManualGross As Boolean
    Public Property IsManualTare As Boolean

#End Region

#Region " Common Properties for  Cancel / Close and Delete buttons "

    Public Property RouteID As String

    'for check cmdCheck and Checkbox click event
    Public Property IsBoxClick As Boolean
    Public Property IsCmdCheckClick As Boolean

    ''' <summary>
    ''' Setting this also relabels the three item buttons, so assign the property rather than
    ''' pItemChanged. The setter uses the buttons, so it must not run before they are created or it
    ''' throws.
    ''' </summary>
    Public Property ItemChanged As Boolean
        Set(value As Boolean)
            pItemChanged = value

            ' The three buttons always get the same caption: True shows "Cancel" and False shows
            ' "Close".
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
    ''' Unlike ItemChanged, this only stores the flag and leaves the button captions alone.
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

    ''' <summary>
    ''' Adds WS_EX_COMPOSITED (&amp;H2000000) to the extended window style so Windows paints the
    ''' form and its child controls double-buffered in one pass, which cuts flicker on redraw.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim c As CreateParams = MyBase.CreateParams
            ' Or keeps every extended style the base class already set and only adds this one bit.
            c.ExStyle = c.ExStyle Or &H2000000
            Return c
        End Get
    End Property

End Class
