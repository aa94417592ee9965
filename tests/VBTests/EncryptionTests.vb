''' <summary>
''' Tests both ciphers of the Encryption library. Symmetric uses one 16-character string for both
''' its key arguments, and Asymmetric uses a new RSA key pair: its public XML encrypts and its
''' private XML decrypts. Symmetric.Decrypt is also checked on input that has the cipher's number
''' format but is no real cipher.
''' </summary>
Public Class EncryptionTests
    Const Key As String = "1234567890123456"

    <Fact>
    Public Sub SymmetricRoundTrip()
        Dim symmetric As New Encryption.Symmetric
        Dim cipher As String = symmetric.Encrypt("Your balance is currently $1000000", Key, Key)
        ' The cipher text is decimal numbers separated by single spaces, at least two of them.
        Assert.Matches("^\d+( \d+)+$", cipher)
        Assert.Equal("Your balance is currently $1000000", symmetric.Decrypt(cipher, Key, Key))
    End Sub

    <Fact>
    Public Sub SymmetricDecryptOfNoCipherGivesNothing()
        Dim symmetric As New Encryption.Symmetric
        ' Input that doesn't decrypt makes Decrypt return Nothing rather than throw.
        Assert.Null(symmetric.Decrypt("1 2 3", Key, Key))
    End Sub

    <Fact>
    Public Sub AsymmetricRoundTrip()
        Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider
        Dim asymmetric As New Encryption.Asymmetric
        Dim cipher As String = asymmetric.Encrypt("secret", rsa.ToXmlString(False))
        ' ToXmlString(False) exports only the public parameters, and ToXmlString(True) adds the
        ' private ones that decryption needs.
        Assert.Equal("secret", asymmetric.Decrypt(cipher, rsa.ToXmlString(True)))
        ' Characters above code 255.
        cipher = asymmetric.Encrypt("пароль", rsa.ToXmlString(False))
        Assert.Equal("пароль", asymmetric.Decrypt(cipher, rsa.ToXmlString(True)))
    End Sub
End Class
