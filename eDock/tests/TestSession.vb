Imports Xunit

' The tests share eDock's globals (connections, user, DSCommonInfo), so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helper: points eDock at the SQL Server stand-in (127.0.0.1, or $EDOCK_SERVER such as
' "127.0.0.1,1434") and logs the seed user on as frmMain's login does.
Public Module TestSession
    Public ReadOnly Property Server As String
        Get
            Return If(Environ("EDOCK_SERVER") <> "", Environ("EDOCK_SERVER"), "127.0.0.1")
        End Get
    End Property

    Public Sub SaveConnectionSettings()
        SaveSetting("eDock", "Connection", "ServerNm", Server)
        SaveSetting("eDock", "Connection", "DatabaseNm", "eDock")
        SaveSetting("eDock", "Connection", "Password", PublicFunctions.EnCrypt("DEFAULT_DB_PASSWORD_PLACEHOLDER", "ENCRYPTION_KEY_PLACEHOLDER"))
        SaveSetting("eDock", "Settings", "GSETRECYCLINGONSTART", "False")
    End Sub

    ' A frmMain as the program builds it, with the seed user (admin) logged on and SetUp run; shown
    ' first (as the program shows its login) when asked.
    Public Function LoggedOnMain(Optional shown As Boolean = False) As frmMain
        SaveConnectionSettings()
        Dim f As New frmMain()
        If shown Then f.Show()
        Assert.True(General.Logon("admin", "admin"))
        General.SetUp(f)
        Return f
    End Function
End Module
