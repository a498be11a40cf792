/*
 * XML shape for the integration file, read and written with XmlSerializer. The root holds repeated
 * BusinessFile elements, each tagged with a vers attribute and holding optional BusNet and BusCube
 * sections. Each section carries relative paths for its packages plus repeated Bus release
 * entries, and the two sections use different Bus item types.
 */
using System.Xml.Serialization;

// File XML delle integrazioni di Business File con i gestionali (Integrazioni > BusinessFile vers=... >
// BusNet/BusCube > Bus): per ogni versione, i rilasci compatibili e i percorsi dei pacchetti.
// IntegrazioniBusinessFileBusNetBus è nel file omonimo.

[System.SerializableAttribute()]
[System.Xml.Serialization.XmlRootAttribute(Namespace = "", IsNullable = false)]
public class Integrazioni
{
    /// <summary>
    /// BusinessFile entries are direct siblings under the root, with no wrapper element.
    /// </summary>
    [System.Xml.Serialization.XmlElementAttribute("BusinessFile")]
    public IntegrazioniBusinessFile[] BusinessFile { get; set; }
}

[System.SerializableAttribute()]
[System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
public class IntegrazioniBusinessFile
{
    /// <summary>
    /// When the BusNet or BusCube element is missing, the property stays null after reading, so
    /// callers must check before use.
    /// </summary>
    public IntegrazioniBusinessFileBusNet BusNet { get; set; }

    public IntegrazioniBusinessFileBusCube BusCube { get; set; }

    /// <summary>
    /// The attribute name is the lowercase property name, vers.
    /// </summary>
    [System.Xml.Serialization.XmlAttributeAttribute()]
    public string vers { get; set; }
}

[System.SerializableAttribute()]
[System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
public class IntegrazioniBusinessFileBusNet
{
    public string PathRelativoDll { get; set; }
    public string PathRelativoImg { get; set; }
    public string PathRelativoReport { get; set; }

    [System.Xml.Serialization.XmlElementAttribute("Bus")]
    public IntegrazioniBusinessFileBusNetBus[] Bus { get; set; }
}

[System.SerializableAttribute()]
[System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
public class IntegrazioniBusinessFileBusCube
{
    public string PathRelativoDll { get; set; }
    public string PathRelativoImg { get; set; }
    public string PathRelativoReport { get; set; }

    [System.Xml.Serialization.XmlElementAttribute("Bus")]
    public IntegrazioniBusinessFileBusCubeBus[] Bus { get; set; }
}

[System.SerializableAttribute()]
[System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
public class IntegrazioniBusinessFileBusCubeBus
{
    /// <summary>
    /// The text must parse as an integer, or deserialization throws.
    /// </summary>
    public int ID_RILASCIO { get; set; }
    public string NOME { get; set; }
    public string PathRelativoScript { get; set; }
    public string PathRelativoDll { get; set; }
    public string PathRelativoImg { get; set; }
    public string PathRelativoReport { get; set; }

    /// <summary>
    /// DescBreve is an attribute on the Bus element, while the other values are child elements.
    /// </summary>
    [System.Xml.Serialization.XmlAttributeAttribute()]
    public string DescBreve { get; set; }
}
