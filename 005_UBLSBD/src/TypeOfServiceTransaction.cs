using System.CodeDom.Compiler;
using System.Xml.Serialization;
using System;
namespace UBL_SBD{
    #pragma warning disable
    [GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [SerializableAttribute()]
    [XmlTypeAttribute(Namespace="http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader")]
    public enum TypeOfServiceTransaction {

        RequestingServiceTransaction,

        RespondingServiceTransaction,
    }
}
