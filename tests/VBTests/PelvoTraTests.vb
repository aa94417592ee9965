Imports MivaNex.localhost

' Runs against the served PelvoTra (serve.sh), through 008's proxy.
Public Class PelvoTraTests
    Const Key As String = "1234567890123456"
    Private ReadOnly service As New Service1
    Private ReadOnly asymmetric As New Encryption.Asymmetric
    Private ReadOnly publicKey As String = service.getPublicKey()

    <Fact>
    Public Sub GetPublicKeyGivesAnRsaKey()
        Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider
        rsa.FromXmlString(publicKey)
        Assert.DoesNotContain("<D>", publicKey)
    End Sub

    <Fact>
    Public Sub LoginTakesOnlyDemouserWithSecret()
        Assert.True(service.Login("demouser", asymmetric.Encrypt("secret", publicKey)))
        Assert.False(service.Login("jdoe", asymmetric.Encrypt("secret", publicKey)))
        Assert.False(service.Login("demouser", asymmetric.Encrypt("guess", publicKey)))
    End Sub

    <Theory>
    <InlineData("secret", "Your balance is currently $1000000")>
    <InlineData("guess", "Wrong password, dude!")>
    Public Sub GetBalanceAnswersEncrypted(password As String, expected As String)
        service.UserInfoValue = New UserInfo With {.UserID = "demouser", .Password = asymmetric.Encrypt(password, publicKey)}
        Assert.Equal(expected, New Encryption.Symmetric().Decrypt(service.getBalance(), Key, Key))
    End Sub
End Class
