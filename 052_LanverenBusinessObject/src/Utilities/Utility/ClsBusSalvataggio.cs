using System.Collections.Generic;
using System.Data;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// Da dove arrivano i dati del collegamento al gestionale.
    /// </summary>
    public enum enumTipoProvenienza
    {
        None = 0,
        Standard,
        MANUALE,
        DADOCUMENTO,
        EnumSDK,
        XML,
        Barcode,
        BarcodeAutomatico,
        DaAcquisizioneBarcode,
        DaAssociazioneCampi,
        ControlloOrdini,
        PrenotaXMLGenerico,
        Protocollo,
        Repertorio,
        Produzione,
        TEngine,
        arcGestFI,
        TrasferimentoFiegAfam,
        WebClientPerAttoRepository,
        TabYouFatture,
        CONFIMPORT,
        CONFIMPORTjSON,
        CONFIMPORTnumRB,
        DBInstext,
        Testata,
        Servizio,
        Business,
        BusinessFile,
        NTS364_Documenti,
        TipoProvenienzaOrdinaria = Standard,
    }

    /// <summary>
    /// Dati del collegamento di un documento a un oggetto del gestionale (azienda, ditta, utente,
    /// oggetto, tipo, serie, registro) con le righe dei valori chiave (ListaInfoSalvataggio).
    /// ClsInfoBus ne eredita e vi aggiunge il lavoro sul database.
    /// </summary>
    public class ClsBusSalvataggio
    {
        public string AziendaBus { get; set; }
        public string DittaBUS { get; set; }
        public string UtenteBUS { get; set; }
        public string CodiceOggetto { get; set; }
        public string TipoOggetto { get; set; }
        public string Tipo { get; set; }
        public string Serie { get; set; }
        public string Registro { get; set; }
        public enumTipoProvenienza Provenienza { get; set; }
        public bool AggiornamentoListaCampiDaMappatua { get; set; }

        /// <summary>
        /// true se i dati arrivano da un file XML d'integrazione.
        /// </summary>
        public bool FromXml { get; set; }

        /// <summary>
        /// Nome della libreria del gestionale che ha chiesto il salvataggio (vuoto se nessuna).
        /// </summary>
        public string DLL_Business { get; set; } = string.Empty;

        public List<ClsInfoSalvataggio> ListaInfoSalvataggio { get; set; }

        /// <summary>
        /// Valori dei campi della categoria (nome campo -> valore) passati dal chiamante.
        /// </summary>
        public Dictionary<string, string> ListCampiCategoriaValore { get; set; }

        /// <summary>
        /// Riga del gestionale letta per la mappatura dei campi (null finché non è letta).
        /// </summary>
        public DataRow DataRowMappatura { get; set; }

        /// <summary>
        /// Se valorizzata, la ricerca dei documenti si limita a queste categorie.
        /// </summary>
        public List<int> lstCategorieRicerca { get; set; }

        /// <summary>
        /// Aggiunge a destinazione le righe chiave di origine non già presenti;
        /// con bSoloSecondarie le righe aggiunte non sono principali, così resta principale quella di destinazione.
        /// </summary>
        public static void MergeBusSalvataggio(ClsBusSalvataggio destinazione, ClsBusSalvataggio origine, bool bSoloSecondarie)
        {
            if (destinazione == null || origine == null || origine.ListaInfoSalvataggio == null || ReferenceEquals(destinazione, origine))
                return;
            if (destinazione.ListaInfoSalvataggio == null)
                destinazione.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
            foreach (ClsInfoSalvataggio info in origine.ListaInfoSalvataggio)
            {
                if (info == null || destinazione.ListaInfoSalvataggio.Contains(info))
                    continue;
                if (bSoloSecondarie)
                    info.bPrincipale = false;
                destinazione.ListaInfoSalvataggio.Add(info);
            }
        }
    }
}
