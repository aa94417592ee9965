<%@ WebService Class="TalronorBasic.Service1" %>
// Stub: stands in for the basic-authentication balance service that MivaNex (003) calls through
// BasicAuth.Service1, a server outside this project. The accounts sit in Web.config.
using System;
using System.Configuration;
using System.Globalization;
using System.Text;
using System.Web.Services;

namespace TalronorBasic {
    [WebService(Namespace = "http://tempuri.org/")]
    public class Service1 : WebService {
        [WebMethod]
        public double getBalance() {
            // The client sends "domain\user:password", e.g. staff\jdoe:secret.
            string header = Context.Request.Headers["Authorization"] ?? "";
            if (header.StartsWith("Basic ")) {
                string[] pair = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6))).Split(new[] { ':' }, 2);
                string[] account = (ConfigurationManager.AppSettings[pair[0]] ?? "").Split(' ');
                if (pair.Length == 2 && account.Length == 2 && account[0] == pair[1])
                    return double.Parse(account[1], CultureInfo.InvariantCulture);
            }
            Context.Response.StatusCode = 401;
            Context.Response.AddHeader("WWW-Authenticate", "Basic realm=\"TALRONORWebServiceBasic\"");
            return 0;
        }
    }
}
