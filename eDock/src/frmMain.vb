' Holds the main form's state and control references: plain properties and fields for the
' receiving ticket, shipping ticket, search filters and pricing, followed by the WithEvents
' control variables. No logic runs here. Every value starts at its type's default (Nothing, False,
' 0) except the three strings given an empty-string initializer. Any code that reads these members
' must therefore handle that unassigned state.
Imports Telerik.WinControls.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Local Variables / Properties "

    ''' <summary>
    ''' Declared without WithEvents, so a Handles clause cannot bind to this timer's events; any
    ''' handler has to be attached with AddHandler. It starts as Nothing until an instance is
    ''' assigned.
    ''' </summary>
    Private t As Timer

    ' === Set when an item has changed

    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Both flags start False, so a ticket side reads as not saved until code sets the flag to
    ''' True.
    ''' </summary>
    Property SavedReceive As Boolean
    Property SavedShip As Boolean
    ''' <summary>
    ''' String properties start as Nothing until assigned. The VB = operator treats Nothing as equal
    ''' to an empty string, but calling a member such as Trim or Length on Nothing throws a
    ''' NullReferenceException.
    ''' ID, ShipID and ShipRelNo are the exception: they start as an empty string.
    ''' </summary>
    Property Dept As String
    Property TradeType As String
    Property Warehouse As String
    Property JobDt As String
    Property ID As String = ""
    Property ShipID As String = ""
    Property KeyedText As String
    Property TicketType As String
    Property BuySellNo As String
    Property HasSoldAsGrades As Boolean
    ''' <summary>
    ''' Nullable dates start with no value: HasValue is False, and reading Value before assignment
    ''' throws an InvalidOperationException, so check HasValue or use GetValueOrDefault.
    ''' </summary>
    Property GrossDtRcv As Date?
    Property TareDtRcv As Date?
    Property RouteType As String
    ''' <summary>
    ''' Starts at 0, which cannot be told apart from a charge that was really set to zero.
    ''' </summary>
    Property FreightChg As Double
    Property PSNotes As String
    Property PRNotes As String
    Property ScaleTicketNotes As String
    Property FreightPaid As Boolean
    Property SupplierPaid As Boolean
    Property ClosedPeriod As Boolean
    Property InvoiceDt As String
    Property IsManualContract As Boolean

    ''' <summary>
    ''' These Integer properties start at 0, so a weight or job number of zero reads the same as one
    ''' never recorded; comparing a new weight against them before assignment compares against 0.
    ''' </summary>
    Property OldGrossWt As Integer
    Property OldTareWt As Integer
    Property OldJobNo As Integer

    Property IsNewTicket As Boolean
    Property PickUpNo As String

    ''' <summary>
    ''' Starts at 0 as a Long, so 0 is the only built-in marker for no item.
    ''' </summary>
    Property DeliveryItemID As Long
    Property ShipCarrierPaid As Boolean

    Property ShipWeighedBy As String
    Property ShipRelNo As String = ""

    Property PrevInvoiced As Boolean
    Property ReceivingCurrency As String
    ''' <summary>
    ''' Starts at 0D, not 1, so multiplying an amount by this rate before it is assigned yields
    ''' zero.
    ''' </summary>
    Property ReceivingFxRate As Decimal

    ''' <summary>
    ''' Same nullable rule as the receiving dates: test HasValue before reading Value.
    ''' </summary>
    Property GrossDtShip As Date?
    Property TareDtShip As Date?
    Property NetDtShip As Date?

    ''' <summary>
    ''' Both start at 0; as Long values they hold 64-bit numbers without overflow where an Integer
    ''' could not.
    ''' </summary>
    Property TimeStampReceive As Long
    Property TimeStampShip As Long

    Property BSTimeStamp As Long

#End Region

    ''' <summary>
    ''' Public fields rather than properties, so they cannot raise change notifications, and Windows
    ''' Forms data binding, which works on properties, does not see them. Each starts as Nothing.
    ''' </summary>
    Public ServerName As String
    Public DatabaseName As String
    Public DBPassword As String

    ''' <summary>
    ''' Fields start False, so no focus request is made until one is set to True.
    ''' </summary>
    Public ShouldFocusLoc As Boolean
    Public ShouldFocusItemID As Boolean

    ''' <summary>
    ''' Starts as Nothing; under the VB = operator it equals an empty string, but calling a String
    ''' member on it throws a NullReferenceException.
    ''' </summary>
    Public OpenSearchDate As String
    ''' <summary>
    ''' All seven search flags start False, so before assignment no type and no status is selected.
    ''' </summary>
    Public OpenSearchTypeReceiving As Boolean
    Public OpenSearchTypeShipping As Boolean
    Public OpenSearchStatusOpen As Boolean
    Public OpenSearchStatusScaled As Boolean
    Public OpenSearchStatusStarted As Boolean
    Public OpenSearchStatusCompleted As Boolean
    Public OpenSearchStatusGraded As Boolean

    'TFS 2319
    Public Property OrigPriceText As Double
    ''' <summary>
    ''' Double values here start at 0.0; comparing a current weight or price against them before
    ''' assignment compares against zero.
    ''' </summary>
    Public Property OrigWeight As Double
    Public Property OrigPriceUOMText As String
    Public Property HasInactiveAccount As Boolean
    Public Property SupplierID As String

    ''' <summary>
    ''' Price and Cost start at 0, DetailID at 0 and PriceUOM as Nothing, so zero and unset look the
    ''' same.
    ''' </summary>
    Property Price As Double
    Property PriceUOM As String
    Property Cost As Double
    Property DetailID As Long

    Property WeightUOM As String

    'to store if the grade is from PO Detail
    ''' <summary>
    ''' Boolean properties start False, so an unset flag reads the same as one set to False.
    ''' </summary>
    Property bGradeFromPO As Boolean
    ''' <summary>
    ''' Both hold their values as String and start as Nothing, not as an empty string.
    ''' </summary>
    Property PONo As String
    Property PPO_ID As String

    ''' <summary>
    ''' These strings start as Nothing and the two flags start False.
    ''' </summary>
    Property Spec As String
    Property ItemCpID As String
    Property ItemLocation As String
    Property ItemBuySellNo As String
    Property ChkBoxIsChecked As Boolean
    Property IsManualGross As Boolean
    Property IsManualTare As Boolean
    Property RouteID As String

    'for check cmdCheck and Checkbox click event
    ''' <summary>
    ''' Both start False. They hold state only between the assignments made by other code, so they
    ''' read False until one of those runs.
    ''' </summary>
    Property IsBoxClick As Boolean
    Property IsCmdCheckClick As Boolean

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly. With WithEvents,
    ''' assigning a new control to one of these variables moves every Handles-bound handler to the
    ''' new instance and detaches it from the old one.
    ''' </summary>
    Friend WithEvents PanelSettings As Panel
    Friend WithEvents chkPrintToPrinter As CheckBox
    Friend WithEvents Label25 As Label
    Friend WithEvents txtLabelCopies As TextBox
    Friend WithEvents chkWindowMode As CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents PanelLogin As Panel
    Friend WithEvents lblVersion As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents cmdReceiving As Button
    Friend WithEvents cmdOpen As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents PanelReceiving As Panel
    Friend WithEvents Label24 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents cmdShipping As Button
    Friend WithEvents PanelHeader As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents PanelReceiveScale As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblReceivingScaleNet As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents PanelOpen As Panel
    Friend WithEvents Label20 As Label
    Friend WithEvents lvwScale As ListViewXP
    Friend WithEvents chkScale As CheckBox
    Friend WithEvents cmdLabel As eDockButton
    Friend WithEvents cmdAdd As eDockButton
    Friend WithEvents cmdDeleteScale As eDockButton
    Friend WithEvents cmdEditScale As eDockButton
    Friend WithEvents cmdAddScale As eDockButton
    Friend WithEvents chkOSK As CheckBox
    Friend WithEvents PanelRcvItem As Panel
    Friend WithEvents picBW As Panel
    Friend WithEvents Label39 As Label
    ''' <summary>
    ''' Fully qualified because there is no Imports for the Infragistics namespace; the same applies
    ''' to each Infragistics editor below.
    ''' </summary>
    Friend WithEvents cboBWUOM As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ttReceive As ToolTip
    Friend WithEvents lblPlasticsMelt As Label
    Friend WithEvents lblCondition As Label
    Friend WithEvents lblColor As Label
    Friend WithEvents cmdItemPrint As Button
    Friend WithEvents picRoll2 As Panel
    Friend WithEvents Label47 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents cboRwUom As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboDiaUom As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents picSheet As Panel
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents cboSheetGrain As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboSheetSizeUomNotUsed As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboSheetSizeNotUsed As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents picRoll1 As Panel
    Friend WithEvents Label53 As Label
    Friend WithEvents txtSheets As eTextBox
    Friend WithEvents PanelReceiveHeader As Panel
    Friend WithEvents cmdRefresh As BorderlessButton
    Friend WithEvents cmdSave As BorderlessButton
    Friend WithEvents cmdSettings As Button
    Friend WithEvents cmdLogout As Button
    Friend WithEvents txtSupplier As Label
    Friend WithEvents txtBuyer As Label
    Friend WithEvents txtOrderNo As Label
    Friend WithEvents txtBOL As iTextBox
    Friend WithEvents txtEquipNo As iTextBox
    Friend WithEvents txtComments As iTextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtGross As iTextBox
    Friend WithEvents txtTare As iTextBox
    Friend WithEvents txtNet As iTextBox
    Friend WithEvents cmdGross As eDockButton
    Friend WithEvents cmdTare As eDockButton
    Friend WithEvents PanelSearch As Panel
    Friend WithEvents txtSearch As iTextBox
    Friend WithEvents lblUser As Label
    Friend WithEvents lblScale As Label
    Friend WithEvents lblWarehouse As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBoxScale As PictureBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblShipRep As Label
    Friend WithEvents lblShipOrder As Label
    Friend WithEvents lblShipCustomer As Label
    Friend WithEvents Label84 As Label
    Friend WithEvents Label85 As Label
    Friend WithEvents Label86 As Label
    ''' <summary>
    ''' The shipping fields are declared as controls of their own, apart from receiving ones such as
    ''' txtGross, so the two sides keep separate values on screen.
    ''' </summary>
    Friend WithEvents txtShipEquipNo As iTextBox
    Friend WithEvents txtShipBOL As iTextBox
    Friend WithEvents txtShipComments As iTextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents cmdShipTare As eDockButton
    Friend WithEvents cmdShipGross As eDockButton
    Friend WithEvents txtShipNet As iTextBox
    Friend WithEvents txtShipTare As iTextBox
    Friend WithEvents txtShipGross As iTextBox
    Friend WithEvents lblShippingScaleNet As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents Label62 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents cmdShipTicket As eDockButton
    Friend WithEvents cboWebcamList As iCombo
    Friend WithEvents lblShipRef As Label
    Friend WithEvents Label91 As Label
    Friend WithEvents lblRefNo As Label
    Friend WithEvents Label92 As Label
    Friend WithEvents cboSheetSize As tlDropDown
    ''' <summary>
    ''' Like the other CheckBox fields, this variable is Nothing until a control instance is
    ''' assigned to it, and reading Checked before then throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents chk2ndScan As CheckBox

End Class
