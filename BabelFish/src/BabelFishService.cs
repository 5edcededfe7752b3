/*
 * A SOAP client proxy that sends a translation mode and source text to a remote RPC-style web
 * service and returns the single string it answers with. The synchronous call and the Begin/End
 * asynchronous pair use the same operation name and argument order. EndBabelFish must receive the
 * IAsyncResult that BeginBabelFish produced.
 */
namespace BabelFish {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="BabelFishBinding", Namespace="http://www.xmethods.net/sd/BabelFishService.wsdl")]
    public class BabelFishService : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public BabelFishService() {
            // Callers can replace Url after construction to target another endpoint.
            this.Url = 
                "http://services.xmethods.net:80/perl/soaplite.cgi";
        }
        
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:xmethodsBabelFish#BabelFish", RequestNamespace="urn:xmethodsBabelFish", ResponseNamespace="urn:xmethodsBabelFish")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public string BabelFish(string translationmode, string sourcedata) {
            // Arguments are matched to the remote parameters by position, so their order must stay
            // as shown.
            object[] results = this.Invoke("BabelFish", new object[] {
                        translationmode,
                        sourcedata});
            // The service's one return value is the first element of the results array.
            return ((string)(results[0]));
        }
        
        public System.IAsyncResult BeginBabelFish(string translationmode, string sourcedata, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("BabelFish", new object[] {
                        translationmode,
                        sourcedata}, callback, asyncState);
        }
        
        public string EndBabelFish(System.IAsyncResult asyncResult) {
            // Blocks until the call started by BeginBabelFish completes.
            object[] results = this.EndInvoke(asyncResult);
            return ((string)(results[0]));
        }
    }
}
