Imports Xunit

Public Class ConnectionTests
    ' SaveConnection stores the password with EnCrypt and GetConnectionInfo reads it back with
    ' DeCrypt: both must use the one key, or a saved password never comes back. Saved as the
    ' connection's password, it is also the report connection's, beside the saved server and database.
    <Fact>
    Public Sub SavedPasswordDecryptsToTheSameText()
        Dim stored As String = PublicFunctions.EnCrypt("Dock#Pass 42", "ENCRYPTION_KEY_PLACEHOLDER")
        Assert.NotEqual("Dock#Pass 42", stored)
        Assert.Equal("Dock#Pass 42", PublicFunctions.DeCrypt(stored, "ENCRYPTION_KEY_PLACEHOLDER"))

        TestSession.SaveConnectionSettings()
        SaveSetting("eDock", "Connection", "Password", stored)
        Try
            Dim report As String = PublicFunctions.GetReportConnection()
            Assert.Contains("Data Source=" & TestSession.Server & ";Initial Catalog=eDock;", report)
            Assert.Contains(";Password=Dock#Pass 42", report)
        Finally
            TestSession.SaveConnectionSettings()
        End Try
    End Sub
End Class
