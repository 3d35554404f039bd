using System.Web.Services;
using System.Web.Services.Protocols;
namespace AppServer
{
    [WebService(Namespace = "urn:http://www.torlatix.com/WelleLia")]
    [SoapDocumentService(RoutingStyle = SoapServiceRoutingStyle.RequestElement)]
    public class Version2 : WebService
    {
        [WebMethod]
        [SoapDocumentMethod("#IsSessionExists", RequestNamespace = "urn:http://www.torlatix.com/WelleLia", ResponseNamespace = "urn:http://www.torlatix.com/WelleLia", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElement("return")]
        public bool IsSessionExists(int sessionId) { return sessionId == 1; }
    }
}
