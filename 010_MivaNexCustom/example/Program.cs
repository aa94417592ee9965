// Example of the proxy MivaNex.Custom.Service1 (010): fetches the public key, turns it into
// System.Security.Cryptography.RSAParameters and encrypts the text given on the command line.
using System;
using System.Security.Cryptography;
using System.Text;

namespace KeyExample
{
    static class Program
    {
        static void Main(string[] args)
        {
            MivaNex.Custom.RSAParameters publicKey = new MivaNex.Custom.Service1().getPublicKey();
            var key = new System.Security.Cryptography.RSAParameters { Modulus = publicKey.Modulus, Exponent = publicKey.Exponent };
            using (var rsa = new RSACryptoServiceProvider())
            {
                rsa.ImportParameters(key);
                byte[] cipher = rsa.Encrypt(Encoding.UTF8.GetBytes(args[0]), false);
                Console.WriteLine("Key size: {0} bits", rsa.KeySize);
                Console.WriteLine("Cipher: {0} bytes", cipher.Length);
            }
        }
    }
}
