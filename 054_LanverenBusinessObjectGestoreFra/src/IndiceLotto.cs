/*
 * XML shapes for two lot documents, one rooted at TipoDoc and one at Lista_Documenti, filled in
 * and written with XmlSerializer. Each public property becomes a child element with the same name,
 * so a renamed property changes the XML. Arrays marked XmlElement are written as repeated sibling
 * elements with no wrapper. Arrays marked XmlArrayItem get a wrapper named after the property,
 * holding one item element per entry. Name and value pairs use an attribute for the name and the
 * element text for the value, as in <Attributo Nome="x">v</Attributo>.
 */
using System;
using System.Xml.Serialization;

// Documenti XML prodotti alla chiusura/firma di un lotto (ClsASLottiTestata): l'indice del lotto
// (TipoDoc, con i documenti, i loro attributi e le notifiche della fattura elettronica) e l'elenco
// dei documenti per categoria (Lista_Documenti).

[Serializable]
[XmlRoot("TipoDoc", Namespace = "", IsNullable = false)]
public class TipoDoc
{
    public string CodiceLotto { get; set; }
    public string Descrizione { get; set; }
    public string TipoDocumento { get; set; }
    public string RagioneSociale { get; set; }
    public string PartitaIva { get; set; }
    public string CodiceFiscale { get; set; }
    /// <summary>
    /// Dates are plain strings, so the serializer writes whatever text the caller puts in; no date
    /// format is applied here.
    /// </summary>
    public string DataCreazioneLotto { get; set; }
    public string DataChiusuraLotto { get; set; }
    public string DataFirmaLotto { get; set; }
    public string NoteLotto { get; set; }
    public string DaProgressivoLotto { get; set; }
    public string AProgressivoLotto { get; set; }

    /// <summary>
    /// Each entry becomes a Documento element directly under TipoDoc; a null array writes no
    /// Documento elements at all.
    /// </summary>
    [XmlElement("Documento")]
    public TipoDocDocumento[] Documento { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public class TipoDocDocumento
{
    /// <summary>
    /// Being an int, Numero is always written, as 0 when never set.
    /// </summary>
    public int Numero { get; set; }
    public string NomeFile { get; set; }
    public string NomeFileFirmato { get; set; }

    [XmlElement("Attributo")]
    public TipoDocDocumentoAttributo[] Attributo { get; set; }

    /// <summary>
    /// Produces a Notifiche wrapper whose children are Notifica elements.
    /// </summary>
    [XmlArrayItem("Notifica", IsNullable = false)]
    public Notifica[] Notifiche { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public class TipoDocDocumentoAttributo
{
    [XmlAttribute]
    public string Nome { get; set; }

    /// <summary>
    /// XmlText makes Valore the element's text content, so no Valore element appears.
    /// </summary>
    [XmlText]
    public string Valore { get; set; }
}

[Serializable]
public class Notifica
{
    public string IdentificativoNotifica { get; set; }
    /// <summary>
    /// The element name follows this spelling exactly, so the reader must use MessaggeId.
    /// </summary>
    public string MessaggeId { get; set; }
    public string NomeFileNotifica { get; set; }
    public string TipoNotifica { get; set; }
    public string DataNotifica { get; set; }
}

[Serializable]
[XmlRoot("Lista_Documenti", Namespace = "", IsNullable = false)]
public class Lista_Documenti
{
    public string CodiceLotto { get; set; }
    public string DescrizioneLotto { get; set; }
    public string TipoDocumento { get; set; }
    public string DataFirma { get; set; }

    [XmlElement("Categoria")]
    public Lista_DocumentiCategoria[] Categoria { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public class Lista_DocumentiCategoria
{
    [XmlAttribute]
    public string NomeCategoria { get; set; }

    [XmlElement("Documento")]
    public Lista_DocumentiCategoriaDocumento[] Documento { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public class Lista_DocumentiCategoriaDocumento
{
    public string NomeFile { get; set; }
    public string Impronta_SHA256 { get; set; }

    [XmlArrayItem("Metadato", IsNullable = false)]
    public Lista_DocumentiCategoriaDocumentoMetadato[] Metadati { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public class Lista_DocumentiCategoriaDocumentoMetadato
{
    [XmlAttribute]
    public string Nome { get; set; }

    /// <summary>
    /// With XmlText the lowercase property name never appears in the XML; only the text content is
    /// written.
    /// </summary>
    [XmlText]
    public string valore { get; set; }
}
