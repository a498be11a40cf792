using System;
using System.Xml.Serialization;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Dati del cliente intestatario mostrati nelle informazioni sul prodotto (file
    /// DATI_LIC_CLIENTE.xml nella cartella del programma, elemento radice DatiLicenza). Solo lettura
    /// per la visualizzazione: la verifica della licenza è in ClsSecurity.
    /// </summary>
    [Serializable]
    [XmlRoot("DatiLicenza")]
    public class DatiLicenza
    {
        public string RagSocCliente { get; set; }
        public string PartIvaCliente { get; set; }
        public string ComuneCliente { get; set; }
        public string ProvCliente { get; set; }
    }
}
