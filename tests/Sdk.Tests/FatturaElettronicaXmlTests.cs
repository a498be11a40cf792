/*
 * Calls two private methods of ClsIntegrazioneSdk by reflection.
 * CreazioneOggettoFatturazioneElettronica maps an exchange-format invoice plus a ClsFE_Parametri
 * into a FattElettr_1_2_1 invoice, returning false with messages in its last by-ref argument.
 * ScriviFileXml serialises that object to a file and hands back the file's path. The Fattura
 * helper builds a minimal invoice to a private customer with one line and one VAT summary, and
 * each test varies the parameters or the header. The first test runs both steps and checks the
 * written XML; the other two stop after the mapping.
 */
using System;
using System.IO;
using System.Reflection;
using System.Xml.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.Sdk.IntegrazioneSdk;
using Xunit;
using Scambio = FattElettrScambio;

namespace Sdk.Tests
{
    // 058: an invoice handed over by the ERP (exchange structure) made into the FatturaPA 1.2.1 XML file, the
    // steps GenerazioneFatturaElettronica takes after its login and module checks (which the licence refuses).
    public class FatturaElettronicaXmlTests
    {
        /// <summary>
        /// Looks the method up by name and exact parameter types, which must give by-ref parameters
        /// through MakeByRefType to match. Any by-ref results come back in the argument array.
        /// </summary>
        private static object Privato(ClsIntegrazioneSdk sdk, string nome, Type[] tipi, object[] argomenti)
        {
            return typeof(ClsIntegrazioneSdk).GetMethod(nome, BindingFlags.Instance | BindingFlags.NonPublic, null, tipi, null).Invoke(sdk, argomenti);
        }

        /// <summary>
        /// Returns a fresh object on every call, so one test's changes to the header do not leak
        /// into another.
        /// </summary>
        private static Scambio.FatturaElettronicaType Fattura()
        {
            return new Scambio.FatturaElettronicaType
            {
                FatturaElettronicaHeader = new Scambio.FatturaElettronicaHeaderType
                {
                    ClientePrivato = true,
                    PECClientePrivato = "mario.rossi@pec.example.it",
                    CessionarioCommittente = new Scambio.CessionarioCommittenteType
                    {
                        DatiAnagrafici = new Scambio.DatiAnagraficiCessionarioType
                        {
                            CodiceFiscale = "RSSMRA80A01H501U",
                            Anagrafica = new Scambio.AnagraficaType { Items = new[] { "Mario", "Rossi" }, ItemsElementName = new[] { Scambio.ItemsChoiceType.Nome, Scambio.ItemsChoiceType.Cognome } }
                        },
                        Sede = new Scambio.IndirizzoType { Indirizzo = "Via Roma 1", CAP = "00100", Comune = "Roma", Provincia = "RM", Nazione = "IT" }
                    }
                },
                FatturaElettronicaBody = new[]
                {
                    new Scambio.FatturaElettronicaBodyType
                    {
                        // TD01 is the standard's plain invoice type; the date is checked later in
                        // its year-month-day form.
                        DatiGenerali = new Scambio.DatiGeneraliType { DatiGeneraliDocumento = new Scambio.DatiGeneraliDocumentoType { TipoDocumento = "TD01", Divisa = "EUR", Data = new DateTime(2026, 12, 14), Numero = "FT/42" } },
                        DatiBeniServizi = new Scambio.DatiBeniServiziType
                        {
                            DettaglioLinee = new[] { new Scambio.DettaglioLineeType { NumeroLinea = "1", Descrizione = "Consulenza", Quantita = 2, QuantitaSpecified = true, PrezzoUnitario = 50, PrezzoTotale = 100, AliquotaIVA = 22 } },
                            DatiRiepilogo = new[] { new Scambio.DatiRiepilogoType { AliquotaIVA = 22, ImponibileImporto = 100, Imposta = 22 } }
                        }
                    }
                }
            };
        }

        [Fact]
        public void FatturaAPrivatoConPec_ScrittaNelFormatoFPR12ConICedentiDaiParametri()
        {
            // The invoice object built by Fattura carries no supplier, so transmitter and supplier
            // data can only come from these parameters, which the CedentePrestatore checks below
            // confirm.
            ClsFE_Parametri par = new ClsFE_Parametri
            {
                Tramisttente_IdPaese = "IT", Tramisttente_IdCodice = "01234567890",
                Cedente_IdPaese = "IT", Cedente_IdCodice = "01234567890", Cedente_Denominazione = "Azienda Demo Srl", Cedente_RegimeFiscale = "RF01",
                Cedente_Indirizzo = "Via Milano 2", Cedente_Cap = "20100", Cedente_Comune = "Milano", Cedente_Nazione = "IT", Cedente_Rea_Presente = false
            };
            ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();
            // Slot 2 receives the mapped invoice and slot 3 the error text, which starts empty.
            object[] args = { Fattura(), par, null, "" };
            bool ok = (bool)Privato(sdk, "CreazioneOggettoFatturazioneElettronica",
                new[] { typeof(Scambio.FatturaElettronicaType), typeof(ClsFE_Parametri), typeof(FattElettr_1_2_1.FatturaElettronicaType).MakeByRefType(), typeof(string).MakeByRefType() }, args);
            Assert.True(ok, (string)args[3]);

            // enumTipoXml is a private nested enum, so its FINALE value is obtained from its name
            // with Enum.Parse.
            Type tipoXml = typeof(ClsIntegrazioneSdk).GetNestedType("enumTipoXml", BindingFlags.NonPublic);
            // The arguments are the output kind, the type to serialise as, the mapped invoice and
            // the file name, followed by out slots for the written path and the error text.
            object[] scrivi = { Enum.Parse(tipoXml, "FINALE"), typeof(FattElettr_1_2_1.FatturaElettronicaType), args[2], "IT01234567890_00001.xml", null, "" };
            Assert.True((bool)Privato(sdk, "ScriviFileXml", new[] { tipoXml, typeof(Type), typeof(object), typeof(string), typeof(string).MakeByRefType(), typeof(string).MakeByRefType() }, scrivi), (string)scrivi[5]);

            string path = (string)scrivi[4];
            try
            {
                // Only the root is looked up with the namespace; children are found without it, so
                // the test expects the writer to leave them unqualified.
                XNamespace ns = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2";
                XElement root = XDocument.Load(path).Root;
                Assert.Equal(ns + "FatturaElettronica", root.Name);
                // The version attribute and FormatoTrasmissione both carry FPR12, the standard's
                // code for an invoice to private parties.
                Assert.Equal("FPR12", (string)root.Attribute("versione"));
                XElement header = root.Element("FatturaElettronicaHeader");
                XElement trasmissione = header.Element("DatiTrasmissione");
                // The transmitter code comes from Tramisttente_IdCodice in the parameters.
                Assert.Equal("01234567890", (string)trasmissione.Element("IdTrasmittente").Element("IdCodice"));
                Assert.Equal("FPR12", (string)trasmissione.Element("FormatoTrasmissione"));
                // A PEC address takes the place of the recipient code.
                Assert.Equal("0000000", (string)trasmissione.Element("CodiceDestinatario"));
                Assert.Equal("mario.rossi@pec.example.it", (string)trasmissione.Element("PECDestinatario"));
                Assert.Equal("Azienda Demo Srl", (string)header.Element("CedentePrestatore").Element("DatiAnagrafici").Element("Anagrafica").Element("Denominazione"));
                Assert.Equal("RF01", (string)header.Element("CedentePrestatore").Element("DatiAnagrafici").Element("RegimeFiscale"));
                Assert.Equal("Rossi", (string)header.Element("CessionarioCommittente").Element("DatiAnagrafici").Element("Anagrafica").Element("Cognome"));
                XElement body = root.Element("FatturaElettronicaBody");
                Assert.Equal("TD01", (string)body.Element("DatiGenerali").Element("DatiGeneraliDocumento").Element("TipoDocumento"));
                Assert.Equal("2026-12-14", (string)body.Element("DatiGenerali").Element("DatiGeneraliDocumento").Element("Data"));
                XElement linea = body.Element("DatiBeniServizi").Element("DettaglioLinee");
                // Each element keeps its own scale: the unit price has eight decimals while the
                // rate and tax have two, so 50 is written as 50.00000000 and 22 as 22.00.
                Assert.Equal("50.00000000", (string)linea.Element("PrezzoUnitario"));
                Assert.Equal("22.00", (string)linea.Element("AliquotaIVA"));
                Assert.Equal("22.00", (string)body.Element("DatiBeniServizi").Element("DatiRiepilogo").Element("Imposta"));
            }
            finally
            {
                // The written file is removed even when an assertion above fails.
                File.Delete(path);
            }
        }

        [Fact]
        public void TerzoIntermediarioConIlSoloCodiceFiscale_SenzaIdFiscaleIVA()
        {
            ClsFE_Parametri par = new ClsFE_Parametri
            {
                Tramisttente_IdPaese = "IT", Tramisttente_IdCodice = "01234567890",
                Cedente_IdPaese = "IT", Cedente_IdCodice = "01234567890", Cedente_Denominazione = "Azienda Demo Srl", Cedente_RegimeFiscale = "RF01",
                Cedente_Indirizzo = "Via Milano 2", Cedente_Cap = "20100", Cedente_Comune = "Milano", Cedente_Nazione = "IT", Cedente_Rea_Presente = false
            };
            Scambio.FatturaElettronicaType fattura = Fattura();
            // Adds a third-party issuer identified only by a tax code, with no VAT identifier set
            // in the source.
            fattura.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente = new Scambio.TerzoIntermediarioSoggettoEmittenteType
            {
                DatiAnagrafici = new Scambio.DatiAnagraficiTerzoIntermediarioType
                {
                    CodiceFiscale = "VRDLGU70A01F205X",
                    Anagrafica = new Scambio.AnagraficaType { Items = new[] { "Luigi", "Verdi" }, ItemsElementName = new[] { Scambio.ItemsChoiceType.Nome, Scambio.ItemsChoiceType.Cognome } }
                }
            };
            object[] args = { fattura, par, null, "" };
            Assert.True((bool)Privato(new ClsIntegrazioneSdk(), "CreazioneOggettoFatturazioneElettronica",
                new[] { typeof(Scambio.FatturaElettronicaType), typeof(ClsFE_Parametri), typeof(FattElettr_1_2_1.FatturaElettronicaType).MakeByRefType(), typeof(string).MakeByRefType() }, args), (string)args[3]);
            FattElettr_1_2_1.DatiAnagraficiTerzoIntermediarioType terzo = ((FattElettr_1_2_1.FatturaElettronicaType)args[2]).FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici;
            Assert.Equal("VRDLGU70A01F205X", terzo.CodiceFiscale);
            // The mapped intermediary keeps the tax code and leaves IdFiscaleIVA null when the
            // source has none.
            Assert.Null(terzo.IdFiscaleIVA);
        }

        [Fact]
        public void SenzaCedenteNeiParametri_RifiutataConIMessaggi()
        {
            // Only the transmitter is set; the supplier code, name and address are all empty.
            ClsFE_Parametri par = new ClsFE_Parametri { Tramisttente_IdPaese = "IT", Tramisttente_IdCodice = "01234567890", Cedente_Rea_Presente = false };
            object[] args = { Fattura(), par, null, "" };
            Assert.False((bool)Privato(new ClsIntegrazioneSdk(), "CreazioneOggettoFatturazioneElettronica",
                new[] { typeof(Scambio.FatturaElettronicaType), typeof(ClsFE_Parametri), typeof(FattElettr_1_2_1.FatturaElettronicaType).MakeByRefType(), typeof(string).MakeByRefType() }, args));
            // The text holds both the missing-code and the missing-address descriptions, so the
            // checks go on past the first failure.
            Assert.Contains(Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteIdCodiceVuoto), (string)args[3]);
            Assert.Contains(Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteIndirizzoVuoto), (string)args[3]);
        }
    }
}
