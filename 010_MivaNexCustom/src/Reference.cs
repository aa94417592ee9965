/*
 * Fetches an RSA key from a SOAP web service over HTTP and maps the XML reply onto a plain data
 * class. Service1 relies on its base class to serialize each call under the declared SOAP action
 * and namespace, and to deserialize the wrapped response into RSAParameters. The key can be
 * fetched in one blocking call, or by a begin call followed by a matching end call. RSAParameters
 * is a local type, separate from the cryptography library's struct of the same name.
 */
namespace MivaNex.Custom {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="Service1Soap", Namespace="http://tempuri.org/")]
    public class Service1 : System.Web.Services.Protocols.SoapHttpClientProtocol {
        public Service1() {
            // Sets the default endpoint; callers can assign Url again before any call to reach
            // another host.
            this.Url = "http://localhost:81/PelvoTra/Service1.asmx";
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getPublicKey", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public RSAParameters getPublicKey() {
            // The call sends no arguments; element 0 of the deserialized reply is the return
            // value.
            object[] results = this.Invoke("getPublicKey", new object[0]);
            return ((RSAParameters)(results[0]));
        }
        
        public System.IAsyncResult BegingetPublicKey(System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("getPublicKey", new object[0], callback, asyncState);
        }
        
        /// <summary>
        /// Needs the IAsyncResult from BegingetPublicKey on this proxy, and waits until that call
        /// completes.
        /// </summary>
        public RSAParameters EndgetPublicKey(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((RSAParameters)(results[0]));
        }
    }
    
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://tempuri.org/")]
    public class RSAParameters {
        
        /// <summary>
        /// Each field is sent and read as a base64 XML element.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] Exponent;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] Modulus;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] P;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] Q;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] DP;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] DQ;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] InverseQ;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] D;
        
        public RSAParameters() {
        }
    }
}
