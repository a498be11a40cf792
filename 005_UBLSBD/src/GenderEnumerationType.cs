using System.CodeDom.Compiler;
using System.Xml.Serialization;
using System;
namespace UBL_SBD{
    #pragma warning disable
    [GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [SerializableAttribute()]
    [XmlTypeAttribute(Namespace="urn:gs1:shared:shared_common:xsd:3")]
    public enum GenderEnumerationType {

        FEMALE,

        MALE,
    }
}
