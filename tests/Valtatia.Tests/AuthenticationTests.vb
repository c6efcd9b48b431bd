Imports Valtatia.Security
Imports Xunit

Public Class AuthenticationTests

    <Fact>
    Public Sub PasswordHash_ValidatesTheRightPasswordOnly()
        Dim abytSalt = Authentication.GeneratePasswordSalt(16)
        Dim abytHash = Authentication.GeneratePasswordHash(abytSalt, "Sn0wy Christmas!")

        ' The UserAccounts column is binary(20).
        Assert.Equal(20, abytHash.Length)
        Assert.True(Authentication.ValidatePasswordHash(abytHash, abytSalt, "Sn0wy Christmas!"))
        Assert.False(Authentication.ValidatePasswordHash(abytHash, abytSalt, "sn0wy Christmas!"))
        Assert.False(Authentication.ValidatePasswordHash(abytHash, Authentication.GeneratePasswordSalt(16), "Sn0wy Christmas!"))
    End Sub

    <Fact>
    Public Sub OneTimePassword_TravelsUnchangedInAUrl()
        Dim lstKeys As New List(Of String)

        For i = 1 To 100
            Dim strKey = Authentication.GenerateOneTimePassword(16)
            Assert.Equal(16, strKey.Length)
            Assert.Equal(strKey, Uri.EscapeDataString(strKey))
            lstKeys.Add(strKey)
        Next
        Assert.Equal(100, lstKeys.Distinct().Count())
    End Sub

End Class
