Imports MivaNex.localhost

' Runs against the served PelvoTra (serve.sh), through 008's proxy.
Public Class PelvoTraTests
    Private ReadOnly service As New Service1
    Private ReadOnly asymmetric As New Encryption.Asymmetric
    ''' <summary>
    ''' Initializers run in order, so service already exists here, and each test instance fetches
    ''' the key once.
    ''' </summary>
    Private ReadOnly publicKey As String = service.getPublicKey()

    <Fact>
    Public Sub GetPublicKeyGivesAnRsaKey()
        Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider
        ' FromXmlString throws if the text is not RSA key XML.
        rsa.FromXmlString(publicKey)
        ' The private exponent element is absent, so only the public half of the key is served.
        Assert.DoesNotContain("<D>", publicKey)
    End Sub

    <Fact>
    Public Sub LoginTakesOnlyDemouserWithSecret()
        Assert.True(service.Login("demouser", asymmetric.Encrypt("secret", publicKey)))
        ' The right password under another user ID is refused.
        Assert.False(service.Login("jdoe", asymmetric.Encrypt("secret", publicKey)))
        Assert.False(service.Login("demouser", asymmetric.Encrypt("guess", publicKey)))
    End Sub

    <Theory>
    <InlineData("secret", "Your balance is currently $1000000")>
    <InlineData("guess", "Wrong password, dude!")>
    Public Sub GetBalanceAnswersEncrypted(password As String, expected As String)
        ' The UserInfo header sends the user ID and the RSA-encrypted password with each call.
        service.UserInfoValue = New UserInfo With {.UserID = "demouser", .Password = asymmetric.Encrypt(password, publicKey)}
        ' Only the key from the password that was sent reads the answer.
        Dim key() As String = New Encryption.Symmetric().KeyFromPassword(password, "demouser")
        ' Both outcomes come back encrypted. The wrong password's message still decrypts with the
        ' key derived from that wrong password.
        Assert.Equal(expected, New Encryption.Symmetric().Decrypt(service.getBalance(), key(0), key(1)))
    End Sub
End Class
