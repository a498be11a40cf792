// The invoice's XML-DSig signature (ds:Signature, optional in the FatturaPA schemas) and the reading
// of an invoice file, for the three FatturaPA versions.
using System;
using System.IO;
using System.Xml.Serialization;

namespace FattElettr
{
    /// <summary>
    /// ds:Signature of the invoice: the parts the code reads (the signature value).
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class SignatureType
    {
        public SignatureValueType SignatureValue;
        [XmlAttribute(DataType = "ID")]
        public string Id;
    }

    [Serializable]
    [XmlType(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
    public partial class SignatureValueType
    {
        [XmlAttribute(DataType = "ID")]
        public string Id;
        [XmlText(DataType = "base64Binary")]
        public byte[] Value;
    }
}

namespace FattElettr_1_1
{
    public partial class FatturaElettronicaType
    {
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public FattElettr.SignatureType Signature;

        /// <summary>
        /// The invoice read from the XML file at pathFile.
        /// </summary>
        public static FatturaElettronicaType FileXml_To_FatturaElettronicaToXml(string pathFile)
        {
            using (FileStream fs = new FileStream(pathFile, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                return (FatturaElettronicaType)new XmlSerializer(typeof(FatturaElettronicaType)).Deserialize(fs);
            }
        }
    }
}

namespace FattElettr_1_2_1
{
    public partial class FatturaElettronicaType
    {
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public FattElettr.SignatureType Signature;

        /// <summary>
        /// The invoice read from the XML file at pathFile.
        /// </summary>
        public static FatturaElettronicaType FileXml_To_FatturaElettronicaToXml(string pathFile)
        {
            using (FileStream fs = new FileStream(pathFile, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                return (FatturaElettronicaType)new XmlSerializer(typeof(FatturaElettronicaType)).Deserialize(fs);
            }
        }
    }
}

namespace FattElettr_Semplificata_1_0_1
{
    public partial class FatturaElettronicaType
    {
        [XmlElement(Namespace = "http://www.w3.org/2000/09/xmldsig#")]
        public FattElettr.SignatureType Signature;

        /// <summary>
        /// The invoice read from the XML file at pathFile.
        /// </summary>
        public static FatturaElettronicaType FileXml_To_FatturaElettronicaToXml(string pathFile)
        {
            using (FileStream fs = new FileStream(pathFile, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                return (FatturaElettronicaType)new XmlSerializer(typeof(FatturaElettronicaType)).Deserialize(fs);
            }
        }
    }
}
