-- Schema of the suite's own database, version 9.1.0 (Parametri.Versione 90100).
-- Run by ClsGestioneDB.CreaNuovoDatabase on a new, empty database: batches split on lines holding only GO.
-- Tables, columns and types as the entity classes (046) and the business code read and write them.
-- Categories and base tables create their own data tables (P_*, B_*) at run time.
GO
CREATE TABLE [dbo].[Acquisizione_PreferenzeUtenti] (
  [Utente] NVARCHAR(50) NOT NULL PRIMARY KEY,
  [LastPeriferica] NVARCHAR(255) NULL,
  [LastProfilo] SMALLINT NULL
)
GO
CREATE TABLE [dbo].[Acquisizione_Profili] (
  [Utente] NVARCHAR(50) NOT NULL,
  [Codice] SMALLINT NOT NULL,
  [Descrizione] NVARCHAR(255) NULL,
  PRIMARY KEY ([Codice], [Utente])
)
GO
CREATE TABLE [dbo].[Acquisizione_ValoriCorrenti] (
  [TipoAcquisizione] NVARCHAR(255) NULL,
  [Alimentazione] NVARCHAR(255) NULL,
  [TipoImmagine] NVARCHAR(255) NULL,
  [Luminosita] NVARCHAR(255) NULL,
  [Contrasto] NVARCHAR(255) NULL,
  [Risoluzione] NVARCHAR(255) NULL,
  [FormatoPagina] NVARCHAR(255) NULL,
  [Deskew] NVARCHAR(255) NULL,
  [Duplex] NVARCHAR(255) NULL,
  [EliminaPagineBianche] NVARCHAR(255) NULL,
  [CodiceProfilo] NVARCHAR(255) NULL,
  [Utente] NVARCHAR(50) NULL
)
GO
CREATE TABLE [dbo].[Acquisizione_ValoriDefault] (
  [TipoAcquisizione] NVARCHAR(255) NULL,
  [Alimentazione] NVARCHAR(255) NULL,
  [TipoImmagine] NVARCHAR(255) NULL,
  [Luminosita] NVARCHAR(255) NULL,
  [Contrasto] NVARCHAR(255) NULL,
  [Risoluzione] NVARCHAR(255) NULL,
  [FormatoPagina] NVARCHAR(255) NULL,
  [Deskew] NVARCHAR(255) NULL,
  [Duplex] NVARCHAR(255) NULL,
  [EliminaPagineBianche] NVARCHAR(255) NULL,
  [CodiceProfilo] NVARCHAR(255) NULL,
  [Utente] NVARCHAR(50) NULL
)
GO
CREATE TABLE [dbo].[AS_Allert] (
  [AS_AllertID] INT NOT NULL PRIMARY KEY,
  [Login] NVARCHAR(50) NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [DataAllert] DATETIME NULL,
  [TipoAllert] NVARCHAR(255) NULL,
  [Messaggio] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[AS_CampiCategorie] (
  [CodCampoCategoria] INT NOT NULL,
  [CodCampoTipoDocumento] INT NOT NULL,
  [CodCategoria] INT NOT NULL,
  PRIMARY KEY ([CodCategoria], [CodCampoCategoria], [CodCampoTipoDocumento])
)
GO
CREATE TABLE [dbo].[AS_Categorie] (
  [CodTipoDocumento] INT NULL,
  [CodClasseRaggruppamento] NVARCHAR(255) NULL,
  [CodCategoria] INT NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[AS_CheckScadenzaCertificato] (
  [CodiceCategoria] INT NOT NULL,
  [CodiceDitta] NVARCHAR(15) NOT NULL,
  [DataMinimaScadenzaCertificato] DATETIME NULL,
  PRIMARY KEY ([CodiceDitta], [CodiceCategoria])
)
GO
CREATE TABLE [dbo].[AS_ClassiRaggruppamento] (
  [Descrizione] NVARCHAR(255) NULL,
  [Codice] NVARCHAR(15) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[AS_DirittiLotti] (
  [CodGruppo] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[AS_FormatoConservazione] (
  [ExtensionFile] NVARCHAR(50) NOT NULL PRIMARY KEY,
  [Nomeformatoconservazione] NVARCHAR(50) NULL
)
GO
CREATE TABLE [dbo].[AS_IndiciConser] (
  [Id] INT NOT NULL PRIMARY KEY,
  [CodiceLotto] INT NULL,
  [CodiceTipoDocumento] NVARCHAR(255) NULL,
  [NomeFile] NVARCHAR(255) NULL,
  [Id_Notifica] INT NULL,
  [Id_PadreNotifica] NVARCHAR(255) NULL,
  [MessageId] NVARCHAR(255) NULL,
  [DataNotifica] DATETIME NULL,
  [Tipo] NVARCHAR(255) NULL,
  [IdCategoria] INT NULL,
  [IdCampo] INT NULL,
  [CodiceDitta] NVARCHAR(15) NULL
)
GO
CREATE TABLE [dbo].[AS_IndiciPacchetti] (
  [Id_Indice] INT NOT NULL PRIMARY KEY,
  [Tipo] NVARCHAR(255) NULL,
  [Codicelotto] INT NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [TipoDocumento] NVARCHAR(255) NULL,
  [ClasseRaggruppamento] NVARCHAR(255) NULL,
  [Esito] NVARCHAR(255) NULL,
  [DataCreazione] DATETIME NULL,
  [CodiceAnagraficaDittaZalveNix] NVARCHAR(255) NULL,
  [CodiceCategoria] INT NULL,
  [FileXml] NVARCHAR(MAX) NULL,
  [IdCampo] INT NULL,
  [Motivazione] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[AS_LogConservazione] (
  [LogConservazioneID] INT NOT NULL PRIMARY KEY,
  [Utente] NVARCHAR(50) NULL,
  [Ditta] NVARCHAR(15) NULL,
  [DittaZalveNixormatica] NVARCHAR(255) NULL,
  [Data] DATETIME NULL,
  [Parametri] NVARCHAR(255) NULL,
  [Descrizione] NVARCHAR(255) NULL,
  [Risultato] NVARCHAR(255) NULL,
  [TipoElaborazione] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[AS_Lotti_Corpo] (
  [CodLotto] INT NOT NULL,
  [CodCategoria] INT NOT NULL,
  [CodCampo] INT NOT NULL,
  [RespintoDaPostel] NVARCHAR(1) NULL,
  PRIMARY KEY ([CodLotto], [CodCategoria], [CodCampo])
)
GO
CREATE TABLE [dbo].[AS_Lotti_Testata] (
  [Codice] INT NOT NULL PRIMARY KEY,
  [CodiceDitta] NVARCHAR(15) NULL,
  [CodDescrittivo] NVARCHAR(100) NULL,
  [TipoDocumento] INT NULL,
  [ClasseRaggruppamento] NVARCHAR(15) NULL,
  [Stato] NVARCHAR(1) NULL,
  [DataCreazione] DATETIME NULL,
  [DataChiusura] DATETIME NULL,
  [DataFirma] DATETIME NULL,
  [InizioProgressivo] INT NULL,
  [FineProgressivo] INT NULL,
  [InizioProgressivoData] DATETIME NULL,
  [FineProgressivoData] DATETIME NULL,
  [ValoreCampoRottura] NVARCHAR(255) NULL,
  [CodSupportoArchiviazioneMassa] NVARCHAR(30) NULL,
  [Note] NVARCHAR(1000) NULL,
  [ValoreCampoRottura2] NVARCHAR(255) NULL,
  [SaltaControlliProgrConAltriLotti] NVARCHAR(1) NULL,
  [NomeXmlPerInvioAPostel] NVARCHAR(255) NULL,
  [RespintoDaPostel] NVARCHAR(1) NULL,
  [AnnoImpostaZalveNix] SMALLINT NULL,
  [CodiceAnagraficaDittaZalveNix] NVARCHAR(20) NULL,
  [StatoDocEasy] NVARCHAR(50) NULL,
  [ScartiDocEasy] NVARCHAR(MAX) NULL,
  [SaltaControlliProgrInLotto] NVARCHAR(1) NULL,
  [Storicizzato] NVARCHAR(1) NULL,
  [CodiceBackup] NVARCHAR(500) NULL,
  [PDV_Codice] NVARCHAR(150) NULL,
  [PDV_VersioneSoftware] NVARCHAR(50) NULL,
  [PDV_ProduttoreSoftware] NVARCHAR(150) NULL,
  [PDV_DataCreazione] DATETIME NULL,
  [PDV_Stato] NVARCHAR(50) NULL,
  [PDV_utente] NVARCHAR(500) NULL,
  [PDV_Produttore_Nome] NVARCHAR(500) NULL,
  [PDV_Produttore_CodFiscale] NVARCHAR(16) NULL,
  [PDV_Destinatario_Nome] NVARCHAR(500) NULL,
  [PDV_Destinatario_CodFiscale] NVARCHAR(16) NULL,
  [PDA_Codice] NVARCHAR(150) NULL,
  [PDA_VersioneSoftware] NVARCHAR(50) NULL,
  [PDA_ProduttoreSoftware] NVARCHAR(150) NULL,
  [PDA_DataCreazione] DATETIME NULL,
  [PDA_Stato] NVARCHAR(50) NULL,
  [PDA_utente] NVARCHAR(500) NULL,
  [PDA_ResponsabileConservazione_Nome] NVARCHAR(500) NULL,
  [PDA_PDA_ResponsabileConservazione_CodFiscale] NVARCHAR(16) NULL,
  [SaltaControlliFirmaValida] NVARCHAR(1) NULL,
  [DataUltimaVerificaIntegrita] DATETIME NULL,
  [DataUltimaModifica] DATETIME NULL,
  [ID_LavorazioneFenberia] INT NULL,
  [StatoFenberia] NVARCHAR(50) NULL,
  [RdVFenberia] NVARCHAR(MAX) NULL,
  [NomePacchettoVersamentoArancia] NVARCHAR(50) NULL,
  [NomeRapportoVersamentoArancia] NVARCHAR(50) NULL,
  [StatoArancia] NVARCHAR(50) NULL,
  [RdVArancia] NVARCHAR(MAX) NULL,
  [PDA_Versione] NVARCHAR(50) NULL,
  [PDA_ID] NVARCHAR(500) NULL,
  [PDA_NomeFilePIndex] NVARCHAR(500) NULL
)
GO
CREATE TABLE [dbo].[AS_MetadatiDocumentoInformatico] (
  [idMetadatoDocumentoInformatico] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [MetadatoDocumentoInformatico] NVARCHAR(200) NULL,
  [Tipo] NVARCHAR(1) NULL,
  [Obbligatorio] NVARCHAR(1) NULL,
  [ObbligatorietaDipendente] NVARCHAR(1) NULL,
  [idCampoObbligatorieta] INT NULL,
  [Univoco] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[AS_RicevutePacchetti] (
  [Id_Ricevuta] INT NOT NULL PRIMARY KEY,
  [TipoRicevuta] NVARCHAR(255) NULL,
  [Codicelotto] INT NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [TipoDocumento] INT NULL,
  [ClasseRaggruppamento] NVARCHAR(255) NULL,
  [Esito] NVARCHAR(255) NULL,
  [DataCreazione] DATETIME NULL,
  [CodiceAnagraficaDittaZalveNix] NVARCHAR(255) NULL,
  [CodiceCategoria] INT NULL,
  [FileXml] NVARCHAR(MAX) NULL,
  [IdCampo] INT NULL
)
GO
CREATE TABLE [dbo].[AS_TipiDocumento_Corpo] (
  [CodTipoDocumento] INT NOT NULL,
  [CodCampo] INT NOT NULL,
  [Descrizione] NVARCHAR(50) NULL,
  [Tipo] NVARCHAR(1) NULL,
  [Lunghezza] SMALLINT NULL,
  [ProgressivoNumerico] NVARCHAR(1) NULL,
  [ProgressivoDataDa] NVARCHAR(1) NULL,
  [ProgressivoDataA] NVARCHAR(1) NULL,
  [CampoRottura] NVARCHAR(1) NULL,
  [Obbligatorio] NVARCHAR(1) NULL,
  [CampoControlloProgrLottoPrecedenti] NVARCHAR(1) NULL,
  [CodiceMetadatoPostel] NVARCHAR(10) NULL,
  [DataInizioValiditaDocumenti] NVARCHAR(1) NULL,
  [DataFineValiditaDocumenti] NVARCHAR(1) NULL,
  [CodCampoObbligatorietaAlternativa] INT NULL,
  [AttributoDocEasy] NVARCHAR(200) NULL,
  [AttributoConservazione] NVARCHAR(200) NULL,
  [AmmettiSpazio] NVARCHAR(1) NULL,
  [AttributoArancia] NVARCHAR(200) NULL,
  [MetadatoDocumentoInformatico] NVARCHAR(200) NULL,
  [AttributoFenberia] NVARCHAR(255) NULL,
  PRIMARY KEY ([CodTipoDocumento], [CodCampo])
)
GO
CREATE TABLE [dbo].[AS_TipiDocumento_Testata] (
  [Codice] INT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(50) NULL,
  [AmmetteControlloProgressivi] NVARCHAR(1) NULL,
  [Obbligatorio] NVARCHAR(1) NULL,
  [TipoProceduraPostel] NVARCHAR(2) NULL,
  [TipoDocZalveNix] SMALLINT NULL,
  [flgDocEasy] NVARCHAR(1) NULL,
  [CartellaDocEasy] NVARCHAR(150) NULL,
  [ClasseDocumentaleDocEasy] NVARCHAR(200) NULL,
  [LUL] NVARCHAR(1) NULL,
  [flgArancia] NVARCHAR(1) NULL,
  [TipologiaDocumentale] NVARCHAR(200) NULL,
  [TipologiaFlusso] NVARCHAR(1) NULL,
  [RuoloDitta] NVARCHAR(50) NULL
)
GO
CREATE TABLE [dbo].[AS_TipologiaDocumento] (
  [Tipologiadocumentale] NVARCHAR(200) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(500) NULL
)
GO
CREATE TABLE [dbo].[AS_VisibilitaVerificatore] (
  [CodiceTipoDocumento] INT NOT NULL,
  [Anno] INT NOT NULL,
  PRIMARY KEY ([CodiceTipoDocumento], [Anno])
)
GO
CREATE TABLE [dbo].[AS_ZalveNix_AnagrafiDitte] (
  [Codice] NVARCHAR(20) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(20) NULL,
  [TitContab_CodFiscale] NVARCHAR(16) NULL,
  [TitContab_TipoSoggetto] NVARCHAR(1) NULL,
  [TitContab_Cognome] NVARCHAR(60) NULL,
  [TitContab_Nome] NVARCHAR(60) NULL,
  [TitContab_Sesso] NVARCHAR(1) NULL,
  [TitContab_ComuneStatoNascita] NVARCHAR(40) NULL,
  [TitContab_Provincia] NVARCHAR(2) NULL,
  [TitContab_DataNascita] DATETIME NULL,
  [TitContab_Denominazione] NVARCHAR(60) NULL,
  [TitContab_DomFisc_ComuneStato] NVARCHAR(40) NULL,
  [TitContab_DomFisc_Provincia] NVARCHAR(2) NULL,
  [TitContab_DomFisc_FrazVia] NVARCHAR(35) NULL,
  [TitContab_DomFisc_NumCivico] NVARCHAR(6) NULL,
  [TitContab_DomFisc_Cap] NVARCHAR(5) NULL,
  [TitContab_FatturazioneElettronica] NVARCHAR(1) NULL,
  [RespConserv_CodFiscale] NVARCHAR(16) NULL,
  [RespConserv_TipoSoggetto] NVARCHAR(1) NULL,
  [RespConserv_Cognome] NVARCHAR(60) NULL,
  [RespConserv_Nome] NVARCHAR(60) NULL,
  [RespConserv_Sesso] NVARCHAR(1) NULL,
  [RespConserv_ComuneStatoNascita] NVARCHAR(40) NULL,
  [RespConserv_Provincia] NVARCHAR(2) NULL,
  [RespConserv_DataNascita] DATETIME NULL,
  [RespConserv_Denominazione] NVARCHAR(60) NULL,
  [RespConserv_DomFisc_ComuneStato] NVARCHAR(40) NULL,
  [RespConserv_DomFisc_Provincia] NVARCHAR(2) NULL,
  [RespConserv_DomFisc_FrazVia] NVARCHAR(35) NULL,
  [RespConserv_DomFisc_NumCivico] NVARCHAR(6) NULL,
  [RespConserv_DomFisc_Cap] NVARCHAR(5) NULL,
  [DatiTrasm_SoggettoObbTrasm] NVARCHAR(16) NULL,
  [IntermediarioTrasm_Usato] NVARCHAR(1) NULL,
  [IntermediarioTrasm_CodFisc] NVARCHAR(16) NULL,
  [IntermediarioTrasm_NumIscrCaf] NVARCHAR(5) NULL,
  [IntermediarioTrasm_ImpegnoTrasm] SMALLINT NULL,
  [IntermediarioTrasm_DataImpegno] DATETIME NULL,
  [LuogoCons_ComuneStato] NVARCHAR(40) NULL,
  [LuogoCons_Provincia] NVARCHAR(2) NULL,
  [LuogoCons_FrazVia] NVARCHAR(35) NULL,
  [LuogoCons_NumCivico] NVARCHAR(6) NULL,
  [LuogoCons_Cap] NVARCHAR(5) NULL,
  [TitContab_PartitaIva] NVARCHAR(16) NULL,
  [UtenteBFResponsabileConservazione] NVARCHAR(50) NULL,
  [RespFormazPdV_Nome] NVARCHAR(60) NULL,
  [RespFormazPdV_Cognome] NVARCHAR(60) NULL,
  [RespFormazPdV_CodFiscale] NVARCHAR(16) NULL,
  [TitContab_RelevantDocument] VARBINARY(MAX) NULL,
  [RespConserv_RelevantDocument] VARBINARY(MAX) NULL,
  [AutorizedSigned_CodFiscale] NVARCHAR(16) NULL,
  [AutorizedSigned_TipoSoggetto] NVARCHAR(1) NULL,
  [AutorizedSigned_Cognome] NVARCHAR(60) NULL,
  [AutorizedSigned_Nome] NVARCHAR(60) NULL,
  [AutorizedSigned_Sesso] NVARCHAR(1) NULL,
  [AutorizedSigned_ComuneStatoNascita] NVARCHAR(40) NULL,
  [AutorizedSigned_Provincia] NVARCHAR(2) NULL,
  [AutorizedSigned_DataNascita] DATETIME NULL,
  [AutorizedSigned_Denominazione] NVARCHAR(60) NULL,
  [AutorizedSigned_DomFisc_ComuneStato] NVARCHAR(40) NULL,
  [AutorizedSigned_DomFisc_Provincia] NVARCHAR(2) NULL,
  [AutorizedSigned_DomFisc_FrazVia] NVARCHAR(35) NULL,
  [AutorizedSigned_DomFisc_NumCivico] NVARCHAR(6) NULL,
  [AutorizedSigned_DomFisc_Cap] NVARCHAR(5) NULL,
  [AutorizedSigned_RelevantDocument] VARBINARY(MAX) NULL,
  [AutorizedSigned_Role] NVARCHAR(50) NULL,
  [TitContab_Role] NVARCHAR(50) NULL,
  [TitContab_CodiceUnivoco] NVARCHAR(10) NULL,
  [TitContab_RelevantDocument_NomeFile] NVARCHAR(260) NULL,
  [AutorizedSigned_RelevantDocument_NomeFile] NVARCHAR(260) NULL,
  [RespConserv_RelevantDocument_NomeFile] NVARCHAR(260) NULL
)
GO
CREATE TABLE [dbo].[AS_ZalveNix_Delegati] (
  [Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [DescrSintetica] NVARCHAR(100) NULL,
  [CodFiscale] NVARCHAR(16) NULL,
  [TipoSoggetto] NVARCHAR(1) NULL,
  [Cognome] NVARCHAR(60) NULL,
  [Nome] NVARCHAR(60) NULL,
  [Sesso] NVARCHAR(1) NULL,
  [ComuneStatoNascita] NVARCHAR(40) NULL,
  [Provincia] NVARCHAR(2) NULL,
  [DataNascita] DATETIME NULL,
  [Denominazione] NVARCHAR(60) NULL,
  [DomFisc_ComuneStato] NVARCHAR(40) NULL,
  [DomFisc_Provincia] NVARCHAR(2) NULL,
  [DomFisc_FrazVia] NVARCHAR(35) NULL,
  [DomFisc_NumCivico] NVARCHAR(6) NULL,
  [DomFisc_Cap] NVARCHAR(5) NULL,
  [Delegato_RelevantDocument] VARBINARY(MAX) NULL,
  [Delegato_Role] NVARCHAR(50) NULL,
  [DtInizioValDelegato] DATETIME NULL,
  [DtFineValDelegato] DATETIME NULL
)
GO
CREATE TABLE [dbo].[AS_ZalveNix_DitteBFDitteImpronta] (
  [CodiceDittaBF] NVARCHAR(15) NOT NULL,
  [CodiceAnagrafeDittaImprInf] NVARCHAR(20) NOT NULL,
  [Predefinito] NVARCHAR(1) NULL,
  PRIMARY KEY ([CodiceDittaBF], [CodiceAnagrafeDittaImprInf])
)
GO
CREATE TABLE [dbo].[AS_ZalveNix_DitteDelegati] (
  [CodiceAnagrafeDittaImprInf] NVARCHAR(20) NOT NULL,
  [IdDelegato] INT NOT NULL,
  [DtInizioValDelegato] DATETIME NULL,
  [DtFineValDelegato] DATETIME NULL,
  PRIMARY KEY ([CodiceAnagrafeDittaImprInf], [IdDelegato])
)
GO
CREATE TABLE [dbo].[AS_ZalveNix_TipiDocumento] (
  [Codice] NVARCHAR(255) NULL,
  [Descrizione] NVARCHAR(255) NULL,
  [ValoreTagXml] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[ASFD_Parametri] (
  [PathBaseFileFirmati] NVARCHAR(255) NULL,
  [PathBaseFilePostel] NVARCHAR(255) NULL,
  [PathBaseLottiFirmati] NVARCHAR(255) NULL,
  [PathBaseLottiMasterizzati] NVARCHAR(255) NULL,
  [id] INT NULL,
  [UltimaModificaTipiDocumento] DATETIME NULL,
  [CreazioneXmlPostelInChiusuraLotti] NVARCHAR(1) NULL,
  [ProgrNumericiDaUno] NVARCHAR(1) NULL,
  [RichiediTimestamp] NVARCHAR(1) NULL,
  [ServizioArchiviazioneSostitutiva] NVARCHAR(1) NULL,
  [VerificaCRL] NVARCHAR(1) NULL,
  [CodGruppo] NVARCHAR(50) NULL,
  [PathPacchettiVersamento] NVARCHAR(255) NULL,
  [idCategorieRicevute] INT NULL,
  [idCatIndicePdV] INT NULL,
  [idCatIndicePdD] INT NULL,
  [idCatRappContrInteg] INT NULL,
  [NumMinAnniVerif] SMALLINT NULL,
  [NumGGAvviso] SMALLINT NULL,
  [CodGruppoVerificatore] NVARCHAR(50) NULL,
  [PercentualeControlloIntegrita] INT NULL,
  [AmmettiTutteLeEsten] NVARCHAR(1) NULL,
  [ControlloValiditaCertificatoFirmaDigitale] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[BackUpStorico] (
  [IdBAckUp] INT NOT NULL PRIMARY KEY,
  [CodiceBackUp] NVARCHAR(50) NULL,
  [DataEsecuzione] DATETIME NULL,
  [Server] NVARCHAR(100) NULL,
  [Login] NVARCHAR(100) NULL,
  [Password] NVARCHAR(500) NULL,
  [DB] NVARCHAR(100) NULL,
  [TipoAutenticazione] NVARCHAR(100) NULL,
  [CartellaBackupIndicizzati] NVARCHAR(255) NULL,
  [DataInizio] DATETIME NULL,
  [DataFine] DATETIME NULL,
  [CategorieFiltroDataCreazione] NVARCHAR(1) NULL,
  [CategorieFiltroDataModifica] NVARCHAR(1) NULL,
  [CategoriaCancellaRecord] NVARCHAR(1) NULL,
  [ElencoCodiciCategorie] NVARCHAR(255) NULL,
  [FascicoliStoricizzaManuali] NVARCHAR(1) NULL,
  [FascicoliStoricizzaAutomatici] NVARCHAR(1) NULL,
  [FascicoliFiltroDataApertura] NVARCHAR(1) NULL,
  [FascicoliFiltroDataChiusura] NVARCHAR(1) NULL,
  [FascicoloCancellaNonVuoto] NVARCHAR(1) NULL,
  [FascicoliStoricizza] NVARCHAR(1) NULL,
  [LottiStoricizza] NVARCHAR(1) NULL,
  [LottiCancellaDaDb] NVARCHAR(1) NULL,
  [TabelleDiBaseStoricizza] NVARCHAR(1) NULL,
  [LogElaborazione] NVARCHAR(MAX) NULL,
  [DBCorrente] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[Barcode_CodificaOggetti] (
  [CodicePerBarcode] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Barcode_MappaturaCorpo] (
  [CodCampo] INT NULL,
  [CodCategoria] INT NULL,
  [CodiceTestaMappatura] INT NULL,
  [Inizio] INT NULL,
  [Lunghezza] INT NULL,
  [Note] NVARCHAR(MAX) NULL,
  [Progressivo] INT NULL,
  [TipoDato] NVARCHAR(255) NULL,
  [Valore] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Barcode_MappaturaTesta] (
  [CodCategoria] INT NULL,
  [Codice] INT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Barcode_Parametri] (
  [id] INT NOT NULL PRIMARY KEY,
  [PercentualeTolleranza] FLOAT NULL,
  [ProgressivoBarcodeGenerico] INT NULL,
  [CodCategoriaArchiviazioneBarcodeGenerici] INT NULL,
  [GestisciBarcodeSpecifici] NVARCHAR(1) NULL,
  [GestisciBarcodeGenerici] NVARCHAR(1) NULL,
  [UtilizzaSerieTreCaratteri] NVARCHAR(1) NULL,
  [NumeroMassimoPagine] SMALLINT NULL,
  [PercentualeTolleranzaPaginaBianca] FLOAT NULL,
  [NumeroBarcodePrevisti] SMALLINT NULL,
  [IntervalloScansione] SMALLINT NULL
)
GO
CREATE TABLE [dbo].[Barcode_Transcodifiche] (
  [Tipo] NVARCHAR(1) NULL,
  [StringaDaSostituire] NVARCHAR(10) NULL,
  [StringaSostitutiva] NVARCHAR(10) NULL,
  [Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[BUS_BF00_Log] (
  [id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [AziendaBusiness] NVARCHAR(100) NULL,
  [DittaBusiness] NVARCHAR(12) NULL,
  [UtenteBusiness] NVARCHAR(20) NULL,
  [OperazOggetto] NVARCHAR(200) NULL,
  [Operaz] NVARCHAR(1) NULL,
  [DtInserimento] DATETIME NULL,
  [Note] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[BUS_CodificaInternaOggetti] (
  [CodificaInterna] NVARCHAR(255) NULL,
  [CodOggetto] NVARCHAR(255) NOT NULL,
  [DescrizioneEstesa] NVARCHAR(255) NULL,
  [TipologiaOggetto] NVARCHAR(255) NOT NULL,
  PRIMARY KEY ([CodOggetto], [TipologiaOggetto])
)
GO
CREATE TABLE [dbo].[BUS_Connessioni] (
  [AziendaBusiness] NVARCHAR(100) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(100) NULL,
  [Server] NVARCHAR(100) NULL,
  [Login] NVARCHAR(100) NULL,
  [Password] NVARCHAR(500) NULL,
  [DB] NVARCHAR(100) NULL,
  [TipoArcProc] NVARCHAR(1) NULL,
  [DbBusiness] NVARCHAR(1) NULL,
  [TipoDatabase] NVARCHAR(100) NULL,
  [Converita] INT NULL,
  [PathRpt] NVARCHAR(550) NULL,
  [PathAgg] NVARCHAR(550) NULL,
  [PosMenuFeBus] NVARCHAR(2) NULL,
  [IsSBC] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[BUS_Ditte] (
  [DittaBed] NVARCHAR(15) NOT NULL,
  [AziendaBusiness] NVARCHAR(15) NOT NULL,
  [DittaBusiness] NVARCHAR(15) NOT NULL,
  PRIMARY KEY ([DittaBed], [AziendaBusiness], [DittaBusiness])
)
GO
CREATE TABLE [dbo].[BUS_FascicoliAutomatici] (
  [CodFascicolo] INT NOT NULL PRIMARY KEY,
  [ar_codart] NVARCHAR(255) NULL,
  [AziendaBusiness] NVARCHAR(15) NULL,
  [codditt] NVARCHAR(15) NULL,
  [mo_vers] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[BUS_Link_CampiOggetto_CampiCategoria] (
  [AziendaBusiness] NVARCHAR(15) NULL,
  [CodCategoria] INT NULL,
  [CodiceCampoBed] INT NULL,
  [CodOggetto] NVARCHAR(255) NULL,
  [NomeCampoBus] NVARCHAR(255) NULL,
  [ProgressivoTipo] INT NULL,
  [Registro] NVARCHAR(255) NULL,
  [Serie] NVARCHAR(255) NULL,
  [TitoloForm] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[BUS_LinkCampiTabBaseCampiGestionale] (
  [AziendaBusiness] NVARCHAR(15) NOT NULL,
  [CodCampoTabBase] INT NOT NULL,
  [CodTabBase] INT NOT NULL,
  [DescrCampoTabBase] NVARCHAR(255) NULL,
  [CampoTabellaGestionale] NVARCHAR(255) NULL,
  PRIMARY KEY ([AziendaBusiness], [CodTabBase], [CodCampoTabBase])
)
GO
CREATE TABLE [dbo].[BUS_LinkOggettiCategorie] (
  [FascicoloAutomatico] NVARCHAR(1) NULL,
  [FascicoliAutomaticiContabilizzazione] NVARCHAR(1) NULL,
  [FiltroWhere] NVARCHAR(MAX) NULL,
  [TabellaGestionale] NVARCHAR(255) NULL,
  [wmt_Codice] INT NULL,
  [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [ArchiviazioneConBarcode] NVARCHAR(1) NULL,
  [AziendaBusiness] NVARCHAR(15) NULL,
  [CodCategoria] INT NULL,
  [CodOggetto] NVARCHAR(255) NULL,
  [ProgressivoTipo] NVARCHAR(255) NULL,
  [Serie] NVARCHAR(255) NULL,
  [TipologiaOggetto] NVARCHAR(255) NULL,
  [Registro] NVARCHAR(255) NULL,
  [ArchiviazioneAutomaticaMassiva] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[BUS_LinkTabBaseTabGestionale] (
  [Attivo] NVARCHAR(1) NULL,
  [AziendaBusiness] NVARCHAR(15) NOT NULL,
  [CampoCodiceDittaGestionale] NVARCHAR(255) NULL,
  [CodTabBase] INT NOT NULL,
  [DescrTabBase] NVARCHAR(255) NULL,
  [FiltroWhere] NVARCHAR(MAX) NULL,
  [TabellaGestionale] NVARCHAR(255) NULL,
  PRIMARY KEY ([AziendaBusiness], [CodTabBase])
)
GO
CREATE TABLE [dbo].[BUS_Oggetti] (
  [CampoRegistro] NVARCHAR(255) NULL,
  [DescNomeCampoTabPrincipale] NVARCHAR(255) NULL,
  [DescTabDecodifica] NVARCHAR(255) NULL,
  [DescKeyTabDecodifica] NVARCHAR(255) NULL,
  [DescNomeCampoTabDecodifica] NVARCHAR(255) NULL,
  [DescNomeCampoRestituito] NVARCHAR(255) NULL,
  [SelectCampiAggiuntivi] NVARCHAR(255) NULL,
  [WhereFiltro] NVARCHAR(255) NULL,
  [AmmetteArchAuto] NVARCHAR(1) NULL,
  [AmmetteArchConBarcode] NVARCHAR(1) NULL,
  [AmmetteFascAuto] NVARCHAR(1) NULL,
  [AmmetteSerie] NVARCHAR(1) NULL,
  [AmmetteTipoDoc] NVARCHAR(1) NULL,
  [AmmetteRegistro] NVARCHAR(1) NULL,
  [CampiSalvataggioDoc] NVARCHAR(255) NULL,
  [Codice] NVARCHAR(16) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL,
  [Fl_Diff] NVARCHAR(1) NULL,
  [TabellaGestionale] NVARCHAR(255) NULL,
  [Visibile] NVARCHAR(1) NULL,
  [CampoRicerca] NVARCHAR(255) NULL,
  [CampoTipoDoc] NVARCHAR(255) NULL,
  [CampoSerie] NVARCHAR(255) NULL,
  [AmmetteWhere] NVARCHAR(1) NULL,
  [FunzioneNomeFascicolo] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[BUS_SalvataggioDoc] (
  [Id] INT NULL,
  [CodiceCategoria] INT NULL,
  [ChiaveRecordCategoria] INT NULL,
  [DaArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [DaAssociazioneDifferita] NVARCHAR(1) NULL,
  [DaArchiviazioneConBarcode] NVARCHAR(1) NULL,
  [Principale] NVARCHAR(255) NULL,
  [ar_codart] NVARCHAR(255) NULL,
  [alo_codart] NVARCHAR(255) NULL,
  [codditt] NVARCHAR(12) NULL,
  [IdMsg] INT NULL,
  [AziendaBusiness] NVARCHAR(100) NULL,
  [pn_numreg] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[BUS_Utenti] (
  [UtenteBed] NVARCHAR(50) NULL,
  [UtenteBusiness] NVARCHAR(50) NULL
)
GO
CREATE TABLE [dbo].[CampiCategoriaNonVisibiliWeb] (
  [NumCampo] INT NULL,
  [CodScheda] INT NULL
)
GO
CREATE TABLE [dbo].[CampiNotifiche] (
  [CodiceDitta] NVARCHAR(15) NULL,
  [CodScheda] INT NULL,
  [indirizziEmail] NVARCHAR(255) NULL,
  [NumCampo] INT NULL,
  [Progressivo] INT NULL,
  [ValoreCampo] NVARCHAR(255) NULL,
  [TestoOggetto] NVARCHAR(255) NULL,
  [TestoEmail] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[CampiTabella] (
  [Autoincrementante] NVARCHAR(1) NULL,
  [ChiavePrimaria] NVARCHAR(1) NULL,
  [CodCampo] INT NOT NULL,
  [CodTabella] INT NOT NULL,
  [Lunghezza] SMALLINT NULL,
  [Metadato] NVARCHAR(255) NULL,
  [Nome] NVARCHAR(255) NULL,
  [Obbligatorio] NVARCHAR(1) NULL,
  [Posizione] INT NULL,
  [Tipo] NVARCHAR(1) NULL,
  [Univoco] NVARCHAR(1) NULL,
  [ValDefault] NVARCHAR(255) NULL,
  [Visibile] NVARCHAR(1) NULL,
  [CampoOggettoBus] NVARCHAR(255) NULL,
  [CodScheda] INT NULL,
  [NumCampo] INT NULL,
  PRIMARY KEY ([CodTabella], [CodCampo])
)
GO
CREATE TABLE [dbo].[ConnessioniAttive] (
  [UtenteWindows] NVARCHAR(50) NULL,
  [NomeMacchina] NVARCHAR(255) NULL,
  [NomeModulo] NVARCHAR(255) NULL,
  [PID] INT NULL,
  [UID] INT NULL,
  [NomeForm] NVARCHAR(255) NULL,
  [Login] NVARCHAR(50) NULL,
  [DataOraInizio] DATETIME NULL
)
GO
CREATE TABLE [dbo].[DecodificaMagicNumber] (
  [Id] INT NOT NULL PRIMARY KEY,
  [Tipo] NVARCHAR(50) NULL,
  [MagicNumberHex] NVARCHAR(50) NULL,
  [MagicNumberIso] NVARCHAR(50) NULL,
  [lunghezza] INT NULL,
  [Sistema] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[DIFF_Link_CampiOggetto_CampiCategoria] (
  [AziendaBusiness] NVARCHAR(100) NULL,
  [CodOggetto] NVARCHAR(16) NULL,
  [TipologiaOggetto] NVARCHAR(10) NULL,
  [CodCategoria] INT NULL,
  [NomeCampoBus] NVARCHAR(100) NULL,
  [CodiceCampoBed] INT NULL,
  [Serie] NVARCHAR(1) NULL,
  [Registro] NVARCHAR(1) NULL,
  [ProgressivoTipo] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[DIFF_LinkOggettiCategorie] (
  [AziendaBusiness] NVARCHAR(15) NULL,
  [CodCategoria] INT NULL,
  [CodOggetto] NVARCHAR(255) NULL,
  [Serie] NVARCHAR(255) NULL,
  [TipologiaOggetto] NVARCHAR(255) NULL,
  [Registro] NVARCHAR(255) NULL,
  [TabellaGestionale] NVARCHAR(255) NULL,
  [ProgressivoTipo] NVARCHAR(255) NULL,
  [ArchiviazioneAutomatica] NVARCHAR(255) NULL,
  [FascicoloAutomatico] NVARCHAR(255) NULL,
  [ArchiviazioneConBarcode] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[DIFF_log] (
  [CodCategoria] INT NULL,
  [DataElab] DATETIME NULL,
  [DittaBusiness] NVARCHAR(15) NULL,
  [Esito] NVARCHAR(255) NULL,
  [Note] NVARCHAR(MAX) NULL,
  [Utente] NVARCHAR(50) NULL,
  [Id_Elab] INT NULL,
  [NRiga] INT NULL,
  [TipoElab] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[DIFF_Schedulazione] (
  [Id] INT NOT NULL PRIMARY KEY,
  [Login] NVARCHAR(100) NULL,
  [Password] NVARCHAR(500) NULL,
  [DataIni] DATETIME NULL,
  [DataFine] DATETIME NULL,
  [DittaBF] NVARCHAR(15) NULL,
  [OggettoBusiness] NVARCHAR(16) NULL,
  [ElencoTipiDoc] NVARCHAR(1500) NULL,
  [CODINI] NVARCHAR(15) NULL,
  [codFine] NVARCHAR(15) NULL,
  [assMultipla] NVARCHAR(1) NULL,
  [Bus_To_BF] NVARCHAR(1) NULL,
  [BF_To_Bus] NVARCHAR(1) NULL,
  [GiorniBefore] INT NULL
)
GO
CREATE TABLE [dbo].[DirittiDitta] (
  [Codice] INT NOT NULL,
  [Ditta] NVARCHAR(15) NOT NULL,
  [Lettura] NVARCHAR(1) NULL,
  [Scrittura] NVARCHAR(1) NULL,
  [Tipo] NVARCHAR(2) NOT NULL,
  [DescrizioneOggetto] NVARCHAR(255) NULL,
  [CodGruppo] NVARCHAR(50) NULL,
  [CopiaFile] NVARCHAR(255) NULL,
  PRIMARY KEY ([Ditta], [Tipo], [Codice])
)
GO
CREATE TABLE [dbo].[DirittiGruppi] (
  [Lettura] NVARCHAR(1) NULL,
  [CodGruppo] NVARCHAR(50) NOT NULL,
  [Codice] INT NOT NULL,
  [CopiaFile] NVARCHAR(1) NULL,
  [Scrittura] NVARCHAR(1) NULL,
  [Tipo] NVARCHAR(2) NOT NULL,
  [DescrizioneOggetto] NVARCHAR(255) NULL,
  [Ditta] NVARCHAR(15) NULL,
  PRIMARY KEY ([CodGruppo], [Tipo], [Codice])
)
GO
CREATE TABLE [dbo].[DirittiGruppiDitta] (
  [CodGruppo] NVARCHAR(50) NOT NULL,
  [CodiceDitta] NVARCHAR(15) NOT NULL,
  [ConservazioneSost] NVARCHAR(1) NULL,
  [Lettura] NVARCHAR(1) NULL,
  [Scrittura] NVARCHAR(1) NULL,
  PRIMARY KEY ([CodiceDitta], [CodGruppo])
)
GO
CREATE TABLE [dbo].[Ditte] (
  [Codice] NVARCHAR(15) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(100) NULL
)
GO
CREATE TABLE [dbo].[DocumentiVisione] (
  [idcampo] INT NULL,
  [ID] INT NOT NULL PRIMARY KEY,
  [LoginMittente] NVARCHAR(50) NULL,
  [LoginDestinatario] NVARCHAR(50) NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [CodiceCategoria] INT NULL,
  [FlgLetto] NVARCHAR(1) NULL,
  [DataAssegnazione] DATETIME NULL,
  [DataLettura] DATETIME NULL,
  [Note] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[ElencoParametri] (
  [IdParametro] INT NOT NULL PRIMARY KEY,
  [DescrizioneParametro] NVARCHAR(100) NULL,
  [Note] NVARCHAR(500) NULL
)
GO
CREATE TABLE [dbo].[ElencoParametriValori] (
  [IdParametriValori] INT NOT NULL PRIMARY KEY,
  [Utente] NVARCHAR(50) NULL,
  [Ditta] NVARCHAR(15) NULL,
  [IdParametro] INT NULL,
  [ValoreParametro] NVARCHAR(250) NULL
)
GO
CREATE TABLE [dbo].[Fascicoli_Corpo] (
  [CodFascicolo] INT NULL,
  [CodiceDitta] NVARCHAR(255) NULL,
  [CodProspettiva] INT NULL,
  [ChiaveProspettiva] INT NULL,
  [DaFascicolazioneAutomatica] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Fascicoli_DirittiGruppi_Temp] (
  [instid] INT NOT NULL,
  [CodGruppo] NVARCHAR(50) NOT NULL,
  [CodFascicolo] INT NOT NULL,
  [Scrittura] NVARCHAR(1) NULL,
  PRIMARY KEY ([instid], [CodGruppo], [CodFascicolo])
)
GO
CREATE TABLE [dbo].[Fascicoli_Testa] (
  [Codice] INT NOT NULL PRIMARY KEY,
  [CodiceDitta] NVARCHAR(255) NULL,
  [Descrizione] NVARCHAR(255) NULL,
  [UtenteCreatore] NVARCHAR(255) NULL,
  [Automatico] NVARCHAR(255) NULL,
  [Temporaneo] NVARCHAR(255) NULL,
  [DataApertura] DATETIME NULL,
  [DataChiusura] DATETIME NULL,
  [Note] NVARCHAR(255) NULL,
  [Riferimento1] NVARCHAR(255) NULL,
  [Riferimento2] NVARCHAR(255) NULL,
  [Riferimento3] NVARCHAR(255) NULL,
  [idWorkFlow] INT NULL,
  [Blocco] NVARCHAR(255) NULL,
  [Completo] NVARCHAR(255) NULL,
  [Alfa1] NVARCHAR(255) NULL,
  [Alfa2] NVARCHAR(255) NULL,
  [Alfa3] NVARCHAR(255) NULL,
  [Alfa4] NVARCHAR(255) NULL,
  [Alfa5] NVARCHAR(255) NULL,
  [Alfa6] NVARCHAR(255) NULL,
  [Alfa7] NVARCHAR(255) NULL,
  [Int1] INT NULL,
  [Int2] INT NULL,
  [Int3] INT NULL,
  [Int4] INT NULL,
  [Int5] INT NULL,
  [Int6] INT NULL,
  [Int7] INT NULL,
  [DateTime1] DATETIME NULL,
  [DateTime2] DATETIME NULL,
  [DateTime3] DATETIME NULL,
  [DateTime4] DATETIME NULL,
  [DateTime5] DATETIME NULL,
  [Float1] FLOAT NULL,
  [Float2] FLOAT NULL,
  [Float3] FLOAT NULL,
  [Float4] FLOAT NULL,
  [Float5] FLOAT NULL,
  [Float6] FLOAT NULL,
  [Float7] FLOAT NULL,
  [testaFascicolo] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_Allineamento_Documenti] (
  [IdDocEasy] INT NULL,
  [NumeroDocumento] NVARCHAR(50) NULL,
  [DataDocumento] DATETIME NULL,
  [StatoFattura] NVARCHAR(100) NULL,
  [UltimoMessaggio] NVARCHAR(2000) NULL,
  [Piattaforma] NVARCHAR(2) NULL
)
GO
CREATE TABLE [dbo].[FE_Consolle] (
  [ID_Record] INT NOT NULL PRIMARY KEY,
  [CodiceCategoria] INT NULL,
  [ChiaveRecordCategoria] INT NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [CodiceDittaZalveNixormatica] NVARCHAR(20) NULL,
  [StatoCodice] NVARCHAR(5) NULL,
  [StatoSDI] NVARCHAR(5) NULL,
  [StatoPA] NVARCHAR(5) NULL,
  [NomeFileOriginale] NVARCHAR(200) NULL,
  [IdSdi] NVARCHAR(12) NULL,
  [DataInvioSdi] DATETIME NULL,
  [DataPresaInCaricoPA] DATETIME NULL,
  [U_MsgIdPec] NVARCHAR(100) NULL,
  [DataGenerazioneXML] DATETIME NULL,
  [Note] NVARCHAR(1000) NULL,
  [DocData] DATETIME NULL,
  [DocNum] NVARCHAR(100) NULL,
  [DocTipo] NVARCHAR(100) NULL,
  [DocCliente] NVARCHAR(100) NULL,
  [DocClienteRagioneSociale] NVARCHAR(1000) NULL,
  [DocSerie] NVARCHAR(3) NULL,
  [LoginModStatoManuale] NVARCHAR(50) NULL,
  [TipoArchiviazione] NVARCHAR(1) NULL,
  [StatoDocEasy] NVARCHAR(256) NULL,
  [IdProvider] INT NULL,
  [NomeFileInvioProvider] NVARCHAR(500) NULL,
  [dataregistrazione] DATETIME NULL,
  [numeroregistrazione] INT NULL,
  [UltimoMessaggioDocEasy] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_Consolle_Notifiche] (
  [Id_Notifica] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [ID_Record] INT NULL,
  [CodiceCategoria] INT NULL,
  [ChiaveRecordCategoria] INT NULL,
  [Tipo] NVARCHAR(1) NULL,
  [DataArrivoMail] DATETIME NULL,
  [FileXml] NVARCHAR(MAX) NULL,
  [TipoPec] SMALLINT NULL,
  [Oggetto] NVARCHAR(500) NULL,
  [TipoSDI] SMALLINT NULL,
  [Errori] NVARCHAR(MAX) NULL,
  [Descrizione] NVARCHAR(MAX) NULL,
  [U_IdNotifica] NVARCHAR(100) NULL,
  [MessaggeId] NVARCHAR(500) NULL,
  [Obsoleta] NVARCHAR(1) NULL,
  [SyncroPec] NVARCHAR(1) NULL,
  [NomeFileOriginale] NVARCHAR(100) NULL,
  [FileXML64] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[FE_Consolle_Notifiche_Passive] (
  [Id_Notifica] INT NOT NULL PRIMARY KEY,
  [CodiceDitta] NVARCHAR(15) NULL,
  [NomeFattura] NVARCHAR(255) NULL,
  [Id_Sdi] NVARCHAR(255) NULL,
  [CodiceCategoria] INT NULL,
  [ChiaveRecordCategoria] INT NULL,
  [Tipo] NVARCHAR(255) NULL,
  [DataArrivoMail] DATETIME NULL,
  [FileXml] NVARCHAR(MAX) NULL,
  [TipoPec] SMALLINT NULL,
  [Oggetto] NVARCHAR(255) NULL,
  [TipoSDI] SMALLINT NULL,
  [Errori] NVARCHAR(MAX) NULL,
  [Descrizione] NVARCHAR(255) NULL,
  [U_IdNotifica] NVARCHAR(255) NULL,
  [MessaggeId] NVARCHAR(255) NULL,
  [Obsoleta] NVARCHAR(255) NULL,
  [SyncroPec] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[FE_FEPA_Fatture] (
  [ie_id_sdi] NVARCHAR(255) NULL,
  [ie_piva] NVARCHAR(255) NULL,
  [ID_Record] INT NULL,
  [NomeFileOriginale] NVARCHAR(255) NULL,
  [ie_nome_fattura] NVARCHAR(255) NULL,
  [ie_lotto_numFatt] NVARCHAR(255) NULL,
  [ie_lotto_annoFatt] SMALLINT NULL,
  [ie_lotto_posizFatt] SMALLINT NULL,
  [dittabf] NVARCHAR(15) NULL,
  [ie_codfisc] NVARCHAR(255) NULL,
  [ie_ragSoc] NVARCHAR(255) NULL,
  [ie_nome] NVARCHAR(255) NULL,
  [ie_cognome] NVARCHAR(255) NULL,
  [ie_contoBus] NVARCHAR(255) NULL,
  [ie_tipoDoc] NVARCHAR(255) NULL,
  [ie_numDoc] NVARCHAR(255) NULL,
  [ie_tipoDocBus] NVARCHAR(255) NULL,
  [ie_numDocBus] NVARCHAR(255) NULL,
  [ie_serieBus] NVARCHAR(255) NULL,
  [ie_dataDoc] DATETIME NULL,
  [ie_numPar] NVARCHAR(255) NULL,
  [ie_numParBus] NVARCHAR(255) NULL,
  [ie_serieParBus] NVARCHAR(255) NULL,
  [ie_dataPar] DATETIME NULL,
  [ie_totale] DECIMAL(18,4) NULL,
  [ie_dataScarico] DATETIME NULL,
  [ie_stato] NVARCHAR(255) NULL,
  [ie_accettatoDaSdi] NVARCHAR(255) NULL,
  [ie_file_name] NVARCHAR(255) NULL,
  [ie_versTracciato] NVARCHAR(255) NULL,
  [ie_note] NVARCHAR(255) NULL,
  [ie_id_provider] NVARCHAR(255) NULL,
  [ie_id_doc_provider] NVARCHAR(255) NULL,
  [ie_anno_protocollo] INT NULL,
  [ie_progr_protocollo] INT NULL,
  [ie_nome_lotto_rif] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_FEPA_Lotti] (
  [lo_nome_fattura] NVARCHAR(255) NULL,
  [lo_idSdi] NVARCHAR(255) NULL,
  [lo_versTracciato] NVARCHAR(255) NULL,
  [lo_file_name] NVARCHAR(255) NULL,
  [lo_id_provider] NVARCHAR(255) NULL,
  [lo_id_doc_provider] NVARCHAR(255) NULL,
  [lo_fatt_firm] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_Mappature_Dettaglio] (
  [CodiceCategoria] INT NOT NULL,
  [FE_Mappatura_Testata_ID] INT NOT NULL,
  [FE_Codice_Campo] INT NULL,
  [NumCampoCategoria] INT NOT NULL,
  PRIMARY KEY ([FE_Mappatura_Testata_ID], [CodiceCategoria], [NumCampoCategoria])
)
GO
CREATE TABLE [dbo].[FE_Parametri] (
  [DittaZalveNix] NVARCHAR(20) NOT NULL PRIMARY KEY,
  [Tramisttente_IdPaese] NVARCHAR(255) NULL,
  [Tramisttente_IdCodice] NVARCHAR(255) NULL,
  [ProgressivoInvio] NVARCHAR(255) NULL,
  [FormatoTrasmissione] NVARCHAR(255) NULL,
  [Trasmittente_Telefono] NVARCHAR(255) NULL,
  [Trasmittente_Email] NVARCHAR(255) NULL,
  [Cedente_IdPaese] NVARCHAR(255) NULL,
  [Cedente_IdCodice] NVARCHAR(255) NULL,
  [Cedente_CodiceFiscale] NVARCHAR(255) NULL,
  [Cedente_Denominazione] NVARCHAR(255) NULL,
  [Cedente_Nome] NVARCHAR(255) NULL,
  [Cedente_Cognome] NVARCHAR(255) NULL,
  [Cedente_Titolo] NVARCHAR(255) NULL,
  [Cedente_CodEori] NVARCHAR(255) NULL,
  [Cedente_AlboProfessionale] NVARCHAR(255) NULL,
  [Cedente_ProvinciaAlbo] NVARCHAR(255) NULL,
  [Cedente_NumeroIscrizioneAlbo] NVARCHAR(255) NULL,
  [Cedente_DataIscrizioneAlbo] INT NULL,
  [Cedente_RegimeFiscale] NVARCHAR(255) NULL,
  [Cedente_Indirizzo] NVARCHAR(255) NULL,
  [Cedente_NumeroCivico] NVARCHAR(255) NULL,
  [Cedente_Cap] NVARCHAR(255) NULL,
  [Cedente_Comune] NVARCHAR(255) NULL,
  [Cedente_Provincia] NVARCHAR(255) NULL,
  [Cedente_Nazione] NVARCHAR(255) NULL,
  [Cedente_Organiz_Presente] NVARCHAR(255) NULL,
  [Cedente_Organiz_Indirizzo] NVARCHAR(255) NULL,
  [Cedente_Organiz_NumeroCivico] NVARCHAR(255) NULL,
  [Cedente_Organiz_Cap] NVARCHAR(255) NULL,
  [Cedente_Organiz_Comune] NVARCHAR(255) NULL,
  [Cedente_Organiz_Provincia] NVARCHAR(255) NULL,
  [Cedente_Organiz_Nazione] NVARCHAR(255) NULL,
  [Cedente_Rea_Presente] NVARCHAR(255) NULL,
  [Cedente_Rea_Ufficio] NVARCHAR(255) NULL,
  [Cedente_Rea_Numero] NVARCHAR(255) NULL,
  [Cedente_Rea_Capitale] INT NULL,
  [Cedente_Rea_SocioUnico] NVARCHAR(255) NULL,
  [Cedente_Rea_StatoLiquidazione] NVARCHAR(255) NULL,
  [Cedente_Contatti_Presente] NVARCHAR(255) NULL,
  [Cedente_Contatti_Telefono] NVARCHAR(255) NULL,
  [Cedente_Contatti_Fax] NVARCHAR(255) NULL,
  [Cedente_Contatti_Email] NVARCHAR(255) NULL,
  [Cedente_RifAmministrazione] NVARCHAR(255) NULL,
  [Rappresent_Presente] NVARCHAR(255) NULL,
  [Rappresent_IdPaese] NVARCHAR(255) NULL,
  [Rappresent_IdCodice] NVARCHAR(255) NULL,
  [Rappresent_CodiceFiscale] NVARCHAR(255) NULL,
  [Rappresent_Denominazione] NVARCHAR(255) NULL,
  [Rappresent_Nome] NVARCHAR(255) NULL,
  [Rappresent_Cognome] NVARCHAR(255) NULL,
  [Rappresent_Titolo] NVARCHAR(255) NULL,
  [Rappresent_CodEori] NVARCHAR(255) NULL,
  [Terzo_Presente] NVARCHAR(255) NULL,
  [Terzo_IdPaese] NVARCHAR(255) NULL,
  [Terzo_IdCodice] NVARCHAR(255) NULL,
  [Terzo_CodiceFiscale] NVARCHAR(255) NULL,
  [Terzo_Denominazione] NVARCHAR(255) NULL,
  [Terzo_Nome] NVARCHAR(255) NULL,
  [Terzo_Cognome] NVARCHAR(255) NULL,
  [Terzo_Titolo] NVARCHAR(255) NULL,
  [Terzo_CodEori] NVARCHAR(255) NULL,
  [indirizzoPecSdi] NVARCHAR(255) NULL,
  [userNamePec] NVARCHAR(255) NULL,
  [passwordPec] NVARCHAR(255) NULL,
  [portaPec] NVARCHAR(255) NULL,
  [smtpServer] NVARCHAR(255) NULL,
  [indirizzoMittente] NVARCHAR(255) NULL,
  [maxDimInBytes] NVARCHAR(255) NULL,
  [imapAddress] NVARCHAR(255) NULL,
  [imapPort] NVARCHAR(255) NULL,
  [mailbox] NVARCHAR(255) NULL,
  [nomeXMLAllegatoCertificazione] NVARCHAR(255) NULL,
  [passwordDocEasy] NVARCHAR(255) NULL,
  [dominioDocEasy] NVARCHAR(255) NULL,
  [userDocEasy] NVARCHAR(255) NULL,
  [UtenteDocEasyApi] NVARCHAR(50) NULL,
  [PasswordDocEasyApi] NVARCHAR(255) NULL,
  [ProtSMTP] NVARCHAR(255) NULL,
  [CartellaPadre] NVARCHAR(255) NULL,
  [IdTipoCartella] INT NULL,
  [testoPreavvisoIsNonConsegna] NVARCHAR(255) NULL,
  [Passive_MaxDimFattInBytes] NVARCHAR(255) NULL,
  [Passive_CodDest] NVARCHAR(255) NULL,
  [Passive_IndirizzoPecSdi] NVARCHAR(255) NULL,
  [Passive_IndirizzoPec] NVARCHAR(255) NULL,
  [Passive_UsernamePec] NVARCHAR(255) NULL,
  [Passive_PasswordPec] NVARCHAR(255) NULL,
  [Passive_Mailbox] NVARCHAR(255) NULL,
  [Passive_SmtpPec] NVARCHAR(255) NULL,
  [Passive_PortaPec] NVARCHAR(255) NULL,
  [Passive_ProtocolloSmtp] NVARCHAR(255) NULL,
  [Passive_ImapAddress] NVARCHAR(255) NULL,
  [Passive_ImapPort] NVARCHAR(255) NULL,
  [Passive_NomeAllegatoCert] NVARCHAR(255) NULL,
  [Passive_PreavvisoIsNonConsegna] NVARCHAR(255) NULL,
  [ConveritaDocEasy] INT NULL,
  [ConveritaPec] INT NULL,
  [ConveritaPecPassive] INT NULL,
  [IdProviderInvio] INT NULL,
  [IdProviderRicezione] INT NULL,
  [Passive_MailboxArchivio] NVARCHAR(255) NULL,
  [mailboxArchivio] NVARCHAR(255) NULL,
  [DocEasyApiKey] NVARCHAR(255) NULL,
  [DocEasyApiSecret] NVARCHAR(255) NULL,
  [DocEasyUrlApi] NVARCHAR(255) NULL,
  [IdentificativoCnpClientArancia] NVARCHAR(255) NULL,
  [DescrizioneCnpClientArancia] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_Provider] (
  [Codice] INT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL,
  [flServizioFirma] NVARCHAR(1) NULL,
  [flServizioInvio] NVARCHAR(1) NULL,
  [flServizioRicezione] NVARCHAR(1) NULL,
  [classe] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_ProviderDittaImp] (
  [CodiceProvider] INT NOT NULL,
  [CodiceDittaImp] NVARCHAR(20) NOT NULL,
  [flAttivoFirma] NVARCHAR(1) NULL,
  [flAttivoRicezione] NVARCHAR(1) NULL,
  [flAttivoInvio] NVARCHAR(1) NULL,
  PRIMARY KEY ([CodiceProvider], [CodiceDittaImp])
)
GO
CREATE TABLE [dbo].[FE_ProviderLogAccessi] (
  [CodiceProvider] INT NOT NULL,
  [idLog] BIGINT NOT NULL,
  [LogChiamata] NVARCHAR(255) NULL,
  [DettaglioLog] NVARCHAR(255) NULL,
  [DataDocumento] NVARCHAR(255) NULL,
  [NumeroDocumento] NVARCHAR(255) NULL,
  [DataOperazione] DATETIME NULL,
  [sDataOperazione] NVARCHAR(255) NULL,
  [utente] NVARCHAR(255) NULL,
  [codiceDitta] NVARCHAR(255) NULL,
  PRIMARY KEY ([CodiceProvider], [idLog])
)
GO
CREATE TABLE [dbo].[FE_ProviderParametri] (
  [INVIO] NVARCHAR(255) NULL,
  [RICEZIONE] NVARCHAR(255) NULL,
  [CodiceProvider] INT NOT NULL,
  [Parametro] NVARCHAR(50) NOT NULL,
  [DescrizioneParametro] NVARCHAR(50) NULL,
  [Tipo] NVARCHAR(50) NULL,
  [flCriptato] NVARCHAR(1) NULL,
  [DescrizioneLabel] NVARCHAR(50) NULL,
  [ordine] INT NULL,
  [flObbligatorio] NVARCHAR(1) NULL,
  [ValoreIniziale] NVARCHAR(255) NULL,
  [ListaValoriAmmessi] NVARCHAR(1000) NULL,
  PRIMARY KEY ([CodiceProvider], [Parametro])
)
GO
CREATE TABLE [dbo].[FE_ProviderParametriValori] (
  [DittaZalveNix] NVARCHAR(20) NOT NULL,
  [CodiceProvider] INT NOT NULL,
  [Parametro] NVARCHAR(50) NOT NULL,
  [Valore] NVARCHAR(500) NULL,
  PRIMARY KEY ([DittaZalveNix], [CodiceProvider], [Parametro])
)
GO
CREATE TABLE [dbo].[FE_ProviderStato] (
  [IdProvider] INT NOT NULL,
  [CodiceStatoProvider] NVARCHAR(50) NOT NULL,
  [DescrizioneStatoProvider] NVARCHAR(250) NULL,
  [IdStatoBF] NVARCHAR(5) NOT NULL,
  PRIMARY KEY ([IdProvider], [CodiceStatoProvider], [IdStatoBF])
)
GO
CREATE TABLE [dbo].[FE_SoggettiEmittenti] (
  [idSoggettoEmittente] INT NULL,
  [SoggettoEmittente] NVARCHAR(255) NULL,
  [PartitaIva] NVARCHAR(255) NULL,
  [FE_Codice_Campo] INT NULL
)
GO
CREATE TABLE [dbo].[FE_Stati] (
  [codice] NVARCHAR(255) NOT NULL PRIMARY KEY,
  [descr] NVARCHAR(255) NULL,
  [order] INT NULL,
  [IsSdi] NVARCHAR(255) NULL,
  [IsPa] NVARCHAR(255) NULL,
  [CodicePA] NVARCHAR(255) NULL,
  [CodiceSdi] NVARCHAR(255) NULL,
  [FeRigenerabile] NVARCHAR(1) NULL,
  [IsCancellabileDocEasy] NVARCHAR(1) NULL,
  [StatodocEasy] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_TipoDocumento] (
  [CodFE] NVARCHAR(255) NULL,
  [CodiceCategoria] INT NULL,
  [Serie] NVARCHAR(255) NULL,
  [NumCampoDocData] INT NULL,
  [NumCampoDocNum] INT NULL,
  [NumCampoDocTipo] INT NULL,
  [NumCampoDocCliente] INT NULL,
  [NumCampoDocClienteRagioneSociale] INT NULL,
  [NumCampoDocSerie] INT NULL,
  [idCartellaDocEasy] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FileNonVisibiliVisualizzatore] (
  [ID_FileNonVisibiliVisualizzatore] INT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(50) NULL,
  [Estensione] NVARCHAR(10) NULL
)
GO
CREATE TABLE [dbo].[FormatiFogli] (
  [Descrizione] NVARCHAR(30) NOT NULL PRIMARY KEY,
  [Top_mm] FLOAT NULL,
  [Left_mm] FLOAT NULL,
  [Height_mm] FLOAT NULL,
  [Width_mm] FLOAT NULL,
  [ValoreCapabilityTwain] NVARCHAR(30) NULL
)
GO
CREATE TABLE [dbo].[FW_DocumentiRecenti] (
  [CodiceDitta] NVARCHAR(15) NOT NULL,
  [Login] NVARCHAR(50) NOT NULL,
  [CodiceCategoria] INT NOT NULL,
  [IdCampo] INT NOT NULL,
  [NomeFileOriginale] NVARCHAR(200) NULL,
  [PathFile] NVARCHAR(255) NULL,
  [OperatoreCreatore] NVARCHAR(40) NULL,
  [DataCreazione] DATETIME NULL,
  [OperatoreUltimaModifica] NVARCHAR(40) NULL,
  [DataUltimaModifica] DATETIME NULL,
  [NumeroRevisione] INT NULL,
  [FirmaDigitale] NVARCHAR(1) NULL,
  [SerieProtocollo] NVARCHAR(50) NULL,
  [NumeroProtocollo] INT NULL,
  [Evento] NVARCHAR(50) NULL,
  [Data] DATETIME NULL,
  [TipoProtocollo] NVARCHAR(50) NULL,
  PRIMARY KEY ([CodiceDitta], [Login], [CodiceCategoria], [IdCampo])
)
GO
CREATE TABLE [dbo].[FW_FunzioniAccessoRapido] (
  [ID_FunzioneAccessoRapido] INT NOT NULL PRIMARY KEY,
  [CodiceAccessoRapido] NVARCHAR(200) NULL,
  [TestoAccessoRapido] NVARCHAR(100) NULL,
  [FunzioneAccessoRapido] NVARCHAR(500) NULL,
  [IdMessaggio] UNIQUEIDENTIFIER NULL,
  [VisualizzaDefault] NVARCHAR(1) NULL,
  [NomeRisorsaImg] NVARCHAR(100) NULL,
  [NomeMenu] NVARCHAR(200) NULL
)
GO
CREATE TABLE [dbo].[FW_Lingue] (
  [CodLingua] SMALLINT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL,
  [Sigla] NVARCHAR(255) NULL,
  [FlItaliano] BIT NULL,
  [Ordine] SMALLINT NULL
)
GO
CREATE TABLE [dbo].[FW_Messaggi] (
  [IdMessaggio] UNIQUEIDENTIFIER NOT NULL PRIMARY KEY,
  [Livello1] NVARCHAR(255) NULL,
  [Livello2] NVARCHAR(255) NULL,
  [Livello3] NVARCHAR(255) NULL,
  [Tipo] NVARCHAR(255) NULL,
  [NomeProp] NVARCHAR(255) NULL,
  [Testo] NVARCHAR(255) NULL,
  [IdProgr] INT NULL
)
GO
CREATE TABLE [dbo].[FW_MessaggiLing] (
  [IdMessaggio] UNIQUEIDENTIFIER NOT NULL,
  [CodLingua] SMALLINT NOT NULL,
  [Testo] NVARCHAR(255) NULL,
  [TestoPers] NVARCHAR(255) NULL,
  PRIMARY KEY ([IdMessaggio], [CodLingua])
)
GO
CREATE TABLE [dbo].[FW_UtenteFunzioneAccessoRapido] (
  [CodiceDitta] NVARCHAR(15) NOT NULL,
  [Login] NVARCHAR(50) NOT NULL,
  [ID_FunzioneAccessoRapido] INT NOT NULL,
  [Ordine] INT NULL,
  PRIMARY KEY ([CodiceDitta], [Login], [ID_FunzioneAccessoRapido])
)
GO
CREATE TABLE [dbo].[GDPR_ElencoPassword] (
  [Id] INT NOT NULL PRIMARY KEY,
  [Login] NVARCHAR(50) NULL,
  [Password] NVARCHAR(500) NULL
)
GO
CREATE TABLE [dbo].[GDPR_Log] (
  [id] INT NOT NULL PRIMARY KEY,
  [Login] NVARCHAR(50) NULL,
  [Evento] NVARCHAR(50) NULL,
  [Note] NVARCHAR(MAX) NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [categoria] INT NULL,
  [idCampo] INT NULL,
  [NomeFileCancellato] NVARCHAR(MAX) NULL,
  [Origine] NVARCHAR(50) NULL,
  [Data] DATETIME NULL,
  [NomePC] NVARCHAR(250) NULL,
  [NomeProgramma] NVARCHAR(250) NULL,
  [IdMacchina] NVARCHAR(250) NULL
)
GO
CREATE TABLE [dbo].[GDPR_Parametri] (
  [TipologiaLogAccessi] INT NULL,
  [ID] INT NOT NULL PRIMARY KEY,
  [ModuloGDPR] NVARCHAR(1) NULL,
  [PasswordStrong] NVARCHAR(1) NULL,
  [LunghezzaMinimaPassword] INT NULL,
  [GiorniScadenzaPassword] INT NULL,
  [NumeroPasswordUsate] INT NULL,
  [SchedulazioniCriptate] NVARCHAR(1) NULL,
  [PathCestinoCondiviso] NVARCHAR(255) NULL,
  [GiorniMaxNoLogin] INT NULL,
  [ProcessName] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[GDPR_ParametriCategorie] (
  [CodiceCategoria] INT NULL,
  [CodiceGruppo] NVARCHAR(50) NULL,
  [EventoInserimento] NVARCHAR(1) NULL,
  [EventoVisualizzazione] NVARCHAR(1) NULL,
  [EventoModifica] NVARCHAR(1) NULL,
  [EventoCancellazione] NVARCHAR(1) NULL,
  [EventoExport] NVARCHAR(1) NULL,
  [EventoStampa] NVARCHAR(1) NULL,
  [DescrizioneCategoria] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Gruppi_Anagrafe] (
  [CodGruppo] NVARCHAR(50) NOT NULL PRIMARY KEY,
  [DescrizioneEstesa] NVARCHAR(255) NULL,
  [flagAmministratore] NVARCHAR(1) NULL,
  [AbilitaWatermark] BIT NULL
)
GO
CREATE TABLE [dbo].[Gruppi_AssociazioneUtenti] (
  [CodGruppo] NVARCHAR(50) NOT NULL,
  [Utente] NVARCHAR(50) NOT NULL,
  PRIMARY KEY ([CodGruppo], [Utente])
)
GO
CREATE TABLE [dbo].[HH_Clienti_GetDoc] (
  [CodCliente] INT NULL
)
GO
CREATE TABLE [dbo].[HH_Parametri_GetDoc] (
  [Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [NomeTabDDTEmessi] NVARCHAR(255) NULL,
  [CampoCodClienteDDTEm] NVARCHAR(255) NULL,
  [CampoDataDDTEm] NVARCHAR(255) NULL,
  [CampoAnnoDDTEm] NVARCHAR(255) NULL,
  [CampoSerieDDTEm] NVARCHAR(255) NULL,
  [CampoNumeroDDTEm] NVARCHAR(255) NULL,
  [CartellaBaseLavoro] NVARCHAR(255) NULL,
  [CodiceCategoria] INT NULL,
  [GiorniEstrazioneDocumenti] INT NULL,
  [CampoNonNulloDDTEm] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[HH_Parametri_Weltario] (
  [Id] INT NOT NULL PRIMARY KEY,
  [CodCategoriaSchedeMatricola] INT NULL,
  [NomeCampoBarcodeSchedeMatr] NVARCHAR(400) NULL
)
GO
CREATE TABLE [dbo].[KEY_DatiLicenza] (
  [CodiceControllo] NVARCHAR(64) NULL,
  [ComuneCliente] NVARCHAR(255) NULL,
  [ComuneRivenditore] NVARCHAR(255) NULL,
  [DataScadenza] DATETIME NULL,
  [PartIvaCliente] NVARCHAR(255) NULL,
  [PartIvaRivenditore] NVARCHAR(255) NULL,
  [ProvCliente] NVARCHAR(255) NULL,
  [ProvRivenditore] NVARCHAR(255) NULL,
  [RagSocCliente] NVARCHAR(255) NULL,
  [RagSocRivenditore] NVARCHAR(255) NULL,
  [VersioneProgramma] NVARCHAR(255) NULL,
  [Id] INT NOT NULL PRIMARY KEY,
  [Codice] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[KEY_ModuliAcquistati] (
  [NomeModulo] NVARCHAR(8) NOT NULL,
  [UtentiAcquistati] INT NULL,
  [Id] INT NOT NULL,
  PRIMARY KEY ([Id], [NomeModulo])
)
GO
CREATE TABLE [dbo].[KEY_ModuliAttivati] (
  [Id] INT NOT NULL,
  [NomeModulo] NVARCHAR(8) NOT NULL,
  [Login] NVARCHAR(50) NOT NULL,
  [DataAttivazione] DATETIME NULL,
  PRIMARY KEY ([Id], [NomeModulo], [Login])
)
GO
CREATE TABLE [dbo].[LogExport] (
  [ID_Log] INT NULL,
  [login] NVARCHAR(50) NULL,
  [DataEstrazione] DATETIME NULL,
  [NumeroFiles] INT NULL,
  [CategoriaEstratta] INT NULL
)
GO
CREATE TABLE [dbo].[LogOutlookAddin] (
  [Email_ID] INT NULL,
  [Utente] NVARCHAR(255) NULL,
  [Ditta] NVARCHAR(255) NULL,
  [DataCreazione] DATETIME NULL,
  [PathCartellaTemp] NVARCHAR(255) NULL,
  [Parametri] NVARCHAR(255) NULL,
  [TipoArchiviazione] NVARCHAR(255) NULL,
  [NomeFile] NVARCHAR(255) NULL,
  [DatiEmail] NVARCHAR(255) NULL,
  [Elaborazione] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Mail_Parametri] (
  [IdMailParametri] INT NOT NULL PRIMARY KEY,
  [userName] NVARCHAR(255) NULL,
  [password] NVARCHAR(255) NULL,
  [Converita] INT NULL,
  [indirizzoMittente] NVARCHAR(255) NULL,
  [imapAddress] NVARCHAR(255) NULL,
  [imapPort] NVARCHAR(255) NULL,
  [mailbox] NVARCHAR(255) NULL,
  [NumeroGiorniRecuperoEmail] INT NULL,
  [CodCategoria] INT NULL,
  [CodCategoriaNotifiche] INT NULL,
  [DataUltimoAggiornamento] DATETIME NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [ProtocolloSmtp] INT NULL
)
GO
CREATE TABLE [dbo].[Metadato] (
  [Nome] NVARCHAR(100) NOT NULL PRIMARY KEY,
  [Tipo] NVARCHAR(1) NULL,
  [Descrizione] NVARCHAR(200) NULL,
  [Lunghezza] INT NULL,
  [fInDocumentiVisione] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[MultiFile_Associazione] (
  [IdAssociazione] INT NOT NULL PRIMARY KEY,
  [CodiceCategoria] INT NULL,
  [CodCampoCategoria] INT NULL,
  [CodiceDittaCategoria] NVARCHAR(15) NULL,
  [CodiceTabBase] INT NULL,
  [CodiceDittaTabBase] NVARCHAR(15) NULL,
  [ValoreKeyTabBase] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[MultiFile_CategoriaTabBase] (
  [CodiceTabBase] INT NOT NULL,
  [CodiceCategoria] INT NOT NULL,
  [ordine] INT NULL,
  [Rows] NVARCHAR(255) NULL,
  PRIMARY KEY ([CodiceCategoria], [CodiceTabBase])
)
GO
CREATE TABLE [dbo].[MultiFile_ViewCampiTabBase] (
  [CodiceCategoria] INT NOT NULL,
  [CodiceTabBase] INT NOT NULL,
  [CodCampo] INT NOT NULL,
  PRIMARY KEY ([CodiceCategoria], [CodiceTabBase], [CodCampo])
)
GO
CREATE TABLE [dbo].[NSO_Cartelle] (
  [idNsoCartella] INT NOT NULL PRIMARY KEY,
  [DittaZalveNix] NVARCHAR(20) NULL,
  [DescrizionePathCartella] NVARCHAR(255) NULL,
  [PathCartella_In] NVARCHAR(1000) NULL,
  [PathCartella_Out] NVARCHAR(1000) NULL,
  [PathCartella_Out_Err] NVARCHAR(1000) NULL,
  [PathCartella_Log] NVARCHAR(1000) NULL,
  [IsImpersonate] BIT NULL
)
GO
CREATE TABLE [dbo].[NSO_Mail] (
  [idNsoMail] INT NOT NULL PRIMARY KEY,
  [DittaZalveNix] NVARCHAR(20) NULL,
  [IndirizzoPecSdi] NVARCHAR(255) NULL,
  [IndirizzoPec] NVARCHAR(255) NULL,
  [Username] NVARCHAR(255) NULL,
  [Password] NVARCHAR(255) NULL,
  [Mailbox] NVARCHAR(255) NULL,
  [IndirizzoImap] NVARCHAR(255) NULL,
  [PortaImap] INT NULL,
  [ProtocolloImap] INT NULL,
  [NumGiorniRecMail] SMALLINT NULL,
  [Converita] INT NULL,
  [NomeFileNotificaXml] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Outlook_Business_Default] (
  [Codicecategoria] INT NOT NULL,
  [TipoEmail] NVARCHAR(255) NOT NULL,
  [CodiceBusOggetti] NVARCHAR(255) NOT NULL,
  [Descrizione] NVARCHAR(255) NULL,
  [Selezionato] NVARCHAR(255) NULL,
  PRIMARY KEY ([Codicecategoria], [TipoEmail], [CodiceBusOggetti])
)
GO
CREATE TABLE [dbo].[Outlook_Mappatura_Dettaglio] (
  [Codicecategoria] INT NOT NULL,
  [TipoEmail] NVARCHAR(255) NOT NULL,
  [NumCampo] INT NOT NULL,
  [CampoOutlook] NVARCHAR(255) NULL,
  [nomeCampoCategoria] NVARCHAR(255) NULL,
  [numCampoCategoria] NVARCHAR(255) NULL,
  PRIMARY KEY ([Codicecategoria], [TipoEmail], [NumCampo])
)
GO
CREATE TABLE [dbo].[Outlook_Mappatura_Testata] (
  [Codicecategoria] INT NOT NULL,
  [TipoEmail] NVARCHAR(255) NOT NULL,
  [DefaultArchiviazioneManuale] NVARCHAR(255) NULL,
  PRIMARY KEY ([Codicecategoria], [TipoEmail])
)
GO
CREATE TABLE [dbo].[Parametri] (
  [id] INT NOT NULL PRIMARY KEY,
  [Versione] DECIMAL(18,0) NULL,
  [instid] INT NULL,
  [IdRicercaEstesa] INT NULL,
  [CartellaAppoggioBackupDb] NVARCHAR(255) NULL,
  [DestinazioneBackup] NVARCHAR(128) NULL,
  [MessaggioAvvenutaIndicizzazione] NVARCHAR(1) NULL,
  [PathBaseFileIndicizzati] NVARCHAR(170) NULL,
  [MessaggioIndicizzazioneNonRiuscita] NVARCHAR(1) NULL,
  [Fascicoli_VisibilitaDefault] NVARCHAR(1) NULL,
  [MaxFileIndicizzatiSuCartella] INT NULL,
  [ComprimiFileInArchiviazione] NVARCHAR(1) NULL,
  [SogliaCompressione] INT NULL,
  [MessaggioCompressioneNonRiuscita] NVARCHAR(1) NULL,
  [FiltroAutomaticoInRicercaInCategoria] NVARCHAR(1) NULL,
  [RicercaAutomaticamenteFascicoli] NVARCHAR(1) NULL,
  [ValidazioneUtentiBusiness] NVARCHAR(1) NULL,
  [CartellaAggiornamenti] NVARCHAR(255) NULL,
  [AggiornamentiAutomatici] NVARCHAR(1) NULL,
  [TopGriglia] INT NULL,
  [SmtpHost] NVARCHAR(255) NULL,
  [SmtpPassword] NVARCHAR(255) NULL,
  [SmtpUserName] NVARCHAR(255) NULL,
  [SmtpPorta] NVARCHAR(255) NULL,
  [CancellaRevisioni] INT NULL,
  [CancellaRevisioniBatch] INT NULL,
  [BloccaModificheRevisioni] NVARCHAR(1) NULL,
  [SmtpEmailFrom] NVARCHAR(255) NULL,
  [CodGruppoRicerca] NVARCHAR(50) NULL,
  [VisualizzaTutteCategorieInRicerca] NVARCHAR(1) NULL,
  [ChiudiFormRicerca] NVARCHAR(1) NULL,
  [ControllaValidazioneXml] NVARCHAR(1) NULL,
  [AbilitaModicheStatoFE] NVARCHAR(1) NULL,
  [NumeroGiorniRecuperoEmail] INT NULL,
  [idCategoriaNotifiche] INT NULL,
  [idCategorieAllegati] INT NULL,
  [CodGruppoSuperWF] NVARCHAR(50) NULL,
  [AbilitaActiveDirectory] NVARCHAR(1) NULL,
  [urlWsDocEasy] NVARCHAR(255) NULL,
  [AggiornaStatoDocEasyAutomatico] NVARCHAR(1) NULL,
  [MantieniNomeFileOriginaleInRevisione] NVARCHAR(1) NULL,
  [SicurezzaUtente] NVARCHAR(255) NULL,
  [SicurezzaPassword] NVARCHAR(255) NULL,
  [SicurezzaDominio] NVARCHAR(255) NULL,
  [SicurezzaAbilitata] NVARCHAR(1) NULL,
  [AbilitaCreazioneAnteprime] NVARCHAR(1) NULL,
  [CodGruppoProtocollo] NVARCHAR(50) NULL,
  [ProduttoSoftware] NVARCHAR(150) NULL,
  [NomeSoftware] NVARCHAR(150) NULL,
  [AbilitaCheckInOut] NVARCHAR(1) NULL,
  [AbilitaCheckInOutFileGrafici] NVARCHAR(1) NULL,
  [AbilitaCheckInOutMantieniTipoFile] NVARCHAR(1) NULL,
  [CodiceChk] NVARCHAR(100) NULL,
  [ConveritaSicurezza] INT NULL,
  [ConveritaSMTP] INT NULL,
  [idCategoriaManuale] INT NULL,
  [idCategoriaFePassive] INT NULL,
  [urlWsDocEasyApi] NVARCHAR(255) NULL,
  [NumeroGiorniRecuperoEmailFePassive] INT NULL,
  [VersioneComp] INT NULL,
  [idCategoriaNotifichePassive] INT NULL,
  [VersioneCompDb] INT NULL,
  [urlWsArancia] NVARCHAR(255) NULL,
  [AggiornaStatoAranciaAutomatico] NVARCHAR(1) NULL,
  [DtUltimoPostInfo] DATETIME NULL,
  [idCategorieAllegatiAutofatture] INT NULL
)
GO
CREATE TABLE [dbo].[ParametriWatermark] (
  [CodCategoria] INT NULL,
  [Progressivo] INT NULL,
  [Utilizzo] NVARCHAR(4) NULL,
  [Valore] NVARCHAR(MAX) NULL,
  [NumCampo] INT NULL,
  [Lunghezza] INT NULL,
  [FontWatermark] NVARCHAR(255) NULL,
  [ArgbFontWatermark] INT NULL,
  [Pagina] INT NULL,
  [Pos_X] INT NULL,
  [Pos_Y] INT NULL,
  [FlTuttePagine] NVARCHAR(1) NULL,
  [FlPrompt] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[Progressivi] (
  [Tipologia] NVARCHAR(2) NOT NULL,
  [Codice] INT NOT NULL,
  [Progressivo] INT NULL,
  PRIMARY KEY ([Tipologia], [Codice])
)
GO
CREATE TABLE [dbo].[Protocollo] (
  [NumeroProtocollo] BIGINT NULL,
  [DisbilitaUnivocitaUpdate] NVARCHAR(1) NULL,
  [DisabilitaUnivocitaInsert] NVARCHAR(1) NULL,
  [ProtocoloID] INT NOT NULL PRIMARY KEY,
  [Tipo] NVARCHAR(255) NULL,
  [Serie] NVARCHAR(255) NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [Anno] INT NULL
)
GO
CREATE TABLE [dbo].[ProtocolloTipo] (
  [Tipo] NVARCHAR(255) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Recent] (
  [Utente] NVARCHAR(100) NOT NULL,
  [Codice] NVARCHAR(100) NOT NULL,
  [Valore] NVARCHAR(1000) NULL,
  PRIMARY KEY ([Utente], [Codice])
)
GO
CREATE TABLE [dbo].[RecentLayout] (
  [Utente] NVARCHAR(50) NOT NULL,
  [Ditta] NVARCHAR(15) NOT NULL,
  [Identificatico] NVARCHAR(255) NOT NULL,
  [LayoutStr] NVARCHAR(MAX) NULL,
  PRIMARY KEY ([Utente], [Ditta], [Identificatico])
)
GO
CREATE TABLE [dbo].[RecentValore] (
  [Utente] NVARCHAR(100) NOT NULL,
  [NomeOggettoPadre] NVARCHAR(100) NOT NULL,
  [NomeOggetto] NVARCHAR(100) NOT NULL,
  [Valore] NVARCHAR(255) NULL,
  PRIMARY KEY ([Utente], [NomeOggettoPadre], [NomeOggetto])
)
GO
CREATE TABLE [dbo].[RegolaNomeFile] (
  [CodCategoria] INT NULL,
  [Lunghezza] INT NULL,
  [NumCampo] INT NULL,
  [Progressivo] INT NULL,
  [Utilizzo] NVARCHAR(255) NULL,
  [Valore] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[RicercaDettaglio] (
  [IdProgressivo] INT NULL,
  [IdTestataRicerca] INT NULL,
  [Tipo] NVARCHAR(255) NULL,
  [NomeMetadato] NVARCHAR(255) NULL,
  [ElencoCategorie] NVARCHAR(255) NULL,
  [NomeCampoSistema] NVARCHAR(255) NULL,
  [Operatore] NVARCHAR(255) NULL,
  [ValoreRicerca1] NVARCHAR(255) NULL,
  [ValoreRicerca2] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[RicercaTestata] (
  [IdTestataRicerca] INT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(250) NULL,
  [TipoQuery] NVARCHAR(3) NULL,
  [CodificaQuery] NVARCHAR(255) NULL,
  [VisualizzaRevisioni] NVARCHAR(1) NULL,
  [VisualizzaScaduti] NVARCHAR(1) NULL,
  [VisualizzaFirmati] NVARCHAR(1) NULL,
  [VisualizzaNonFirmati] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[StrutturaProspettive] (
  [Posizione] INT NULL,
  [CodTabella] INT NULL,
  [CodCampo] INT NULL,
  [CodGruppo] INT NULL,
  [Tipo] NVARCHAR(1) NULL,
  [Lunghezza] SMALLINT NULL,
  [TabellaBaseProvenienza] NVARCHAR(255) NULL,
  [ChiavePrimaria] NVARCHAR(1) NULL,
  [Descrizione] NVARCHAR(255) NULL,
  [CampoAggiuntivo] NVARCHAR(1) NULL,
  [CampoDiSistema] NVARCHAR(1) NULL,
  [NascondiAdUtente] NVARCHAR(1) NULL,
  [CodScheda] INT NOT NULL,
  [Metadato] NVARCHAR(255) NULL,
  [Nome] NVARCHAR(255) NULL,
  [NumCampo] INT NOT NULL,
  [Obbligatorio] NVARCHAR(1) NULL,
  [Univoco] NVARCHAR(1) NULL,
  [Visibile] NVARCHAR(1) NULL,
  [ValDefault] NVARCHAR(255) NULL,
  [CodCategoria] INT NULL,
  PRIMARY KEY ([CodScheda], [NumCampo])
)
GO
CREATE TABLE [dbo].[T_Tmp_Multifile] (
  [Id_Key_Tmp] UNIQUEIDENTIFIER NOT NULL PRIMARY KEY,
  [Utente] NVARCHAR(50) NULL,
  [ValoreNumerico] INT NULL,
  [ValoreStringa] NVARCHAR(500) NULL,
  [ValoreDecimale] DECIMAL(18,4) NULL,
  [ValoreData] DATETIME NULL
)
GO
CREATE TABLE [dbo].[Tabelle] (
  [Codice] INT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(100) NULL,
  [CaricamentoAutomaticoDatiInCategorie] NVARCHAR(1) NULL,
  [Generale] NVARCHAR(1) NULL,
  [Schedulazione] NVARCHAR(1) NULL,
  [CodiceOggettoBus] NVARCHAR(16) NULL,
  [IdentificativoAssociazioneMultipla] NVARCHAR(500) NULL
)
GO
CREATE TABLE [dbo].[Temi] (
  [idTema] INT NOT NULL PRIMARY KEY,
  [NomeRisorsa] NVARCHAR(50) NULL,
  [Descrizione] NVARCHAR(50) NULL,
  [IsTemaScuro] BIT NULL
)
GO
CREATE TABLE [dbo].[TestataProspettiva] (
  [Codice] INT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL,
  [CartellaCorrente] INT NULL,
  [ProgressivoFile] INT NULL,
  [Versioning] NVARCHAR(1) NULL,
  [TipoProtocollo] NVARCHAR(50) NULL,
  [SerieProtocollo] NVARCHAR(50) NULL,
  [AmmettiCambioProtocollo] NVARCHAR(1) NULL,
  [NumeroMesiValiditaDocumenti] INT NULL,
  [DocumentiCriptati] NVARCHAR(1) NULL,
  [NotificheUtenti] INT NULL,
  [AbilitaWatermark] BIT NULL,
  [TestoWatermark] NVARCHAR(255) NULL,
  [FontWatermark] NVARCHAR(255) NULL,
  [ArgbFontWatermark] INT NULL,
  [FlWatermarkPaginaEmptyPdf] BIT NULL
)
GO
CREATE TABLE [dbo].[TipiFileGestiti] (
  [CodGruppo] NVARCHAR(50) NOT NULL,
  [Estensione] NVARCHAR(10) NOT NULL,
  [Descrizione] NVARCHAR(100) NULL,
  PRIMARY KEY ([CodGruppo], [Estensione])
)
GO
CREATE TABLE [dbo].[UtenteVisibilita] (
  [CodCampo] INT NULL,
  [CodCategoria] INT NULL,
  [CodDitta] NVARCHAR(15) NULL,
  [CodUtente] NVARCHAR(50) NULL,
  [CopiaFile] NVARCHAR(1) NULL,
  [Lettura] NVARCHAR(1) NULL,
  [Progressivo] INT NULL,
  [Scrittura] NVARCHAR(1) NULL,
  [ValoreAttributo] NVARCHAR(255) NULL,
  [CodGruppo] NVARCHAR(50) NULL,
  [Operatore] NVARCHAR(255) NULL,
  [ValoreAttributo2] NVARCHAR(255) NULL,
  [Ordinamento] SMALLINT NULL,
  [Progessivo] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[Utenti] (
  [Password] NVARCHAR(500) NULL,
  [Login] NVARCHAR(50) NOT NULL PRIMARY KEY,
  [CartellaSorgente] NVARCHAR(255) NULL,
  [CartellaScollegati] NVARCHAR(220) NULL,
  [CartellaReindicizzati] NVARCHAR(220) NULL,
  [CartellaModificati] NVARCHAR(220) NULL,
  [AttivoWeb] NVARCHAR(1) NULL,
  [Barcode_CartellaBase] NVARCHAR(220) NULL,
  [Barcode_CartellaInputSpezzamento] NVARCHAR(220) NULL,
  [Barcode_CartellaInputArchDiretta] NVARCHAR(220) NULL,
  [CartellaEstratti] NVARCHAR(220) NULL,
  [WindowsUser] NVARCHAR(100) NULL,
  [idDittaOutlookAddin] NVARCHAR(15) NULL,
  [note] NVARCHAR(500) NULL,
  [email] NVARCHAR(250) NULL,
  [Converita] INT NULL,
  [DataModificaPassword] DATETIME NULL,
  [DataUltimoLogin] DATETIME NULL,
  [Disattivo] NVARCHAR(1) NULL,
  [ObbligoCambioPwd] NVARCHAR(1) NULL,
  [idTema] INT NULL,
  [isWinUserToOutlook] BIT NULL,
  [isWinUserToBFlive] BIT NULL
)
GO
CREATE TABLE [dbo].[WF_Attivita] (
  [IdAttivitaWorkFlow] INT NOT NULL PRIMARY KEY,
  [IdAttivitaWorkFlowPadre] INT NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [wmt_Codice] NVARCHAR(255) NULL,
  [codiceFascicolo] NVARCHAR(255) NULL,
  [wmc_codice] NVARCHAR(255) NULL,
  [wmc_CodicePadre] NVARCHAR(255) NULL,
  [dataCreazione] DATETIME NULL,
  [dataPrevistaChiusura] DATETIME NULL,
  [dataChiusura] DATETIME NULL,
  [CodGruppoInCarico] NVARCHAR(50) NULL,
  [UtenteChiusura] NVARCHAR(50) NULL,
  [UtenteApertura] NVARCHAR(50) NULL,
  [Stato] NVARCHAR(255) NULL,
  [NotePerRespinta] NVARCHAR(255) NULL,
  [NoteUtente] NVARCHAR(255) NULL,
  [DescrizioneFascicolo] NVARCHAR(255) NULL,
  [DataUtente1] DATETIME NULL,
  [DataUtente2] DATETIME NULL,
  [NoteUtente2] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[WF_Attivita_Gruppi] (
  [CodGruppo] NVARCHAR(50) NULL,
  [wmc_codice] INT NULL,
  [Permesso] NVARCHAR(255) NULL,
  [GruppoDescrizione] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[WF_Email] (
  [Corpo] NVARCHAR(255) NULL,
  [Testo] NVARCHAR(MAX) NULL,
  [wfe_CodiceEmail] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[WF_Mod_Corpo] (
  [wmc_NomeSP] NVARCHAR(255) NULL,
  [wmc_CodGruppo] NVARCHAR(255) NULL,
  [wmc_codice] INT NOT NULL PRIMARY KEY,
  [wmc_CodiceWmt] INT NULL,
  [wmc_descrAtt] NVARCHAR(255) NULL,
  [wmc_email] NVARCHAR(255) NULL,
  [wmc_flgAbiliNote] NVARCHAR(1) NULL,
  [wmc_flgCancPrevTask] NVARCHAR(1) NULL,
  [wmc_flgDistattivo] NVARCHAR(1) NULL,
  [wmc_flgChiusura] NVARCHAR(1) NULL,
  [wmc_flgDocuFull] NVARCHAR(1) NULL,
  [wmc_ggStima] INT NULL,
  [wmc_nRiga] INT NULL,
  [wmc_padreId] INT NULL,
  [wmc_nome] NVARCHAR(255) NULL,
  [wmc_CodiceEmail] NVARCHAR(255) NULL,
  [wmc_ggScosData1] INT NULL,
  [wmc_ggScosData2] INT NULL
)
GO
CREATE TABLE [dbo].[WF_Mod_Corpo_Categorie] (
  [wmg_flgObblig] NVARCHAR(1) NULL,
  [wmg_codiceTp] INT NULL,
  [wmg_codiceWmc] INT NULL
)
GO
CREATE TABLE [dbo].[WF_Mod_Testa] (
  [wmt_Codice] INT NOT NULL PRIMARY KEY,
  [wmt_Descrizione] NVARCHAR(255) NULL,
  [wmt_flgAbiliAttPers] NVARCHAR(1) NULL,
  [wmt_flgBloccoDoc] NVARCHAR(1) NULL,
  [wmt_flgBloccoFascCat] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[WF_Mod_Testa_Categorie] (
  [wmp_CodiceWmt] INT NULL,
  [wmp_CodiceTp] INT NULL,
  [wmp_flgObblig] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[XMLGest_LinkOggettiCategorie_Corpo] (
  [CodOggetto] NVARCHAR(255) NULL,
  [CodTipoDocumento] NVARCHAR(255) NULL,
  [CodCampoCategoria] INT NULL,
  [TagXml] NVARCHAR(MAX) NULL,
  [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [CodCategoria] INT NULL,
  [Key] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[XMLGest_LinkOggettiCategorie_Testa] (
  [CodOggetto] NVARCHAR(255) NULL,
  [CodTipoDocumento] NVARCHAR(255) NULL,
  [CodCampoCategoria] INT NULL,
  [TagXml] NVARCHAR(MAX) NULL,
  [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [CodCategoria] INT NULL,
  [Key] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[XMLGest_MappaturaTagFiltri_CampiCategorie] (
  [CodOggetto] NVARCHAR(255) NULL,
  [CodTipoDocumento] NVARCHAR(255) NULL,
  [CodCampoCategoria] INT NULL,
  [TagXml] NVARCHAR(MAX) NULL,
  [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [CodCategoria] INT NULL,
  [Key] NVARCHAR(255) NULL
)
GO
CREATE VIEW [dbo].[As_CategorieDocumentiCorpo] AS
SELECT sp.Descrizione AS CategoriaDescrizione, sp.Tipo AS CategoriaTipo, sp.Lunghezza AS CategoriaLunghezza,
  tc.Descrizione, tc.Tipo, tc.Lunghezza, tc.ProgressivoNumerico, tc.ProgressivoDataDa, tc.ProgressivoDataA,
  sp.CodScheda, tb.Descrizione AS DescrizioneTabellaBase, sp.NumCampo, sp.CodGruppo,
  cc.CodCategoria, cc.CodCampoCategoria, cc.CodCampoTipoDocumento, ac.CodTipoDocumento AS Expr10, tc.CodTipoDocumento,
  sp.CampoDiSistema, sp.Visibile, tc.CampoRottura, tc.Obbligatorio, tc.CampoControlloProgrLottoPrecedenti, tc.CodiceMetadatoPostel,
  tc.DataInizioValiditaDocumenti, tc.DataFineValiditaDocumenti, tc.CodCampo, sp.Nome, sp.ValDefault, sp.CampoAggiuntivo, sp.Univoco,
  sp.Obbligatorio AS CampoCategoriaObbligatorio, sp.Metadato, sp.NascondiAdUtente, sp.CodTabella, sp.Posizione, sp.ChiavePrimaria,
  tc.AmmettiSpazio AS ammettiSpazio
FROM [dbo].[StrutturaProspettive] sp
LEFT JOIN [dbo].[Tabelle] tb ON tb.Codice = sp.CodTabella
LEFT JOIN [dbo].[AS_CampiCategorie] cc ON cc.CodCategoria = sp.CodScheda AND cc.CodCampoCategoria = sp.NumCampo
LEFT JOIN [dbo].[AS_Categorie] ac ON ac.CodCategoria = sp.CodScheda
LEFT JOIN [dbo].[AS_TipiDocumento_Corpo] tc ON tc.CodTipoDocumento = ac.CodTipoDocumento AND tc.CodCampo = cc.CodCampoTipoDocumento
GO
-- Descriptive protocol of a document: read from the category's data table P_<description>.
CREATE PROCEDURE [dbo].[bf_sp_protocollo] @CodiceDitta NVARCHAR(15), @CodiceCategoria INT, @idCampo INT
AS
BEGIN
  DECLARE @tab NVARCHAR(300)
  DECLARE @sql NVARCHAR(MAX)
  SELECT @tab = N'P_' + Descrizione FROM [dbo].[TestataProspettiva] WHERE Codice = @CodiceCategoria
  IF @tab IS NULL RETURN
  SET @sql = N'SELECT ISNULL([Tipo Protocollo], N'''') + N'' '' + ISNULL([Serie Protocollo], N'''') + N''/'' + CONVERT(NVARCHAR(20), [Numero Protocollo]) FROM ' + QUOTENAME(@tab) + N' WHERE [CodiceDitta] = @d AND [IdCampo] = @i'
  EXEC sp_executesql @sql, N'@d NVARCHAR(15), @i INT', @d = @CodiceDitta, @i = @idCampo
END
GO
-- Name of the file sent to the provider for an outgoing e-invoice of the console.
CREATE FUNCTION [dbo].[VELTADEX_FN_GetNomeFileFEAttiveProvider] (@CodiceDitta NVARCHAR(15), @idConsolle INT)
RETURNS NVARCHAR(500)
AS
BEGIN
  RETURN (SELECT TOP 1 ISNULL(NULLIF(NomeFileInvioProvider, N''), NomeFileOriginale) FROM [dbo].[FE_Consolle] WHERE CodiceDitta = @CodiceDitta AND ID_Record = @idConsolle)
END
GO
-- Rows the programs need to start. The Admin password is left empty with a change required:
-- stored passwords are encrypted with the licence key, which a new database does not have.
INSERT INTO [dbo].[Parametri] ([id], [Versione], [VersioneComp], [VersioneCompDb]) VALUES (1, 90100, 0, 0)
INSERT INTO [dbo].[Ditte] ([Codice], [Descrizione]) VALUES (N'DEFAULT', N'DEFAULT')
INSERT INTO [dbo].[Gruppi_Anagrafe] ([CodGruppo], [DescrizioneEstesa], [flagAmministratore], [AbilitaWatermark]) VALUES (N'Amministratori', N'Amministratori', N'S', 0)
INSERT INTO [dbo].[Utenti] ([Login], [Password], [CartellaSorgente], [CartellaScollegati], [CartellaReindicizzati], [CartellaModificati], [AttivoWeb], [Barcode_CartellaBase], [Barcode_CartellaInputSpezzamento], [Barcode_CartellaInputArchDiretta], [CartellaEstratti], [DataModificaPassword], [Disattivo], [ObbligoCambioPwd], [isWinUserToOutlook], [isWinUserToBFlive])
  VALUES (N'Admin', N'', N'', N'', N'', N'', N'N', N'', N'', N'', N'', '2000-01-01', N'N', N'S', 0, 0)
INSERT INTO [dbo].[Gruppi_AssociazioneUtenti] ([CodGruppo], [Utente]) VALUES (N'Amministratori', N'Admin')
INSERT INTO [dbo].[DirittiGruppiDitta] ([CodiceDitta], [CodGruppo], [Lettura], [Scrittura], [ConservazioneSost]) VALUES (N'DEFAULT', N'Amministratori', N'S', N'S', N'S')
INSERT INTO [dbo].[FW_Lingue] ([CodLingua], [Descrizione], [Sigla], [FlItaliano], [Ordine]) VALUES (1, N'Italiano', N'it-IT', 1, 1)
INSERT INTO [dbo].[FW_Lingue] ([CodLingua], [Descrizione], [Sigla], [FlItaliano], [Ordine]) VALUES (2, N'English', N'en-US', 0, 2)
INSERT INTO [dbo].[GDPR_Parametri] ([ID], [ModuloGDPR], [PasswordStrong], [SchedulazioniCriptate], [TipologiaLogAccessi]) VALUES (1, N'N', N'N', N'N', 0)
INSERT INTO [dbo].[Barcode_Parametri] ([id], [PercentualeTolleranza], [ProgressivoBarcodeGenerico], [CodCategoriaArchiviazioneBarcodeGenerici], [GestisciBarcodeSpecifici], [GestisciBarcodeGenerici], [UtilizzaSerieTreCaratteri], [NumeroMassimoPagine], [PercentualeTolleranzaPaginaBianca], [NumeroBarcodePrevisti], [IntervalloScansione])
  VALUES (1, 100, 0, 0, N'S', N'N', N'N', 0, 0, 5, 3)
GO
