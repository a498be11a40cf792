/*
 * Tests clsProvider_FE_Attive and clsProvider_FE_Passive against a local HTTP server started for
 * each test on port 14349 with a bearer token. The Fattura helper seeds the database with provider
 * 8 for company AZ1, its send and receive parameters, a category linked to TD01 and an archived
 * copy of the Xml invoice. It then returns that invoice as the single DocumentoFE to send. The
 * first test uploads the invoice, lists and downloads it, then deletes it; the second sends with a
 * wrong token.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using WelreNia;
using Xunit;

namespace Sdk.Tests
{
    // 059's ARCHIVA provider against the ARCHIVA API stand-in on 127.0.0.1: the company's provider and its settings in
    // the database, an invoice archived in a category, then the calls by name that 058 makes for the FE console (upload)
    // and for the plug-in's passive import (019: list with download, delete).
    public class ProviderArchivaTests : IDisposable
    {
        /// <summary>
        /// Different from the port in DocEasyTests, so the servers of both classes can run at the
        /// same time.
        /// </summary>
        private const int Porta = 14349;
        /// <summary>
        /// A complete FPR12 invoice; the stored and downloaded files are compared to it as text,
        /// character for character.
        /// </summary>
        private const string Xml = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><p:FatturaElettronica versione=\"FPR12\" xmlns:p=\"http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2\">" +
            "<FatturaElettronicaHeader><DatiTrasmissione><IdTrasmittente><IdPaese>IT</IdPaese><IdCodice>01234567890</IdCodice></IdTrasmittente><ProgressivoInvio>00001</ProgressivoInvio>" +
            "<FormatoTrasmissione>FPR12</FormatoTrasmissione><CodiceDestinatario>0000000</CodiceDestinatario></DatiTrasmissione>" +
            "<CedentePrestatore><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>01234567890</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>AZIENDA SRL</Denominazione></Anagrafica><RegimeFiscale>RF01</RegimeFiscale></DatiAnagrafici>" +
            "<Sede><Indirizzo>VIA ROMA 1</Indirizzo><CAP>20100</CAP><Comune>MILANO</Comune><Nazione>IT</Nazione></Sede></CedentePrestatore>" +
            "<CessionarioCommittente><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>05550550550</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>CLIENTE SPA</Denominazione></Anagrafica></DatiAnagrafici>" +
            "<Sede><Indirizzo>VIA VERDI 2</Indirizzo><CAP>10100</CAP><Comune>TORINO</Comune><Nazione>IT</Nazione></Sede></CessionarioCommittente></FatturaElettronicaHeader>" +
            "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><TipoDocumento>TD01</TipoDocumento><Divisa>EUR</Divisa><Data>2026-12-14</Data><Numero>1</Numero></DatiGeneraliDocumento></DatiGenerali>" +
            "<DatiBeniServizi><DettaglioLinee><NumeroLinea>1</NumeroLinea><Descrizione>CONSULENZA</Descrizione><PrezzoUnitario>100.00</PrezzoUnitario><PrezzoTotale>100.00</PrezzoTotale><AliquotaIVA>22.00</AliquotaIVA></DettaglioLinee>" +
            "<DatiRiepilogo><AliquotaIVA>22.00</AliquotaIVA><ImponibileImporto>100.00</ImponibileImporto><Imposta>22.00</Imposta></DatiRiepilogo></DatiBeniServizi></FatturaElettronicaBody></p:FatturaElettronica>";
        private readonly string _dati = Path.Combine(Path.GetTempPath(), "sdkarchiva_" + Guid.NewGuid().ToString("N"));
        private readonly Process _server;
        /// <summary>
        /// Read when the instance is built, so Dispose can put back the culture the runner had.
        /// </summary>
        private readonly System.Globalization.CultureInfo _cultura = System.Threading.Thread.CurrentThread.CurrentCulture;

        public ProviderArchivaTests()
        {
            // The suite runs in Italian (048 VELTADEX_RadForm): the archive writes dates as day/month/year.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("it-IT");
            // The server is started with this bearer token, so the TOKEN_AUTENTICAZIONE value that
            // Fattura stores decides whether the upload is accepted.
            _server = SdkDatabase.DocEasyArchiva(Porta, _dati, "--bearer Token_Archiva_1");
        }

        public void Dispose()
        {
            try { _server.Kill(); _server.WaitForExit(); } catch { }
            try { Directory.Delete(_dati, true); } catch { }
            // Dispose clears the messages, user and culture set by the constructor and by Fattura,
            // which has no finally of its own.
            ClsException.GetListaMessaggiErrore(true);
            SdkDatabase.Utente(string.Empty, null);
            System.Threading.Thread.CurrentThread.CurrentCulture = _cultura;
        }

        // The provider as the FE settings screen stores it (send and receive settings), and the invoice archived as the
        // FE console archives it before sending: a document of a category, with the checks on documents turned off.
        private List<DocumentoFE> Fattura(string token)
        {
            string db = SdkDatabase.Crea("SdkArchiva");
            SdkDatabase.Utente("Admin", "DEFAULT");
            ClsException.SetMessaggiArray(true);
            // Provider code 8 with both sending and receiving on; classe holds clsArchiva.
            SdkDatabase.Valore(db, "INSERT INTO FE_Provider (Codice, Descrizione, flServizioInvio, flServizioRicezione, classe) VALUES (8, 'ARCHIVA', 'S', 'S', 'clsArchiva')");
            // Links provider 8 to company AZ1, with sending and receiving both active.
            SdkDatabase.Valore(db, "INSERT INTO FE_ProviderDittaImp (CodiceProvider, CodiceDittaImp, flAttivoInvio, flAttivoRicezione) VALUES (8, 'AZ1', 'S', 'S')");
            string url = "http://127.0.0.1:" + Porta;
            // Each row is a name, a kind (INVIO or RICEZIONE) and a value. Both URLs point at the
            // local server, and the download folder inviate is where the upload lands, so the list
            // finds what was sent.
            string[,] parametri = { { "URL", "INVIO", url }, { "TOKEN_AUTENTICAZIONE", "INVIO", token }, { "URL_WS_LANVEREN", "RICEZIONE", url }, { "ARCHIVA_FE_PASSIVE_CARTELLA_DOWNLOAD", "RICEZIONE", "inviate" } };
            // ordine takes the row index, 0 to 3, which keeps the parameters in this order.
            for (int i = 0; i < parametri.GetLength(0); i++)
            {
                SdkDatabase.Valore(db, "INSERT INTO FE_ProviderParametri (CodiceProvider, Parametro, Tipo, ordine) VALUES (8, @p, @t, @o)",
                    new SqlParameter("@p", parametri[i, 0]), new SqlParameter("@t", parametri[i, 1]), new SqlParameter("@o", i));
                SdkDatabase.Valore(db, "INSERT INTO FE_ProviderParametriValori (DittaZalveNix, CodiceProvider, Parametro, Valore) VALUES ('AZ1', 8, @p, @v)",
                    new SqlParameter("@p", parametri[i, 0]), new SqlParameter("@v", parametri[i, 2]));
            }

            Directory.CreateDirectory(Path.Combine(_dati, "archivio"));
            // Indexed files go under the temp data folder, so Dispose removes them with it.
            Assert.True(ClsParametri.setPathBaseFileIndicizzati(Path.Combine(_dati, "archivio")));
            ClsCategoria cat = new ClsCategoria();
            cat.TestataCAT = new TestaCategoria { Descrizione = "Fatture", TipoProtocollo = "", SerieProtocollo = "" };
            cat.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 50, Posizione = 1, Visibile = true,
                NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" } };
            cat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0);
            cat.BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0);
            Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), "categoria");
            // The new category's code is read back by its description; Single throws if Fatture is
            // missing or appears twice.
            int codice = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "Fatture").Codice.Value;
            // Links TD01 with series * to the new category.
            SdkDatabase.Valore(db, "INSERT INTO FE_TipoDocumento (idTipoDocumento, CodFE, Serie, CodiceCategoria) VALUES (1, 'TD01', '*', @c)", new SqlParameter("@c", codice));

            string file = Path.Combine(_dati, "IT01234567890_00001.xml");
            File.WriteAllText(file, Xml);
            ClsSecurity.SetBypassControlliDocFascicoli(true);
            ClsDocumento doc = ClsDocumento.GetDocumentoById(codice, 0, false);
            doc.LoadStreamFromfile(file, false);
            doc.PathCompletoFile = file;
            doc.SetNomeFile(Path.GetFileName(file));
            doc.MantieniFileOriginale = true;
            string esito;
            bool salvato = doc.SalvaDocumento(out esito);
            // The bypass is turned off before the assert, so a failed save still leaves it off for
            // later tests.
            ClsSecurity.SetBypassControlliDocFascicoli(false);
            // On failure, the message joins the save's result with every collected error
            // description.
            Assert.True(salvato, esito + string.Join(" ", ClsException.GetListaMessaggiErrore().Select(e => e.Descrizione)));
            // The DocumentoFE carries the category code, the id the save assigned, company AZ1 and
            // the file's name.
            return new List<DocumentoFE> { new DocumentoFE(codice, doc.IdDocumento.Value, "AZ1", Path.GetFileName(file), 0) };
        }

        [Fact]
        public void FatturaCaricata_ElencataScaricataEdEliminata()
        {
            int inviate = 0;
            string err = "";
            // One invoice goes in, so one is counted as sent.
            Assert.True(new clsProvider_FE_Attive().Provider_InvioFatture(Fattura("Token_Archiva_1"), "AZ1", ref inviate, ref err), err);
            Assert.Equal(1, inviate);
            // The server stores the upload under archiva/inviate in its data folder, the same
            // folder the receive settings download from.
            string ricevuta = Path.Combine(_dati, "archiva", "inviate", "IT01234567890_00001.xml");
            Assert.Equal(Xml, File.ReadAllText(ricevuta));

            clsProvider_FE_Passive passive = new clsProvider_FE_Passive();
            List<string> elenco;
            // Lists the day's files for AZ1; each entry is the path of a downloaded copy.
            Assert.True(passive.Provider_LetturaElencoFile("AZ1", "20261214", out elenco, ref err), err);
            string scaricata = Assert.Single(elenco);
            Assert.Equal(Xml, File.ReadAllText(scaricata));
            // The local download folder is removed, while the server's copy stays for the delete
            // below.
            Directory.Delete(Path.GetDirectoryName(scaricata), true);

            // 019 deletes by the file's name without its extension.
            Assert.True(passive.Provider_EliminaFile("AZ1", "20261214", "IT01234567890_00001", ref err), err);
            // The delete removes the server's stored file.
            Assert.False(File.Exists(ricevuta));
        }

        [Fact]
        public void TokenRifiutato_FatturaNonInviata()
        {
            int inviate = 0;
            string err = "";
            Assert.False(new clsProvider_FE_Attive().Provider_InvioFatture(Fattura("Token_Errato"), "AZ1", ref inviate, ref err));
            Assert.Equal(0, inviate);
            // The server's refusal text reaches err.
            Assert.Contains("Unauthorized", err);
            // On refusal, the upload folder is not even created.
            Assert.False(Directory.Exists(Path.Combine(_dati, "archiva", "inviate")));
        }
    }
}
