// SOAP client proxy of the book-price quote service that BN_getBookPrice calls.
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;


[System.Diagnostics.DebuggerStepThroughAttribute()]
[System.ComponentModel.DesignerCategoryAttribute("code")]
[System.Web.Services.WebServiceBindingAttribute(Name="BNQuoteBinding", Namespace="http://www.xmethods.net/sd/BNQuoteService.wsdl")]
public class BNQuoteService : System.Web.Services.Protocols.SoapHttpClientProtocol {
    
    /// <summary>
    /// The endpoint is the application setting "BNQuoteService" when the config file holds one.
    /// </summary>
    public BNQuoteService() {
        string urlSetting = System.Configuration.ConfigurationManager.AppSettings["BNQuoteService"];
        if ((urlSetting != null)) {
            this.Url = urlSetting;
        }
        else {
            this.Url = "http://services.xmethods.net:80/soap/servlet/rpcrouter";
        }
    }
    
    /// <summary>
    /// Asks the price of the book with the given ISBN; the reply's "return" element is the price.
    /// </summary>
    [System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace="urn:xmethods-BNPriceCheck", ResponseNamespace="urn:xmethods-BNPriceCheck")]
    [return: System.Xml.Serialization.SoapElementAttribute("return")]
    public float getPrice(string isbn) {
        object[] results = this.Invoke("getPrice", new object[] {
                    isbn});
        return ((float)(results[0]));
    }
}
