/*
 * Checks that the service returns a public key without the private exponent D, and that its
 * modulus and exponent alone give a working RSA encryption key.
 */
using System.Security.Cryptography;
using Xunit;

// Against the key server that serve.sh runs at http://localhost:81/PelvoTra/Service1.asmx.
public class MivaNexCustomTests
{
    [Fact]
    public void PublicKeyEncryptsWithRsa()
    {
        MivaNex.Custom.RSAParameters publicKey = new MivaNex.Custom.Service1().getPublicKey();
        Assert.Null(publicKey.D);
        using (var rsa = new RSACryptoServiceProvider())
        {
            rsa.ImportParameters(new RSAParameters { Modulus = publicKey.Modulus, Exponent = publicKey.Exponent });
            // With PKCS#1 v1.5 padding (false), the ciphertext is as long as the modulus, so a
            // 1024-bit key gives 128 bytes.
            Assert.Equal(rsa.KeySize / 8, rsa.Encrypt(new byte[] { 1, 2, 3 }, false).Length);
        }
    }
}
