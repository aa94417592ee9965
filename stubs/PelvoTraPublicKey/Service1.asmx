<%@ WebService Class="PelvoTraPublicKey.Service1" %>
// Stub: stands in for the other version of PelvoTra that MivaNex.Custom.Service1 (010) calls at
// http://localhost:81/PelvoTra/Service1.asmx, a server outside this project. getPublicKey gives
// the public half (Modulus and Exponent) of one RSA key kept for the stub's lifetime.
using System.Security.Cryptography;
using System.Web.Services;

namespace PelvoTraPublicKey {
    [WebService(Namespace = "http://tempuri.org/")]
    public class Service1 : WebService {
        static readonly RSACryptoServiceProvider Key = new RSACryptoServiceProvider();

        [WebMethod]
        public RSAParameters getPublicKey() {
            return Key.ExportParameters(false);
        }
    }
}
