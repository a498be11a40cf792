using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Sdk.IntegrazioneSdk;
using Xunit;

namespace Sdk.Tests
{
    // 058 jobs on an ERP object (an order of the host ERP): a file archived against it, then found by its key.
    // The SDK's own login (LoginBusinessFile) stays refused without a licence; the jobs start behind it, with
    // the session the login leaves once its checks pass (user, company, administrator flag).
    public class SdkArchiviaRicercaTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "sdkarch_" + Guid.NewGuid().ToString("N"));
        private readonly string _db;
        private readonly int _categoria;
        private readonly int _campoCliente;
        private readonly System.Globalization.CultureInfo _cultura = System.Threading.Thread.CurrentThread.CurrentCulture;

        public SdkArchiviaRicercaTests()
        {
            // The suite runs in Italian (048 VELTADEX_RadForm): dates are day/month/year.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("it-IT");
            Directory.CreateDirectory(_dir);
            _db = SdkDatabase.Crea("SdkArch");
            SdkDatabase.Utente("Admin", "DEFAULT");
            typeof(ClsFramework).GetField("gIsAmministratore", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, true);
            ClsException.SetMessaggiArray(true);
            Assert.True(ClsParametri.setPathBaseFileIndicizzati(_dir));

            // The category, as Frm_Categorie saves a new one, with its index fields.
            ClsCategoria cat = new ClsCategoria();
            cat.TestataCAT = new TestaCategoria { Descrizione = "Ordini", TipoProtocollo = "", SerieProtocollo = "" };
            cat.CorpoCAT = new List<CorpoCategoria> { Campo("Cliente", 1), Campo("Note", 2) };
            cat.UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0);
            cat.BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0);
            Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
            _categoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "Ordini").Codice.Value;
            _campoCliente = new ClsCategoria().GetByCodice(_categoria).Single(c => c.Nome == "Cliente").NumCampo.Value;

            // The ERP link as the integration screens store it: company and user of the ERP, and its order
            // object (key fields; type O, any series and register linked to the category).
            SdkDatabase.Valore(_db, "INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES ('DEFAULT', 'AZ1', 'D1')");
            SdkDatabase.Valore(_db, "INSERT INTO BUS_Utenti (UtenteBed, UtenteBusiness) VALUES ('Admin', 'erp')");
            SdkDatabase.Valore(_db, "INSERT INTO BUS_Oggetti (Codice, Descrizione, TabellaGestionale, CampiSalvataggioDoc) VALUES ('ORDINI', 'Ordini', 'testord', 'codditt,td_tipork,td_anno,td_serie,td_numord')");
            SdkDatabase.Valore(_db, "INSERT INTO BUS_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, Serie, Registro, CodCategoria, ProgressivoTipo, TabellaGestionale, ArchiviazioneAutomatica) " +
                "VALUES ('AZ1', 'ORDINI', 'O', '*', '*', @c, 1, 'testord', 'S')", new SqlParameter("@c", _categoria));
        }

        public void Dispose()
        {
            ClsException.GetListaMessaggiErrore(true);
            SdkDatabase.Utente(string.Empty, null);
            System.Threading.Thread.CurrentThread.CurrentCulture = _cultura;
            try { Directory.Delete(_dir, true); } catch { }
        }

        private static CorpoCategoria Campo(string nome, int posizione)
        {
            return new CorpoCategoria { Nome = nome, Descrizione = nome, Tipo = "A", Lunghezza = 50, Posizione = posizione, Visibile = true,
                NumCampo = 0, CodCampo = 0, CodGruppo = 0, CodTabella = 0, CodCategoria = 0, ValDefault = "" };
        }

        private static string Messaggi()
        {
            return string.Join(Environment.NewLine, ClsException.GetListaMessaggiErrore().Select(e => e.Descrizione));
        }

        // The ERP order by its key, as the host's plug-in (004) passes it.
        private static ClsBusSalvataggio Ordine(int numero, enumTipoProvenienza provenienza)
        {
            return new ClsBusSalvataggio
            {
                AziendaBus = "AZ1", DittaBUS = "D1", UtenteBUS = "erp", CodiceOggetto = "ORDINI", TipoOggetto = "O", Serie = "A", Registro = "",
                Provenienza = provenienza,
                ListaInfoSalvataggio = new List<ClsInfoSalvataggio> { new ClsInfoSalvataggio { bPrincipale = true, TabellaGestionale = "testord",
                    ListCampiValore = new Dictionary<string, string> { { "codditt", "D1" }, { "td_tipork", "O" }, { "td_anno", "2026" }, { "td_serie", "A" }, { "td_numord", numero.ToString() } } } }
            };
        }

        // Archived through the SDK's automatic indexing as the plug-in's batch archiving runs it (document checks off);
        // the provenance of a caller already logged in (PrenotaXMLGenerico) is the SDK's own way past its login.
        private bool Archivia(ClsBusSalvataggio ordine, string cliente, out int id, out string errore)
        {
            string file = Path.Combine(_dir, "ordine" + ordine.ListaInfoSalvataggio[0].ListCampiValore["td_numord"] + ".txt");
            File.WriteAllText(file, "ordine " + ordine.ListaInfoSalvataggio[0].ListCampiValore["td_numord"]);
            ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();
            sdk.SetDisabilitaControlliDocFascicoli(true);
            bool esito = sdk.SDKIndicizzazioneAutomatica(ordine, file, false, _categoria, new Dictionary<int, string> { { _campoCliente, cliente } }, out id, out errore);
            sdk.SetDisabilitaControlliDocFascicoli(false);
            return esito;
        }

        private int Archivia(int numero, string cliente)
        {
            int id;
            string errore;
            Assert.True(Archivia(Ordine(numero, enumTipoProvenienza.PrenotaXMLGenerico), cliente, out id, out errore), errore + Messaggi());
            return id;
        }

        [Fact]
        public void Archivia_DocumentoLegatoAllOrdine()
        {
            int id = Archivia(101, "Rossi");

            // The link to the ERP object, the index value, the file in the archive.
            Assert.Equal(101L, Convert.ToInt64(SdkDatabase.Valore(_db, "SELECT td_numord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = @c AND ChiaveRecordCategoria = @i AND Principale = 'S'",
                new SqlParameter("@c", _categoria), new SqlParameter("@i", id))));
            ClsDocumento doc = ClsDocumento.GetDocumentoById(_categoria, id, false);
            Assert.Equal("Rossi", doc.ValoriCorpo.Single(v => v.CorpoCat.Nome == "Cliente").Valore);
            Assert.Equal("ordine 101", new StreamReader(doc.StreamFile).ReadToEnd());
        }

        [Fact]
        public void Archivia_ChiaveConCampoSconosciuto_RifiutataSenzaSalvare()
        {
            // Every key field of the object must be a column of the link table (BUS_SalvataggioDoc).
            ClsBusSalvataggio ordine = Ordine(101, enumTipoProvenienza.PrenotaXMLGenerico);
            ordine.ListaInfoSalvataggio[0].ListCampiValore.Add("numero_ordine", "101");
            int id;
            string errore;
            Assert.False(Archivia(ordine, "Rossi", out id, out errore));
            Assert.Contains("numero_ordine", errore);
            Assert.Equal(0L, Convert.ToInt64(SdkDatabase.Valore(_db, "SELECT COUNT(*) FROM BUS_SalvataggioDoc")));
        }

        [Fact]
        public void Ricerca_TrovaSoloIDocumentiDellOrdine()
        {
            int id = Archivia(101, "Rossi");
            Archivia(102, "Bianchi");

            // SDK_RicercaDocByCategoria's steps once its login has passed: the ERP key, its mapping, the search.
            ClsInfoBus bus = ClsIntegrazioneSdk.SetBusSalvataggio(Ordine(101, enumTipoProvenienza.Standard));
            ClsDocumento doc = new ClsDocumento(new ClsIntegrazioneSdk());
            string errore;
            Assert.True(doc.ControllaMappatura(bus, false, out errore), errore);
            Dictionary<int, List<int>> trovati = bus.GetRicercaDocumenti(false);
            Assert.Equal(new[] { id }, trovati[_categoria].ToArray());
        }

        // Automatic filing of an order of series A, register R1, whose object has a link for any series and register
        // and one for series A: the series' own link (its ERP table) is the one taken.
        [Fact]
        public void Fascicolazione_IlLegameDellaSerieVinceSuQuelloGenerico()
        {
            SdkDatabase.Valore(_db, "INSERT INTO BUS_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, Serie, Registro, CodCategoria, ProgressivoTipo, TabellaGestionale, FiltroWhere, FascicoloAutomatico) " +
                "VALUES ('AZ1', 'ORDINI', 'O', '*', '*', @c, 2, 'testord', '', 'S'), ('AZ1', 'ORDINI', 'O', 'A', '*', @c, 3, 'testord_a', '', 'S')", new SqlParameter("@c", _categoria));
            int wmt;
            string tabella, filtro;
            bool contabilizzazione;
            Assert.True(ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile("AZ1", "ORDINI", "O", "A", "R1", null, out wmt, out tabella, out filtro, out contabilizzazione), Messaggi());
            Assert.Equal("testord_a", tabella);
        }

        // A company that may not be deleted (DEFAULT, the current one) is not reported as deleted.
        [Fact]
        public void Ditta_CancellazioneRifiutata_NonRiportaSuccesso()
        {
            Assert.False(new ClsDitte().GetByPK("DEFAULT").Delete());
            Assert.Equal(1L, Convert.ToInt64(SdkDatabase.Valore(_db, "SELECT COUNT(*) FROM Ditte WHERE Codice = 'DEFAULT'")));
        }

        // A constant asked for at download (prompt) has no value of its own: it does not take the previous parameter's.
        [Fact]
        public void Watermark_ParametroSenzaValore_NonRipeteIlPrecedente()
        {
            ClsCategoria cat = new ClsCategoria { ParametriWatermark = new List<ClsParametriWatermark> {
                new ClsParametriWatermark { Utilizzo = "COS", Valore = "Riservato" }, new ClsParametriWatermark { Utilizzo = "COS", Valore = "?", FlPrompt = true } } };
            object[] args = { cat, null };
            Assert.True((bool)typeof(ClsDocumento).GetMethod("GetParametriWatermarkAvanzati", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(new ClsDocumento(), args));
            Assert.StartsWith("|", ((List<string>)args[1])[1]);
        }

        // Signing with impersonation works on a copy in the program's App folder and puts the file back where it was.
        [Fact]
        public void Firma_ConImpersonificazione_IlFileTornaAlSuoPosto()
        {
            Directory.CreateDirectory(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"));
            SdkDatabase.Valore(_db, "INSERT INTO ASFD_Parametri (id, VerificaCRL, ControlloValiditaCertificatoFirmaDigitale) VALUES (1, 'N', 'N')");
            string file = Path.Combine(_dir, "contratto.txt"), firmato = file + ".p7m";
            File.WriteAllText(file, "contratto");
            ClsDigitalSign firma = new ClsDigitalSign(null) { objDigitalSign = (CCypher.Digest)new Firmatario().GetTransparentProxy() };
            bool giaFirmato = false, effettuata = false;
            new ClsDocumento().FirmaFile(true, false, false, ref giaFirmato, ref effettuata, ref firmato, ref file, ref firma);
            Assert.True(effettuata, Messaggi());
            Assert.Equal("contratto", File.ReadAllText(Path.Combine(_dir, "contratto.txt")));
        }

        // An e-invoice refused outside its console, errors collected silently: the message mode is given back.
        [Fact]
        public void Cancellazione_FatturaFuoriDallaConsolle_RidaIlModoDeiMessaggi()
        {
            ClsDocumento doc = ClsDocumento.GetDocumentoById(_categoria, Archivia(101, "Rossi"), false);
            doc.IsFE = true;
            ClsStrutture.enumMessaggeType modo = ClsException.TipoMessaggio;
            string errore;
            Assert.False(doc.CancellaDocumento(true, false, false, false, out errore));
            Assert.Equal(modo, ClsException.TipoMessaggio);
            Assert.NotEmpty(errore);
            // The same through the overload that the web service calls.
            Assert.False(doc.CancellaDocumento(true, false, false, out errore));
            Assert.NotEmpty(errore);
        }

        // Log entries written at the same time by several sessions each get their own id.
        [Fact]
        public void GdprLog_InserimentiContemporanei_IdDistinti()
        {
            bool[] esiti = new bool[8];
            System.Threading.Barrier via = new System.Threading.Barrier(esiti.Length);
            System.Threading.Tasks.Parallel.For(0, esiti.Length, new System.Threading.Tasks.ParallelOptions { MaxDegreeOfParallelism = esiti.Length }, i =>
            {
                string errore = "";
                int protocollo = 0;
                via.SignalAndWait();
                esiti[i] = new ClsGDPR_Log { Login = "Admin", Evento = "Test", Data = DateTime.Now }.Insert(ref errore, ref protocollo);
            });
            Assert.All(esiti, Assert.True);
            Assert.Equal(SdkDatabase.Valore(_db, "SELECT COUNT(*) FROM GDPR_Log"), SdkDatabase.Valore(_db, "SELECT COUNT(DISTINCT id) FROM GDPR_Log"));
        }
    }
}
