Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Reflection
Imports System.ComponentModel
Imports AForge.Video.DirectShow

''' <summary>
''' Members of a Module are shared: one copy per process, reachable from every form without
''' qualification, so a change made by any form is seen by all the others.
''' </summary>
Module Declarations

#Region " Common Variables "

    ''' <summary>
    ''' Each connection stays Nothing until assigned, so code must check for Nothing before use.
    ''' </summary>
    Public cn As SqlClient.SqlConnection
    Public cn2 As SqlClient.SqlConnection
    Public cn3 As SqlClient.SqlConnection
    Public cnBS As SqlClient.SqlConnection
    Public cnSys As SqlClient.SqlConnection
#End Region

#Region " Pass Declarations "
    Public GHASERROR As Boolean              'Flag if to raise error in clsUtilities
    Public FOREIGNEXCHANGE As Boolean
    Public GHASSECURITYCHANGES As Boolean    'Flag if there are changes in Security
    Public GDOCLOSING As Boolean             'Flag if to show logout form
    Public cnLicense As SqlClient.SqlConnection
    Public GADMIN As Boolean                 'Admin security flag
    Public GADDINGLOT As Boolean             'Flag if to add delivery/lot
    Public GSETUPCONVJOB As Boolean          'Flag if there is a products/converting setup
    Public GLOCKDEFDEPT As Boolean           'Flag if to restrict user to their default warehouse
    Public GLOGGEDIN As Boolean              'Flag to indicate if there is a login

    Public GHASSECURITYGROUP As Boolean      'Flag to determine security group permission
    Public GSECURITYGROUP As Integer         'ID of the security group stamped on form

    Public GUSERID As String                 'Login ID of user
    Public GUSERNM As String                 'Login name of user

    Public GTIMEFORMAT As String             'Time Format
    Public GSHORTDATEFORMAT As String        'SHORT Date Format
    ''' <summary>
    ''' Declared As Object, unlike the other formats, so no compile-time type check applies to what
    ''' is stored here.
    ''' </summary>
    Public G2DGTYRSHTDTFORMAT As Object      'SHORT Date Format for TY run sheet and coversheet (mm/dd/yy)
    Public GLONGDATEFORMAT As String         'LONG Date Format
    Public GUPDATEPOSTDATE As Boolean
    Public GREQUIRESERIAL As Boolean
    Public NTUSERNAME As String
    Public SYSCURRENCY As String
    Public GDEFDEPT As String
    Public GDEFAULTWAREHOUSE As String = ""
    Public GDEFTRADETYPE As String
    Public GDATESEPARATOR As String

    'UOM properties
    Public GDECIMALFORMAT As String      'To format Decimal
    Public GTHOUSANDSEP As String        'To determine if to separate thousands
    Public GSCALEWTUOM As String         'To get the grid which is source of default Unit of Measure

    Public GWAREHOUSENM As String

    'Inventory and Comm setup
    Public GLABELCOPIES As Integer            'Number of label to print
    Public GAUTOAPPLYRCVWEIGHT As Boolean      'Flag if system is to auto apply weight
    Public GLIMITACCOUNTS As Boolean          'Flag if to limit account names
    Public GPRINTDIRECTTOPRINTER As Boolean   'Flag if to print directly to printer
    Public GDONOTMATCHWT As Boolean           'Flag to display default net wt as is
    Public GROUNDWEIGHT5DEC As Boolean        'Flag if to display 5 decimal places for G/W
    Public GALTCSMPRICING As Boolean          'Flag to indicate if Upstream.netCSM pricing is used
    Public GSCALEINTEGRATION As Boolean       'Flag for scale integration
    Public GOSK As Boolean                    'Flag for on-screen keyboard
    Public GWEBCAM As Boolean                 'Flag for webcam
    Public GRESTRICTBOOKNO As Boolean         'restrict booking number or not
    '>>> 20221011 - transaction id prefix
    Public GORDERPREFIX As String        'Prefix
    '<<<<

    'Special Trucks and Freight Pricing
    Public GCNVTON As Integer          'Flag to indicate if Converting Mode is On or Off
    Public GFLOORSCALENM As String    'Floor scale name
    Public GFLOORSCALEID As Integer    'Floor Scale ID
    Public GTRUCKSCALENM As String    'Truck scale name
    Public GTRUCKSCALEID As Integer    'Truck Scale ID
    Public GSTPRINTER As String    'Shipping Truck Printer
    Public GRPRINTER As String    'Receiving Truck Printer
    Public GPRINTFORMAT As String

    Public GREPORTPRINTER As String    'report printer  
    Public GDISABLEPLANTINV As String
    Public GLIMITTRUCKS As Boolean
    Public GEDOCKRECYCLINGMODE As Boolean       'Flag to indicate if eDock is in Recycling Mode
    Public GORDERBYDEPT As Boolean

    Public GLABELFORMAT As String          'Default Label Format for other Label formats 
    Public GDIRECTINV As Boolean           'Add Direct inv
    Public GMASTERTAG As Boolean           'Default Mode
    Public GSMALLRESOLUTION As Boolean     'low resolution user fonts
    Public GCREATEWKSTAB As Boolean   '>> 020709
    Public GCHECKTAB As Boolean
    Public GPESSLOCKING As Boolean 'Peregrine lock
    Public GPEXACTPO As Boolean  'Peregrine exact PO search
    Public GSETRECYCLINGONSTART As Boolean         'Set customer to recycling mode on startup screen
    '>> (012110)
    Public GDONELOADING As Boolean  '>> Flag if screen settings is finished initializing
    Public GCURRENTWAREHOUSE As String      'Used in ShipmentTarget for Raptor findpurchase order information. 
    Public GWHSELOCKED As Boolean

    'ZALVAVAN 2.0
    Public GWAREHOUSEGROUPENABLED As Boolean    'Flag if to enable warehouse group
    Public GWAREHOUSEGROUP As String            'Current warehouse group
    Public GPREVIOUSWAREHOUSEGROUP As String    'Last Used Warehouse Group
    Public GROLLBACKWAREHOUSE As Boolean        'Flag to indicate that warehouse grid check is rollbacked if user clicks Cancel
    Public GWAREHOUSEISRUNNING As Boolean       'Flag if CHMGRID is still processing for WH group change
    Public GDEFAULTGROUPWAREHOUSE As String
    Public GCHANGEDWAREHOUSEGROUP As Boolean

    Public GCURRENTUSERINPUT As String                'Variable used to capture the inputs of user in Search form.
    Public GUSEROLLNORECEIVING As String           'variables used to save the default roll no.

    Public GSCANTOPRINTER As Boolean    'Flag used for Scan to Printer.
    Public GRECEIVINGLOCKEDDOWN As Boolean  'Used to hide the Search Button in Cancelled Transaction Report
    Public GSECONDSCAN As Boolean
    Public GUSEINVRECEIPTNO As Boolean
    '>>> 20221011 - transaction id prefix
    Public GINVRECEIPTPREFIX As String   ' Receipt prefix for Direct inventory
    '<<<<

    Public oskProcess As Process

    'to hold the DSCommonInfo dataset object
    Public DSCommonInfo As DataSet
    Public ds As DataSet

    ''' <summary>
    ''' These arrays stay Nothing until ReDim. The RowCount variables are separate values, not read
    ''' from the array length, so each count must be kept in step with its array.
    ''' </summary>
    Public Warehouse_Array() As String 'Array pointing to the warehouse names in the Grid
    Public Warehouse_RowCount As Long   'number of Warehouses
    Public Grade_Array() As Grade_Type
    Public GradeButtonArray() As Control
    Public ConvertingType_Array() As Converting_Type    'Converting Type list
    Public ConvertingType_RowCount As Long  'number of Convertingtypes
    Public Grade_RowCount As Long       'number of grades
    Public Currencies() As String 'Array pointing to the currencies in the Grid
    Public Currencies_RowCount As Long      'number of currecies
    Public Equipment() As String
    Public Equipment_RowCount As Long

    ''' <summary>
    ''' These start as empty strings rather than Nothing, so they can be compared or concatenated
    ''' before any transaction sets them.
    ''' </summary>
    Public GLASTRECEIVING As String = "" 'Last transaction ID for Receiving
    Public GLASTSHIPPING As String = "" 'Last transaction ID for Shipping

    Public GCHANGEDMODE As Boolean = False
    ''' <summary>
    ''' Both modes are enabled by default until something sets these to False.
    ''' </summary>
    Public GCANUSERECEIVING As Boolean = True  'to control the enabling and disabling of Receiving
    Public GCANUSESHIPPING As Boolean = True  'to control the enabling and disabling of shipping

    Public GSEARCHITEMNO As Boolean = True   'Control the disabling of the Search Item No. Textbox

    ''' <summary>
    ''' Structures are value types. Copying an element into a local variable and changing that copy
    ''' leaves the array element unchanged.
    ''' </summary>
    Public Structure CompanyType ' Define a structure. 
        Public No As String
        Public CompanyNm As String
        Public CompanyDesc As String
        Public CompanyAddr1 As String
        Public CompanyAddr2 As String
        Public CompanyCity As String
        Public CompanyRegion As String
        Public CompanyPostalCd As String
        Public CompanyCountry As String
        Public CompanyPhone As String
        Public CompanyFax As String
        Public CompanyEmail As String
        Public ShippingDisclaimer As String
        Public OrderInstruction As String
        Public InvoiceDisclaimer As String
        Public BankName As String
        Public AcctNo As String
        Public ABANo As String
        Public RemitInfo As String
        Public CurrencyCd As String
        Public AcctCompanyID As String
        Public PurchInstruction As String
        Public LogoSize As Long
        Public LogoImagePath As String
    End Structure

    Public Structure UnitTypeListType
        Public UnitType As String
        Public TypeID As String
        Public PropertySet As String
        Public TareWt As Double
        Public CompanyNm As String
        Public WarehouseID As String
    End Structure

    Public Structure UserListType
        Public UserID As String
        Public UserNm As String
        Public Active As Boolean
    End Structure
    Public Structure Printers
        Public PrinterName As String
    End Structure

    '>>> 0912
    Public Structure Grade_Type
        Public GradeID As String
        Public Description As String
    End Structure

    Public Structure Converting_Type
        Public TypeName As String
        Public COID As String
        Public TradeType As String
        Public WarehouseID As String
        Public ActiveStatus As String
    End Structure
    '<<<

    Public Structure Colors
        Public Color As String
    End Structure

    ''' <summary>
    ''' Two separate lists of the same structure type. Filling one does not fill the other.
    ''' </summary>
    Public UnitTypeList() As UnitTypeListType
    Public UnitTypeListPR() As UnitTypeListType
    Public UserList() As UserListType
    Public ColorList() As Colors
    Public PrinterList() As Printers

    Public InvClass_Array() As String
    Public InvClass_RowCount As Long

#End Region

#Region " Receiving Declarations "
    ''' <summary>
    ''' Nothing until ReDim. Receiving keeps Integer entries and shipping keeps String entries.
    ''' </summary>
    Public RcvItemsToDelete() As Integer
#End Region

#Region " Shipping Declarations "
    Public ShipItemsToDelete() As String
#End Region

    ''' <summary>
    ''' Counting starts at 1, not 0.
    ''' </summary>
    Public picnumber As Integer = 1

#Region "webcam"
    Public GUSEIMAGEDATABASE As Boolean = False
    ''' <summary>
    ''' The device list is Nothing until created. An AForge FilterInfoCollection lists the
    ''' DirectShow video input devices present when it is built, so a camera plugged in later is
    ''' absent until it is rebuilt.
    ''' </summary>
    Public videoDevices As FilterInfoCollection
    Public videoDevice As VideoCaptureDevice
    ''' <summary>
    ''' This is Nothing until filled from a chosen device. It is not cleared on its own when the
    ''' device changes.
    ''' </summary>
    Public videoCapabilities() As VideoCapabilities
#End Region

    Public GISIP As Boolean = False
    Public GISREPOLY As Boolean = False
    Public GISPOTENTIAL As Boolean = False
    Public GISNORKOL As Boolean = False

    Public GPRLOCATIONUSERACTION As Boolean = False

    Public GRESTOREHEADER(33) As String
    ''' <summary>
    ''' VB declares the upper bound, not the length, so the header array above holds 34 slots (0 to
    ''' 33) and this list holds 35 (0 to 34).
    ''' </summary>
    Public GRESTOREITEMSLIST(34) As String

    'disable doUpdateUI after reload for fix page 2 issues
    Public GCANUPDATEUI As Boolean = True
End Module
