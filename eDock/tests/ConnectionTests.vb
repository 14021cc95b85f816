Imports Xunit

Public Class ConnectionTests
    ' SaveConnection stores the password with EnCrypt and GetConnectionInfo reads it back with
    ' DeCrypt: both must use the one key, or a saved password never comes back.
    <Fact>
    Public Sub SavedPasswordDecryptsToTheSameText()
        Dim stored As String = PublicFunctions.EnCrypt("Dock#Pass 42", "ENCRYPTION_KEY_PLACEHOLDER")
        Assert.NotEqual("Dock#Pass 42", stored)
        Assert.Equal("Dock#Pass 42", PublicFunctions.DeCrypt(stored, "ENCRYPTION_KEY_PLACEHOLDER"))
    End Sub
End Class
