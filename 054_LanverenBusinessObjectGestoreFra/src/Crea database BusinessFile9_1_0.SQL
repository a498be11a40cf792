-- Schema of the suite's own database, version 9.1.0 (Parametri.Versione 90100).
-- Run by ClsGestioneDB.CreaNuovoDatabase on a new, empty database: batches split on lines holding only GO.
-- Tables, columns and types as the entity classes (046) and the business code read and write them.
-- Categories and base tables create their own data tables (P_*, B_*) at run time.
CREATE TABLE [dbo].[Acquisizione_PreferenzeUtenti] (
  [Utente] NVARCHAR(50) NOT NULL PRIMARY KEY,
  [LastPeriferica] NVARCHAR(255) NULL,
  [LastProfilo] INT NULL
)
GO
CREATE TABLE [dbo].[Acquisizione_Profili] (
  [Utente] NVARCHAR(50) NOT NULL,
  [Codice] INT NOT NULL,
  [Descrizione] NVARCHAR(255) NULL,
  PRIMARY KEY ([Codice], [Utente])
)
GO
CREATE TABLE [dbo].[Acquisizione_ValoriCorrenti] (
  [TipoAcquisizione] SMALLINT NULL,
  [Alimentazione] SMALLINT NULL,
  [TipoImmagine] SMALLINT NULL,
  [Luminosita] INT NULL,
  [Contrasto] INT NULL,
  [Risoluzione] SMALLINT NULL,
  [FormatoPagina] NVARCHAR(255) NULL,
  [Deskew] NVARCHAR(255) NULL,
  [Duplex] NVARCHAR(255) NULL,
  [EliminaPagineBianche] NVARCHAR(255) NULL,
  [CodiceProfilo] SMALLINT NOT NULL,
  [Utente] NVARCHAR(50) NOT NULL,
  PRIMARY KEY ([CodiceProfilo], [Utente])
)
GO
CREATE TABLE [dbo].[Acquisizione_ValoriDefault] (
  [TipoAcquisizione] SMALLINT NULL,
  [Alimentazione] SMALLINT NULL,
  [TipoImmagine] SMALLINT NULL,
  [Luminosita] INT NULL,
  [Contrasto] INT NULL,
  [Risoluzione] SMALLINT NULL,
  [FormatoPagina] NVARCHAR(255) NULL,
  [Deskew] NVARCHAR(255) NULL,
  [Duplex] NVARCHAR(255) NULL,
  [EliminaPagineBianche] NVARCHAR(255) NULL,
  [CodiceProfilo] SMALLINT NOT NULL,
  [Utente] NVARCHAR(50) NOT NULL,
  PRIMARY KEY ([CodiceProfilo], [Utente])
)
GO
CREATE TABLE [dbo].[AS_Allert] (
  [AS_AllertID] INT NOT NULL PRIMARY KEY,
  [Login] NVARCHAR(50) NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [DataAllert] DATETIME NULL,
  [TipoAllert] NVARCHAR(255) NULL,
  [Messaggio] NVARCHAR(MAX) NULL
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
  [CodGruppo] NVARCHAR(50) NOT NULL,
  [CodiceLotto] INT NOT NULL,
  PRIMARY KEY ([CodiceLotto], [CodGruppo])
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
  [CodiceTipoDocumento] INT NULL,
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
  [TipoDocumento] INT NULL,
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
  [LogConservazioneID] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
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
  [Codice] SMALLINT NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL,
  [ValoreTagXml] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[ASFD_Parametri] (
  [PathBaseFileFirmati] NVARCHAR(255) NULL,
  [PathBaseFilePostel] NVARCHAR(255) NULL,
  [PathBaseLottiFirmati] NVARCHAR(255) NULL,
  [PathBaseLottiMasterizzati] NVARCHAR(255) NULL,
  [id] INT NOT NULL PRIMARY KEY,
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
  [ControlloValiditaCertificatoFirmaDigitale] NVARCHAR(1) NULL,
  [CodiceControllo] NVARCHAR(255) NULL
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
  [CodicePerBarcode] NVARCHAR(255) NULL,
  [CodOggetto] NVARCHAR(16) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[Barcode_MappaturaCorpo] (
  [CodCampo] INT NULL,
  [CodCategoria] INT NULL,
  [CodiceTestaMappatura] INT NOT NULL,
  [Inizio] INT NULL,
  [Lunghezza] INT NULL,
  [Note] NVARCHAR(MAX) NULL,
  [Progressivo] INT NOT NULL,
  [TipoDato] NVARCHAR(255) NULL,
  [Valore] NVARCHAR(MAX) NULL,
  PRIMARY KEY ([CodiceTestaMappatura], [Progressivo])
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
  [CodOggetto] NVARCHAR(16) NOT NULL,
  [DescrizioneEstesa] NVARCHAR(255) NULL,
  [TipologiaOggetto] NVARCHAR(50) NOT NULL,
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
  [AziendaBusiness] NVARCHAR(100) NOT NULL,
  [DittaBusiness] NVARCHAR(15) NOT NULL,
  PRIMARY KEY ([DittaBed], [AziendaBusiness], [DittaBusiness])
)
GO
CREATE TABLE [dbo].[BUS_FascicoliAutomatici] (
  [CodFascicolo] INT NOT NULL PRIMARY KEY,
  [ar_codart] NVARCHAR(50) NULL,
  [AziendaBusiness] NVARCHAR(100) NULL,
  [codditt] NVARCHAR(12) NULL,
  [mo_vers] INT NULL,
  [CodCommessa] INT NULL,
  [CodOppo] INT NULL,
  [td_anno] INT NULL,
  [td_numord] INT NULL,
  [td_serie] NVARCHAR(50) NULL,
  [td_tipork] NVARCHAR(50) NULL,
  [tm_anno] INT NULL
)
GO
CREATE TABLE [dbo].[BUS_Link_CampiOggetto_CampiCategoria] (
  [AziendaBusiness] NVARCHAR(100) NULL,
  [CodCategoria] INT NULL,
  [CodiceCampoBed] INT NULL,
  [CodOggetto] NVARCHAR(16) NULL,
  [NomeCampoBus] NVARCHAR(255) NULL,
  [ProgressivoTipo] INT NULL,
  [Registro] NVARCHAR(50) NULL,
  [Serie] NVARCHAR(50) NULL,
  [TitoloForm] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[BUS_LinkCampiTabBaseCampiGestionale] (
  [AziendaBusiness] NVARCHAR(100) NOT NULL,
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
  [AziendaBusiness] NVARCHAR(100) NULL,
  [CodCategoria] INT NULL,
  [CodOggetto] NVARCHAR(16) NULL,
  [ProgressivoTipo] INT NULL,
  [Serie] NVARCHAR(50) NULL,
  [TipologiaOggetto] NVARCHAR(50) NULL,
  [Registro] NVARCHAR(50) NULL,
  [ArchiviazioneAutomaticaMassiva] NVARCHAR(1) NULL
)
GO
CREATE TABLE [dbo].[BUS_LinkTabBaseTabGestionale] (
  [Attivo] NVARCHAR(1) NULL,
  [AziendaBusiness] NVARCHAR(100) NOT NULL,
  [CampoCodiceDittaGestionale] NVARCHAR(255) NULL,
  [CodTabBase] INT NOT NULL,
  [DescrTabBase] NVARCHAR(255) NULL,
  [FiltroWhere] NVARCHAR(MAX) NULL,
  [TabellaGestionale] NVARCHAR(255) NULL,
  PRIMARY KEY ([AziendaBusiness], [CodTabBase])
)
GO
CREATE TABLE [dbo].[BUS_Oggetti] (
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
  [FunzioneNomeFascicolo] NVARCHAR(255) NULL,
  [CampoRegistro] NVARCHAR(255) NULL,
  [DescNomeCampoTabPrincipale] NVARCHAR(255) NULL,
  [DescTabDecodifica] NVARCHAR(255) NULL,
  [DescKeyTabDecodifica] NVARCHAR(255) NULL,
  [DescNomeCampoTabDecodifica] NVARCHAR(255) NULL,
  [DescNomeCampoRestituito] NVARCHAR(255) NULL,
  [SelectCampiAggiuntivi] NVARCHAR(MAX) NULL,
  [WhereFiltro] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[BUS_SalvataggioDoc] (
  [Id] INT NULL,
  [CodiceCategoria] INT NULL,
  [ChiaveRecordCategoria] INT NULL,
  [DaArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [DaAssociazioneDifferita] NVARCHAR(1) NULL,
  [DaArchiviazioneConBarcode] NVARCHAR(1) NULL,
  [Principale] NVARCHAR(1) NULL,
  [ar_codart] NVARCHAR(50) NULL,
  [alo_codart] NVARCHAR(50) NULL,
  [codditt] NVARCHAR(12) NULL,
  [IdMsg] INT NULL,
  [AziendaBusiness] NVARCHAR(100) NULL,
  [pn_numreg] INT NULL,
  [alo_codalf] NVARCHAR(255) NULL,
  [co_comme] INT NULL,
  [em_idmsgest] NVARCHAR(255) NULL,
  [ie_id_sdi] NVARCHAR(50) NULL,
  [ie_nome_fattura] NVARCHAR(255) NULL,
  [or_buyer_customer_party_endpoint_id] NVARCHAR(255) NULL,
  [or_id] NVARCHAR(255) NULL,
  [or_issue_date] DATETIME NULL,
  [td_anno] SMALLINT NULL,
  [td_numord] INT NULL,
  [td_serie] NVARCHAR(255) NULL,
  [td_tipork] NVARCHAR(255) NULL,
  [tm_anno] SMALLINT NULL,
  [tm_numdoc] INT NULL,
  [tm_serie] NVARCHAR(255) NULL,
  [tm_tipork] NVARCHAR(255) NULL,
  [IdAssociazioneMultifile] INT NULL,
  [ChiaveEsterna1] NVARCHAR(255) NULL,
  [ChiaveEsterna2] NVARCHAR(255) NULL,
  [td_vers] INT NULL
)
GO
CREATE TABLE [dbo].[BUS_Utenti] (
  [UtenteBed] NVARCHAR(50) NOT NULL PRIMARY KEY,
  [UtenteBusiness] NVARCHAR(50) NULL
)
GO
CREATE TABLE [dbo].[CampiCategoriaNonVisibiliWeb] (
  [NumCampo] INT NOT NULL,
  [CodScheda] INT NOT NULL,
  PRIMARY KEY ([CodScheda], [NumCampo])
)
GO
CREATE TABLE [dbo].[CampiNotifiche] (
  [CodiceDitta] NVARCHAR(15) NULL,
  [CodScheda] INT NULL,
  [indirizziEmail] NVARCHAR(255) NULL,
  [NumCampo] INT NULL,
  [Progressivo] INT NULL,
  [ValoreCampo] NVARCHAR(255) NULL,
  [TestoOggetto] NVARCHAR(MAX) NULL,
  [TestoEmail] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[CampiTabella] (
  [CodTabella] INT NOT NULL,
  [CodCampo] INT NOT NULL,
  [Posizione] INT NULL,
  [Nome] NVARCHAR(255) NULL,
  [Tipo] NVARCHAR(1) NULL,
  [Lunghezza] SMALLINT NULL,
  [ChiavePrimaria] NVARCHAR(1) NULL,
  [CampoOggettoBus] NVARCHAR(255) NULL,
  [ValDefault] NVARCHAR(255) NULL,
  [Univoco] NVARCHAR(1) NULL,
  [Obbligatorio] NVARCHAR(1) NULL,
  [Visibile] NVARCHAR(1) NULL,
  [Autoincrementante] NVARCHAR(1) NULL,
  [Metadato] NVARCHAR(255) NULL,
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
CREATE TABLE [dbo].[Decodifica] (
  [Codice] NVARCHAR(50) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL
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
  [AziendaBusiness] NVARCHAR(100) NULL,
  [CodCategoria] INT NULL,
  [CodOggetto] NVARCHAR(16) NULL,
  [Serie] NVARCHAR(50) NULL,
  [TipologiaOggetto] NVARCHAR(50) NULL,
  [Registro] NVARCHAR(50) NULL,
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
  [Id_Elab] INT NOT NULL,
  [NRiga] INT NOT NULL,
  [TipoElab] NVARCHAR(255) NULL,
  [AziendaBusiness] NVARCHAR(100) NULL,
  PRIMARY KEY ([Id_Elab], [NRiga])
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
  [CodiceDitta] NVARCHAR(15) NULL,
  [CodProspettiva] INT NULL,
  [ChiaveProspettiva] INT NULL,
  [DaFascicolazioneAutomatica] NVARCHAR(1) NULL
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
  [CodiceDitta] NVARCHAR(15) NULL,
  [Descrizione] NVARCHAR(255) NULL,
  [UtenteCreatore] NVARCHAR(50) NULL,
  [Automatico] NVARCHAR(1) NULL,
  [Temporaneo] NVARCHAR(1) NULL,
  [DataApertura] DATETIME NULL,
  [DataChiusura] DATETIME NULL,
  [Note] NVARCHAR(MAX) NULL,
  [Riferimento1] NVARCHAR(255) NULL,
  [Riferimento2] NVARCHAR(255) NULL,
  [Riferimento3] NVARCHAR(255) NULL,
  [idWorkFlow] INT NULL,
  [Blocco] NVARCHAR(1) NULL,
  [Completo] NVARCHAR(1) NULL,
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
  [Float1] DECIMAL(18,4) NULL,
  [Float2] DECIMAL(18,4) NULL,
  [Float3] DECIMAL(18,4) NULL,
  [Float4] DECIMAL(18,4) NULL,
  [Float5] DECIMAL(18,4) NULL,
  [Float6] DECIMAL(18,4) NULL,
  [Float7] DECIMAL(18,4) NULL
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
CREATE TABLE [dbo].[FE_Campi_Import] (
  [ID] INT NOT NULL PRIMARY KEY,
  [Descizione] NVARCHAR(255) NULL,
  [XPathNavigator] NVARCHAR(MAX) NULL,
  [TipoCampo] NVARCHAR(50) NULL,
  [LunghezzaCampo] INT NULL,
  [Separatore] NVARCHAR(10) NULL,
  [IndiceSeparatore] INT NULL,
  [ID_Alternativo] NVARCHAR(255) NULL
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
  [Id_Sdi] NVARCHAR(50) NULL,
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
CREATE TABLE [dbo].[FE_DEC_RegimeFiscale] (
  [Codice] NVARCHAR(10) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_DEC_TipoDocumento] (
  [Codice] NVARCHAR(10) NOT NULL PRIMARY KEY,
  [Descrizione] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[FE_FEPA_Fatture] (
  [ie_id_sdi] NVARCHAR(50) NULL,
  [ie_piva] NVARCHAR(255) NULL,
  [ID_Record] INT NULL,
  [NomeFileOriginale] NVARCHAR(255) NULL,
  [ie_nome_fattura] NVARCHAR(255) NOT NULL,
  [ie_lotto_numFatt] NVARCHAR(255) NULL,
  [ie_lotto_annoFatt] SMALLINT NULL,
  [ie_lotto_posizFatt] SMALLINT NULL,
  [dittabf] NVARCHAR(15) NOT NULL,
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
  [ie_nome_lotto_rif] NVARCHAR(255) NULL,
  PRIMARY KEY ([dittabf], [ie_nome_fattura])
)
GO
CREATE TABLE [dbo].[FE_FEPA_Lotti] (
  [lo_nome_fattura] NVARCHAR(255) NOT NULL,
  [lo_idSdi] NVARCHAR(50) NOT NULL,
  [lo_versTracciato] NVARCHAR(255) NULL,
  [lo_file_name] NVARCHAR(255) NULL,
  [lo_id_provider] NVARCHAR(255) NULL,
  [lo_id_doc_provider] NVARCHAR(255) NULL,
  [lo_fatt_firm] VARBINARY(MAX) NULL,
  PRIMARY KEY ([lo_nome_fattura], [lo_idSdi])
)
GO
CREATE TABLE [dbo].[FE_Mappature_Dettaglio] (
  [CodiceCategoria] INT NOT NULL,
  [FE_Mappatura_Testata_ID] INT NOT NULL,
  [FE_Codice_Campo] INT NULL,
  [NumCampoCategoria] INT NOT NULL,
  [nomeCampoCategoriaTmp] NVARCHAR(255) NULL,
  [numCampoCategoriaTmp] INT NULL,
  [Versione] NVARCHAR(255) NULL,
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
  [Cedente_DataIscrizioneAlbo] DATETIME NULL,
  [Cedente_RegimeFiscale] NVARCHAR(255) NULL,
  [Cedente_Indirizzo] NVARCHAR(255) NULL,
  [Cedente_NumeroCivico] NVARCHAR(255) NULL,
  [Cedente_Cap] NVARCHAR(255) NULL,
  [Cedente_Comune] NVARCHAR(255) NULL,
  [Cedente_Provincia] NVARCHAR(255) NULL,
  [Cedente_Nazione] NVARCHAR(255) NULL,
  [Cedente_Organiz_Presente] BIT NULL,
  [Cedente_Organiz_Indirizzo] NVARCHAR(255) NULL,
  [Cedente_Organiz_NumeroCivico] NVARCHAR(255) NULL,
  [Cedente_Organiz_Cap] NVARCHAR(255) NULL,
  [Cedente_Organiz_Comune] NVARCHAR(255) NULL,
  [Cedente_Organiz_Provincia] NVARCHAR(255) NULL,
  [Cedente_Organiz_Nazione] NVARCHAR(255) NULL,
  [Cedente_Rea_Presente] BIT NULL,
  [Cedente_Rea_Ufficio] NVARCHAR(255) NULL,
  [Cedente_Rea_Numero] NVARCHAR(255) NULL,
  [Cedente_Rea_Capitale] DECIMAL(18,4) NULL,
  [Cedente_Rea_SocioUnico] NVARCHAR(255) NULL,
  [Cedente_Rea_StatoLiquidazione] NVARCHAR(255) NULL,
  [Cedente_Contatti_Presente] BIT NULL,
  [Cedente_Contatti_Telefono] NVARCHAR(255) NULL,
  [Cedente_Contatti_Fax] NVARCHAR(255) NULL,
  [Cedente_Contatti_Email] NVARCHAR(255) NULL,
  [Cedente_RifAmministrazione] NVARCHAR(255) NULL,
  [Rappresent_Presente] BIT NULL,
  [Rappresent_IdPaese] NVARCHAR(255) NULL,
  [Rappresent_IdCodice] NVARCHAR(255) NULL,
  [Rappresent_CodiceFiscale] NVARCHAR(255) NULL,
  [Rappresent_Denominazione] NVARCHAR(255) NULL,
  [Rappresent_Nome] NVARCHAR(255) NULL,
  [Rappresent_Cognome] NVARCHAR(255) NULL,
  [Rappresent_Titolo] NVARCHAR(255) NULL,
  [Rappresent_CodEori] NVARCHAR(255) NULL,
  [Terzo_Presente] BIT NULL,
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
  [maxDimInBytes] INT NULL,
  [imapAddress] NVARCHAR(255) NULL,
  [imapPort] NVARCHAR(255) NULL,
  [mailbox] NVARCHAR(255) NULL,
  [nomeXMLAllegatoCertificazione] NVARCHAR(255) NULL,
  [passwordDocEasy] NVARCHAR(255) NULL,
  [dominioDocEasy] NVARCHAR(255) NULL,
  [userDocEasy] NVARCHAR(255) NULL,
  [UtenteDocEasyApi] NVARCHAR(50) NULL,
  [PasswordDocEasyApi] NVARCHAR(255) NULL,
  [ProtSMTP] INT NULL,
  [CartellaPadre] NVARCHAR(255) NULL,
  [IdTipoCartella] NVARCHAR(255) NULL,
  [testoPreavvisoIsNonConsegna] NVARCHAR(MAX) NULL,
  [Passive_MaxDimFattInBytes] INT NULL,
  [Passive_CodDest] NVARCHAR(255) NULL,
  [Passive_IndirizzoPecSdi] NVARCHAR(255) NULL,
  [Passive_IndirizzoPec] NVARCHAR(255) NULL,
  [Passive_UsernamePec] NVARCHAR(255) NULL,
  [Passive_PasswordPec] NVARCHAR(255) NULL,
  [Passive_Mailbox] NVARCHAR(255) NULL,
  [Passive_SmtpPec] NVARCHAR(255) NULL,
  [Passive_PortaPec] NVARCHAR(255) NULL,
  [Passive_ProtocolloSmtp] INT NULL,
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
  [LogChiamata] NVARCHAR(MAX) NULL,
  [DettaglioLog] NVARCHAR(MAX) NULL,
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
  [FE_Codice_Campo] INT NOT NULL PRIMARY KEY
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
  [Serie] NVARCHAR(50) NULL,
  [NumCampoDocData] INT NULL,
  [NumCampoDocNum] INT NULL,
  [NumCampoDocTipo] INT NULL,
  [NumCampoDocCliente] INT NULL,
  [NumCampoDocClienteRagioneSociale] INT NULL,
  [NumCampoDocSerie] INT NULL,
  [idCartellaDocEasy] NVARCHAR(255) NULL,
  [idTipoDocumento] INT NOT NULL PRIMARY KEY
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
  [Testo] NVARCHAR(MAX) NULL,
  [IdProgr] INT NULL
)
GO
CREATE TABLE [dbo].[FW_MessaggiLing] (
  [IdMessaggio] UNIQUEIDENTIFIER NOT NULL,
  [CodLingua] SMALLINT NOT NULL,
  [Testo] NVARCHAR(MAX) NULL,
  [TestoPers] NVARCHAR(MAX) NULL,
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
  [CodiceCategoria] INT NOT NULL,
  [CodiceGruppo] NVARCHAR(50) NOT NULL,
  [EventoInserimento] NVARCHAR(1) NULL,
  [EventoVisualizzazione] NVARCHAR(1) NULL,
  [EventoModifica] NVARCHAR(1) NULL,
  [EventoCancellazione] NVARCHAR(1) NULL,
  [EventoExport] NVARCHAR(1) NULL,
  [EventoStampa] NVARCHAR(1) NULL,
  [DescrizioneCategoria] NVARCHAR(255) NULL,
  PRIMARY KEY ([CodiceCategoria], [CodiceGruppo])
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
  [DataScadenza] NVARCHAR(50) NULL,
  [PartIvaCliente] NVARCHAR(255) NULL,
  [PartIvaRivenditore] NVARCHAR(255) NULL,
  [ProvCliente] NVARCHAR(255) NULL,
  [ProvRivenditore] NVARCHAR(255) NULL,
  [RagSocCliente] NVARCHAR(255) NULL,
  [RagSocRivenditore] NVARCHAR(255) NULL,
  [VersioneProgramma] NVARCHAR(50) NULL,
  [Id] INT NOT NULL PRIMARY KEY,
  [Codice] NVARCHAR(50) NULL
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
CREATE TABLE [dbo].[LOG_ATTIVITA_BUSINESSFILE] (
  [Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [CodiceDitta] NVARCHAR(15) NULL,
  [DataOra] DATETIME NULL,
  [Login] NVARCHAR(50) NULL,
  [Messaggio] NVARCHAR(MAX) NULL,
  [Origine] NVARCHAR(50) NULL,
  [Query] NVARCHAR(MAX) NULL,
  [TipoOperazione] INT NULL
)
GO
CREATE TABLE [dbo].[LogExport] (
  [ID_Log] INT NOT NULL PRIMARY KEY,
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
  [TipoEmail] NVARCHAR(50) NOT NULL,
  [CodiceBusOggetti] NVARCHAR(16) NOT NULL,
  [Descrizione] NVARCHAR(255) NULL,
  [Selezionato] NVARCHAR(255) NULL,
  PRIMARY KEY ([Codicecategoria], [TipoEmail], [CodiceBusOggetti])
)
GO
CREATE TABLE [dbo].[Outlook_Mappatura_Dettaglio] (
  [Codicecategoria] INT NOT NULL,
  [TipoEmail] NVARCHAR(50) NOT NULL,
  [NumCampo] INT NOT NULL,
  [CampoOutlook] NVARCHAR(255) NULL,
  [nomeCampoCategoria] NVARCHAR(255) NULL,
  [numCampoCategoria] INT NULL,
  PRIMARY KEY ([Codicecategoria], [TipoEmail], [NumCampo])
)
GO
CREATE TABLE [dbo].[Outlook_Mappatura_Testata] (
  [Codicecategoria] INT NOT NULL,
  [TipoEmail] NVARCHAR(50) NOT NULL,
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
  [ProtocoloID] INT NOT NULL PRIMARY KEY,
  [Tipo] NVARCHAR(255) NULL,
  [Serie] NVARCHAR(50) NULL,
  [CodiceDitta] NVARCHAR(15) NULL,
  [Anno] INT NULL,
  [DisbilitaUnivocitaUpdate] NVARCHAR(1) NULL,
  [DisabilitaUnivocitaInsert] NVARCHAR(1) NULL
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
  [Valore] NVARCHAR(MAX) NULL,
  PRIMARY KEY ([Utente], [NomeOggettoPadre], [NomeOggetto])
)
GO
CREATE TABLE [dbo].[RegolaNomeFile] (
  [CodCategoria] INT NOT NULL,
  [Lunghezza] INT NULL,
  [NumCampo] INT NULL,
  [Progressivo] INT NOT NULL,
  [Utilizzo] NVARCHAR(255) NULL,
  [Valore] NVARCHAR(MAX) NULL,
  PRIMARY KEY ([CodCategoria], [Progressivo])
)
GO
CREATE TABLE [dbo].[RicercaDettaglio] (
  [IdProgressivo] INT NOT NULL,
  [IdTestataRicerca] INT NOT NULL,
  [Tipo] NVARCHAR(255) NULL,
  [NomeMetadato] NVARCHAR(255) NULL,
  [ElencoCategorie] NVARCHAR(MAX) NULL,
  [NomeCampoSistema] NVARCHAR(255) NULL,
  [Operatore] NVARCHAR(255) NULL,
  [ValoreRicerca1] NVARCHAR(255) NULL,
  [ValoreRicerca2] NVARCHAR(255) NULL,
  PRIMARY KEY ([IdTestataRicerca], [IdProgressivo])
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
  [IdentificativoAssociazioneMultipla] NVARCHAR(500) NULL,
  [CodiceDitta] NVARCHAR(15) NULL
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
  [CodCategoria] INT NOT NULL,
  [CodDitta] NVARCHAR(15) NULL,
  [CodUtente] NVARCHAR(50) NULL,
  [CopiaFile] NVARCHAR(1) NULL,
  [Lettura] NVARCHAR(1) NULL,
  [Progressivo] INT NOT NULL,
  [Scrittura] NVARCHAR(1) NULL,
  [ValoreAttributo] NVARCHAR(255) NULL,
  [CodGruppo] NVARCHAR(50) NULL,
  [Operatore] NVARCHAR(255) NULL,
  [ValoreAttributo2] NVARCHAR(255) NULL,
  [Ordinamento] SMALLINT NULL,
  PRIMARY KEY ([CodCategoria], [Progressivo])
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
  [wmt_Codice] INT NULL,
  [codiceFascicolo] INT NULL,
  [wmc_codice] INT NULL,
  [wmc_CodicePadre] INT NULL,
  [dataCreazione] DATETIME NULL,
  [dataPrevistaChiusura] DATETIME NULL,
  [dataChiusura] DATETIME NULL,
  [CodGruppoInCarico] NVARCHAR(50) NULL,
  [UtenteChiusura] NVARCHAR(50) NULL,
  [UtenteApertura] NVARCHAR(50) NULL,
  [Stato] NVARCHAR(255) NULL,
  [NotePerRespinta] NVARCHAR(MAX) NULL,
  [NoteUtente] NVARCHAR(MAX) NULL,
  [DescrizioneFascicolo] NVARCHAR(255) NULL,
  [DataUtente1] DATETIME NULL,
  [DataUtente2] DATETIME NULL,
  [NoteUtente2] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[WF_Attivita_Gruppi] (
  [CodGruppo] NVARCHAR(50) NOT NULL,
  [wmc_codice] INT NOT NULL,
  [Permesso] NVARCHAR(255) NULL,
  [GruppoDescrizione] NVARCHAR(255) NULL,
  PRIMARY KEY ([wmc_codice], [CodGruppo])
)
GO
CREATE TABLE [dbo].[WF_Email] (
  [Corpo] NVARCHAR(MAX) NULL,
  [Testo] NVARCHAR(MAX) NULL,
  [wfe_CodiceEmail] NVARCHAR(255) NOT NULL PRIMARY KEY
)
GO
CREATE TABLE [dbo].[WF_Mod_Corpo] (
  [wmc_NomeSP] NVARCHAR(255) NULL,
  [wmc_CodGruppo] NVARCHAR(255) NULL,
  [wmc_codice] INT NOT NULL,
  [wmc_CodiceWmt] INT NOT NULL,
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
  [wmc_ggScosData2] INT NULL,
  PRIMARY KEY ([wmc_codice], [wmc_CodiceWmt])
)
GO
CREATE TABLE [dbo].[WF_Mod_Corpo_Categorie] (
  [wmg_flgObblig] NVARCHAR(1) NULL,
  [wmg_codiceTp] INT NOT NULL,
  [wmg_codiceWmc] INT NOT NULL,
  PRIMARY KEY ([wmg_codiceTp], [wmg_codiceWmc])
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
  [wmp_CodiceWmt] INT NOT NULL,
  [wmp_CodiceTp] INT NOT NULL,
  [wmp_flgObblig] NVARCHAR(1) NULL,
  PRIMARY KEY ([wmp_CodiceTp], [wmp_CodiceWmt])
)
GO
CREATE TABLE [dbo].[XMLGest_LinkOggettiCategorie_Corpo] (
  [CodOggetto] NVARCHAR(16) NULL,
  [CodTipoDocumento] NVARCHAR(50) NULL,
  [CodCampoCategoria] INT NULL,
  [TagXml] NVARCHAR(MAX) NULL,
  [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [CodCategoria] INT NULL,
  [Key] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[XMLGest_LinkOggettiCategorie_Testa] (
  [CodOggetto] NVARCHAR(16) NOT NULL,
  [CodTipoDocumento] NVARCHAR(50) NOT NULL,
  [CodCampoCategoria] INT NULL,
  [TagXml] NVARCHAR(MAX) NULL,
  [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [CodCategoria] INT NOT NULL,
  [Key] NVARCHAR(255) NULL,
  PRIMARY KEY ([CodOggetto], [CodTipoDocumento], [CodCategoria])
)
GO
CREATE TABLE [dbo].[XMLGest_MappaturaTagFiltri_CampiCategorie] (
  [CodOggetto] NVARCHAR(16) NULL,
  [CodTipoDocumento] NVARCHAR(50) NULL,
  [CodCampoCategoria] INT NULL,
  [TagXml] NVARCHAR(MAX) NULL,
  [ArchiviazioneAutomatica] NVARCHAR(1) NULL,
  [CodCategoria] INT NULL,
  [Key] NVARCHAR(255) NULL
)
GO
CREATE TABLE [dbo].[XMLGest_MappaturaTagFiltri_Categorie] (
  [CodCategoria] INT NULL
)
GO
-- Fields of each category (StrutturaProspettive) with their link to the storage document type fields.
CREATE VIEW [dbo].[As_CategorieDocumentiCorpo] AS
SELECT sp.Descrizione AS CategoriaDescrizione, sp.Tipo AS CategoriaTipo, sp.Lunghezza AS CategoriaLunghezza,
  tc.Descrizione, tc.Tipo, tc.Lunghezza, tc.ProgressivoNumerico, tc.ProgressivoDataDa, tc.ProgressivoDataA,
  sp.CodScheda, tb.Descrizione AS DescrizioneTabellaBase, sp.NumCampo, sp.CodGruppo,
  sp.CodScheda AS CodCategoria, cc.CodCampoCategoria, cc.CodCampoTipoDocumento, ac.CodTipoDocumento AS Expr10, tc.CodTipoDocumento,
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
-- Parametri: the defaults of a new Parametri entity, version 90100, automatic program updates off until set up.
INSERT INTO [dbo].[Parametri] ([id], [Versione], [instid], [IdRicercaEstesa], [CartellaAppoggioBackupDb], [DestinazioneBackup], [MessaggioAvvenutaIndicizzazione], [PathBaseFileIndicizzati],
  [MessaggioIndicizzazioneNonRiuscita], [Fascicoli_VisibilitaDefault], [MaxFileIndicizzatiSuCartella], [ComprimiFileInArchiviazione], [SogliaCompressione], [MessaggioCompressioneNonRiuscita],
  [FiltroAutomaticoInRicercaInCategoria], [RicercaAutomaticamenteFascicoli], [ValidazioneUtentiBusiness], [CartellaAggiornamenti], [AggiornamentiAutomatici], [TopGriglia], [CancellaRevisioni],
  [BloccaModificheRevisioni], [AbilitaActiveDirectory], [AggiornaStatoDocEasyAutomatico], [AbilitaCheckInOut], [AbilitaCheckInOutFileGrafici], [AbilitaCheckInOutMantieniTipoFile], [CodiceChk],
  [VersioneComp], [VersioneCompDb], [AggiornaStatoAranciaAutomatico])
  VALUES (0, 90100, 0, 0, N'', N'', N'S', N'', N'S', N'S', 1000, N'N', 10240, N'N', N'S', N'S', N'S', N'', N'N', 100, 1, N'S', N'N', N'S', N'N', N'N', N'N', N'', 0, 0, N'S')
INSERT INTO [dbo].[Ditte] ([Codice], [Descrizione]) VALUES (N'DEFAULT', N'DEFAULT')
INSERT INTO [dbo].[Gruppi_Anagrafe] ([CodGruppo], [DescrizioneEstesa], [flagAmministratore], [AbilitaWatermark]) VALUES (N'Amministratori', N'Amministratori', N'S', 0)
INSERT INTO [dbo].[Utenti] ([Login], [Password], [CartellaSorgente], [CartellaScollegati], [CartellaReindicizzati], [CartellaModificati], [AttivoWeb], [Barcode_CartellaBase], [Barcode_CartellaInputSpezzamento], [Barcode_CartellaInputArchDiretta], [CartellaEstratti], [DataModificaPassword], [Disattivo], [ObbligoCambioPwd], [isWinUserToOutlook], [isWinUserToBFlive])
  VALUES (N'Admin', N'', N'', N'', N'', N'', N'N', N'', N'', N'', N'', '2000-01-01', N'N', N'S', 0, 0)
INSERT INTO [dbo].[Gruppi_AssociazioneUtenti] ([CodGruppo], [Utente]) VALUES (N'Amministratori', N'Admin')
INSERT INTO [dbo].[FW_Lingue] ([CodLingua], [Descrizione], [Sigla], [FlItaliano], [Ordine]) VALUES (1, N'Italiano', N'it-IT', 1, 1)
INSERT INTO [dbo].[FW_Lingue] ([CodLingua], [Descrizione], [Sigla], [FlItaliano], [Ordine]) VALUES (2, N'English', N'en-US', 0, 2)
INSERT INTO [dbo].[GDPR_Parametri] ([ID], [ModuloGDPR], [PasswordStrong], [SchedulazioniCriptate], [TipologiaLogAccessi]) VALUES (1, N'N', N'N', N'N', 0)
INSERT INTO [dbo].[Barcode_Parametri] ([id], [PercentualeTolleranza], [ProgressivoBarcodeGenerico], [CodCategoriaArchiviazioneBarcodeGenerici], [GestisciBarcodeSpecifici], [GestisciBarcodeGenerici], [UtilizzaSerieTreCaratteri], [NumeroMassimoPagine], [PercentualeTolleranzaPaginaBianca], [NumeroBarcodePrevisti], [IntervalloScansione])
  VALUES (1, 100, 0, 0, N'S', N'N', N'N', 0, 0, 5, 3)
GO
-- Screen texts that the comment beside their GetMsg call gives or the screen's designer text shows (login, password change), and the format texts the screens fill in (program name, version, company code, the viewer's summary line per category, the grids' required-column message), the e-invoice attribute update's captions.
INSERT INTO [dbo].[FW_Messaggi] ([IdMessaggio], [Testo]) VALUES
  ('00213629-0747-49A3-9C35-C12D9BC752E6', N'Nome utente'),
  ('01C2C2D3-7F77-4578-99E4-DDE63530DD79', N'Archivia'),
  ('03CD1D45-7563-4227-B1B3-A76796DFD6BC', N'Duplica DatiPEC'),
  ('048F72A6-C332-4214-A1EC-22286EAE78A4', N'apertura cartella'),
  ('04AA9800-0CDB-4456-A5EB-23E1F43FE931', N'Diritti gruppi - ditta'),
  ('05D6101B-E834-4527-B151-D9DF8A5E36C6', N'Visualizza log'),
  ('088C066A-1CC1-46C1-AD0B-57EDC513B611', N'Gestione Gruppi'),
  ('09BAD64B-E03F-4641-9513-750F2E3FBF5C', N'Indirizzo Posta Elettronica'),
  ('0A0BE8E8-DFF6-4BF5-9665-D35AFC17CAC2', N'Copia impostazioni'),
  ('0B68E6D4-12A0-453D-9350-CD0978437A0D', N'Password'),
  ('0D2640AD-C3EA-4F79-AA34-9A031FB527F6', N'Gestione Watermark'),
  ('0E7110A5-F5CF-4E87-B1E0-62FF49F6E293', N'Nome file notifica xml'),
  ('0ECCDE89-E852-4093-A96B-711DE144DCB1', N'Tupi di file gestibili'),
  ('0FA1BBD7-715B-40BA-BCA6-5D20E538AAC6', N'Ditte Business File'),
  ('10983E93-B202-41D7-84B8-E475CC0534BC', N'Log accessi abilitato per'),
  ('10B0D1B4-6D98-419A-BEA6-C7405990ADE4', N'Categoria Notifiche PEC'),
  ('117743FF-56F1-4780-843B-21386BD8C556', N'Documenti in visione'),
  ('11D0AF1A-CCD4-429E-911C-5750AC80E858', N'File da caricare'),
  ('134BEBBA-7215-45FA-A293-FABD53FAD72D', N'Categoria'),
  ('137BB78B-0922-4026-8CF7-8ABDC2081111', N'Altro utente'),
  ('14B0A7DA-A7A7-4F1D-BD65-D116B82F1153', N'Database'),
  ('14CA9C5F-E0A9-497C-8444-65F4EDEC0903', N'Associa File a Lotto'),
  ('16B7F81B-8A8A-4CC1-8F5E-A1D79020FAA7', N'Cancella file firmato'),
  ('16EE15CC-32A6-43E0-9D19-0C8B0D737A47', N'Strumenti'),
  ('194D4F4C-39DC-4760-A8A3-DEB42C6AA858', N'Account di Posta'),
  ('19813554-9537-4E42-AED8-B315E9E632CC', N'Anno creazione documento'),
  ('19CE5BD7-D02F-44AD-BFFF-1EEF30C22DF2', N'Barcode specifici'),
  ('1AE25505-1A14-4A31-B604-CDB4DAC5CD83', N'Diritti gruppo'),
  ('1BD18602-56AE-4E34-96D7-61C9EBF41E7F', N'Autenticazione'),
  ('1C3EEA20-C3F7-406E-A573-3E45F5FFB34A', N'Salva intera cartella'),
  ('1E5D6FC7-0A78-43FF-B329-5F097476A52E', N'Parametri'),
  ('1EFAA6F8-55DA-4C77-AB8C-25F0ED0C7B0C', N'Ordinamento 3'),
  ('2398F931-923C-45F4-8587-EEFC68850EF0', N'Controllo correttezza riga associazione'),
  ('24AACA03-E61E-4CF7-A3D7-AC00791EBEB7', N'Avvisi'),
  ('25F75D67-C6B4-4831-B264-1ACF26F4CA2A', N'Aggiorna Attributi da Notifiche FE passive'),
  ('26379ABF-1BF1-4DAD-88E5-8292ACEE269D', N'Gestione campi personalizzati'),
  ('26BB17C9-C48C-4025-8C1A-45B3023FE0D2', N'Zoom'),
  ('271CAD35-F2AE-4D7C-A360-967DACE956DF', N'Server Imap'),
  ('2721D458-3927-4100-B05E-67DA31290823', N'Utente'),
  ('27A55397-1D5E-4F75-9E7A-5BCE266CB55C', N'Info licenza'),
  ('2965AFDD-AAC4-46E7-AC2B-0210AC0E0228', N'Diritti ditta'),
  ('2A72FE7D-68DA-4DCC-BE24-51BB21068874', N'Tipo'),
  ('2B8DFBF3-F7C7-4F23-B079-AFEDD4975119', N'Archivia File'),
  ('2CAA6732-0C13-4630-AC77-0A4AF57E4112', N'Utente di destinazione'),
  ('2CADDF83-106B-4B16-B9DF-EFBEDC70EBEB', N'moduli utente'),
  ('2D167FD9-3756-45BC-B3E1-50A6E483C291', N'Associazione categorie - oggetti del gestionale'),
  ('2DBD2BD8-BB9A-4C70-9E98-DB2335A880D9', N'Aggiorna ric. attributi'),
  ('2FBA2BA9-C0E4-43A3-8264-E5467292CA7D', N'Retrieve the mailbox list form the remote server'),
  ('30FD4D64-1C4C-4006-B858-217DB7A96711', N'Aggiungi file a quelli presenti'),
  ('3171B988-6714-42AA-A415-FE5EAB0ABA6D', N'Abilita modifica protocollo'),
  ('320A68A0-72A9-4E50-A003-011DB17BB9B8', N'Barcode personalizzati'),
  ('32A077E6-BB8C-4B62-8226-62EC56DF59D0', N'Cartella degli allegati autonomi (file caricati senza Read ONly):'),
  ('33CD3B7A-546A-4E9C-91F4-EAF41F1EFEB6', N'Opzioni spezzamento'),
  ('3468E81F-808F-4346-B519-55929DA56688', N'Informazioni'),
  ('34AE90DB-EA9C-48FB-949C-141FE3757D8D', N'Opzioni archiviazione'),
  ('359C733A-D59E-4FDF-8B00-E82600F8CE74', N'documento protocollato'),
  ('35A53619-F94B-4367-8680-FBF77E9B939D', N'Protocollo connessione Imap'),
  ('36B21422-6144-43EC-99B8-836E73ED0B94', N'Cartella delle stampe massive (stampe massive):'),
  ('36D45EA4-7003-4378-8444-31281B7AA5EA', N'Visibilità utente'),
  ('385ECB59-3709-4EA5-8E7A-C29699439649', N'Selezionare una ditta'),
  ('389CD9ED-1051-49E7-B8F1-3E8441CD51AB', N'Documento associato ad un lotto'),
  ('3BC8812C-A0EC-40DE-A9DF-39EDD895510D', N'Aggiorna attributi da documento/i FE'),
  ('3BF9D2D4-9E64-457B-A602-F31DF05DCA83', N'Max num. giorni senza accedere'),
  ('3D9D40C5-CEBE-40C6-97F6-55A96499A62D', N'Impostazione log azioni'),
  ('3DA61385-3300-40C8-9DCB-302381134728', N'Associa a piu di una categoria'),
  ('3F7EDFD6-B25B-4512-AA8B-DB7A95342D4C', N'Attenzione il numero protocollo deve essere compreso tra 1 e n'),
  ('3F8E04DC-9B21-4F46-B685-7ED3B010C07C', N'Icona stato documento'),
  ('403B7F8D-8B19-43F8-8EE0-DFF2935727D9', N'Log'),
  ('405875DE-2ABE-40D2-8CC1-757B2C05ED29', N'Scarica file multipli da documento/i FE'),
  ('40C14456-6138-46FF-B982-D2996BAEBC64', N'Opzioni'),
  ('40EA7AAD-2374-4A09-B7E0-0E992911FB90', N'Annulla'),
  ('422FF48C-BC2F-4746-9B6F-C45A6F8FCD36', N'Sposta ordine campo selezionato'),
  ('458F6C9C-5DFB-4598-ABFE-827972CC41E7', N'Rinomina'),
  ('459D0473-8325-4670-B195-F2D1606CDCD4', N'Seleziona tutti'),
  ('45B52227-19E8-4FE7-94FD-2AC1523F5013', N'Categoria corrente'),
  ('48C50D0E-3889-49AC-948F-B5D58FA00504', N'Associazione campi categoria -  campi del gestionale'),
  ('48F05963-E4F5-4CBD-B649-A522429D4CCE', N'Attivazione modulo Privacy e GDPR'),
  ('4951AF0F-23BB-4E4E-B7B0-C0777FB63C04', N'Il campo {0} è obbligatorio'),
  ('496F826E-5723-48AB-8908-88F232F04A33', N'Annulla scaricamento'),
  ('4A7AD070-5F4A-43D9-9717-7E92AA57B1FE', N'Percorso cartelle Locali:'),
  ('4B4FD369-463B-4C4A-B002-22EBC37C5855', N'Server'),
  ('4C904C28-BA0C-42E5-8223-8FD79CAD7984', N'Opzioni generali'),
  ('4DF79646-BD1D-4269-BADD-8822B40C0350', N'Nome categoria'),
  ('4F0B1EB6-C594-4002-9661-BF62F9094765', N'Gestione campi tabella base'),
  ('4F6E010F-0FCA-4154-B5E1-A382BF0581E0', N'Aggiorna attributi da file system'),
  ('520F146D-1FD0-4462-A9B1-9C2004EDA406', N'Lotto:'),
  ('53CE65D6-E3BD-427F-98F3-1F2C4FD5C81C', N'Associazione categorie con tabelle del gestionale'),
  ('540CCEDD-FD3B-4A88-ABA6-79D6BFB15096', N'Annulla'),
  ('54C1E5C0-3AB7-4CB1-8ADD-C82CB68629F7', N'Riepilogo documenti'),
  ('54E25F35-0426-4F3F-B65C-A7C86B148FD8', N'Num. caratteri minimi password'),
  ('5771289A-6E7C-40FB-9362-BAE6F8C7B2C8', N'Barcode generici'),
  ('578198DD-2A5D-4724-8B9D-D4A9DB7EB1B7', N'Duplica'),
  ('57D7A87D-2DB5-4448-B04C-E3CB2AC5B464', N'Visualizza'),
  ('596E86FA-E472-45E1-9EB0-A0CE678ACE8D', N'Lingua'),
  ('59C1CD24-DB3B-483B-B9CA-915893235F6E', N'Salta pagine bianche'),
  ('5A33F9FA-9365-46A5-B194-B7179DF34B3E', N'Errori'),
  ('5AAF973C-775E-4596-8060-5A0E4A7C22CB', N'Indirizzo Posta Elettronica SDI'),
  ('5B03CF36-9075-40E2-8560-59CE0F815D3D', N'Duplica impostazioni oggetto corrente tra aziende'),
  ('5B7D4C48-B78A-4107-A0CE-762896815B6D', N'Mappatura barcode'),
  ('5E229ACC-964E-4A71-86BC-3E3BD5BA0C0A', N'Log'),
  ('608DB055-B341-47BA-BD4F-E09705986229', N'Mette in fascicolo tutti'),
  ('64434C1E-5453-47E4-9B36-6E800AB4C571', N'Deseleziona tutti'),
  ('64D95830-021B-41D6-8D1F-C915718A387C', N'Spezza File'),
  ('6A468838-D620-4929-AF79-1BD833B18D82', N'Filtra su stessa email'),
  ('6A898914-A9B6-4C86-B730-EC7A21EEEA8A', N'Numero protocollo'),
  ('6CE18043-7BC9-40C4-9CE8-3B736C137C5C', N'Ditta'),
  ('6D829A1A-E744-45B6-B097-B09FE1E6D234', N'Nuova password'),
  ('6DC49B77-17C1-4A98-B53A-DFB78A113E01', N'Sposta campo sovrastante(MAIUSC+INVIO)'),
  ('6E818A25-F84D-4CCC-A20F-BA8D30F8591D', N'Elimina File selezionati'),
  ('6F7B3F2B-9D2C-4619-9EC7-68ED57D110A7', N'Stato documento (Locked / Unlocked)'),
  ('70164DC9-290C-43FD-A4C4-DD79704F5034', N'Ditta'),
  ('707DD512-37F0-4574-94DD-830363DF497E', N'Server Mailbox'),
  ('71207B8C-FCFD-4CAA-AF93-D131615D2C04', N'Filtra su stessa email'),
  ('7156D7A9-6885-4653-A464-638EB0899EDD', N'OK'),
  ('720C8A66-FBDC-4F51-A401-FD408A615679', N'Sposta campo sottostante(INVIO)'),
  ('722A1F2D-9862-417A-9BE3-DCE292BB1F61', N'Ditta {0}'),
  ('73FFE574-A496-4094-A503-2E3402D9E77A', N'Blocco su riutilizzo ultime(n) password'),
  ('74924BEE-E639-41BE-AD4A-BA279CE90916', N'Cambio Ditta'),
  ('76AE592B-70F6-40A4-A901-E12E72BB6F9A', N'Cartella dei file indicizzati:'),
  ('7D5659D7-32CF-4D21-95B8-DF1E0DA61394', N'Accedi'),
  ('7DB4AE17-C3A8-4247-AD64-7B98D1909EA7', N'Giorni recupero e-mail'),
  ('7DDEAD47-7AD8-4682-8144-E6F231EEBABA', N'Numero di documenti complessivi attesi dallo spezza file (0=non fare il controllo)'),
  ('7E7CACDF-DEFE-484C-B4BE-44BCB37F1FCB', N'Impostazione crittografia'),
  ('7FE83523-613D-41B3-A2CA-9E5E0252CF0C', N'Verifica categoria'),
  ('80C02ADE-87A5-4007-95C3-645CE349D24C', N'Scarica ed edita con Autocad'),
  ('82F5057F-96D9-48C1-8C4D-7D53AA8B39B0', N'{0}: {1} documenti'),
  ('85228237-7D0E-4075-8116-A6018C9FBBD5', N'Visualizza indici pacchetto di distribuzione'),
  ('85F7A37F-6BB7-45FF-B2CF-CB590B7E55EA', N'Seleziona scrittura'),
  ('8611DCAF-0211-482A-AD87-D4E1CC0F466A', N'Cerca:'),
  ('86B1334A-444D-4C6F-931F-652A5D4AC6AE', N'Duplica associazione categorie oggetti'),
  ('8B519D80-CB63-4D88-B566-0D223829CE84', N'Modalità riconoscimento Barcode'),
  ('8C0D9FDD-7D42-4DAB-982C-B4C475939AC4', N'Diritti fascicolo'),
  ('8C2E036A-C48D-43CB-8BDA-F128271413EF', N'Versione {0}'),
  ('8C527473-9196-4261-B882-E19B3559A458', N'Categorie'),
  ('8D2D2D33-4CCD-46FA-97B0-EC5E5E176307', N'Decripto'),
  ('8F3BF6AA-F1BA-4A16-9370-B867D4D836D5', N'Filtra per tipo record'),
  ('8F529146-A1BB-477F-8722-258E527DFA66', N'Opzioni archiviazione se presente'),
  ('900E16CD-BA2E-4C54-9CC3-C78AD8E67774', N'Documenti in visione'),
  ('931A7D9D-E3C5-4443-8789-9B6EB57DEF41', N'Informazioni su {0}'),
  ('93F56076-C948-4EE2-8659-2B9AB25CE98D', N'Associazione categoria - protocollo'),
  ('942BFB4C-6FA6-4ADA-8E45-83C878765EB8', N'Numero protocollo intelligente'),
  ('98124DBE-B3DE-4209-8AAF-530139FE3578', N'General Data Protection Regulation (GDPR)'),
  ('9849E762-0B93-467A-802F-8547AA6D1613', N'Diritti'),
  ('986B383B-8E03-41B1-8F4F-11452E5CE8DF', N'Filtri'),
  ('9887EF2D-046E-4249-B003-80E4351EAC6E', N'Diritti categoria'),
  ('99225674-17A2-48A6-9EC8-8E21E75E410E', N'Nessuna archiviazione'),
  ('99C418A9-D95B-42B8-92EB-93490E2ABC7C', N'Archiviazione multipla in categorie'),
  ('9A784825-BF74-4E4C-B0ED-5E76E30CD7A1', N'Visualizza associazione a piu di una categoria'),
  ('9C140D74-D719-4A3E-A67D-26DDD7EBC7DE', N'Cartella di lavoro (cartella di appoggio che il sistema utilizzerà per effettuare l''elaborazione)'),
  ('9E2BA09E-03B4-4EC4-B81E-F97DC080E1A7', N'Tipo Protocollo'),
  ('9E63C55A-C7F0-4336-AF05-E87D5D80600C', N'Revisioni automatiche'),
  ('9EE4A77E-F3F7-4686-AD6A-C98490C70F75', N'Aggiorna attributi da documento/i FE'),
  ('9F3844C1-902C-4263-A112-EE2F3893C99A', N'Sposta il modulo su altro utente'),
  ('A19618DD-6D83-4BB3-BFB6-B0B1334B2A4C', N'Gestione messaggi in lingua'),
  ('A2930895-364E-49EC-A756-FDC9AA813735', N'Serie Protocollo'),
  ('A3FF4597-5BD4-4798-9742-8D95FE4577B7', N'Soggetti emittenti'),
  ('A47EC504-29C7-49EA-A8E8-25B955301F3C', N'Scarta se nome file esistente'),
  ('A5641F1E-25E9-4203-A066-AE042D034A62', N'Imposta le cartelle come default per l''utente'),
  ('A5A535D2-1CDA-4C06-A1D8-19EA34706597', N'Tutti'),
  ('A5DB1C2E-B91C-4E61-8736-6086708BDF65', N'Ripristina valori'),
  ('A6CD849F-7072-4C95-920A-972F504B60C7', N'Mette in fascicolo'),
  ('AA784DAE-7F32-4B3A-8A58-7A0D260F0C88', N'Permessi gruppo su attività'),
  ('AC88795B-2D53-471E-B353-B64B3834634F', N'Percorso principale contenente le cartelle utilizzate dal programma per elaborare i documenti'),
  ('ACD38EB9-4692-4AC8-BD00-B019C709D29E', N'Regola nome file'),
  ('AE355DEE-9DC0-4E8E-89A8-ED315FFE99D8', N'Record Visibili'),
  ('AE4724FF-BBC8-4960-BB98-6A053C7B40C5', N'Imposta le cartelle come default per l''utente e la ditta corrente (param. pers.)'),
  ('B01EE526-BABB-4652-93B4-D44CE24647CD', N'Deseleziona copia File'),
  ('B05693A9-67F6-46B3-9AF1-8B4690059C2C', N'Porta Imap'),
  ('B0D88A1B-DA19-4FF3-91B2-2CE7FD5C3313', N'Disabilita Filtri'),
  ('B1D7A07B-8435-40CA-AD40-114A79CFC1C7', N'Inserisci nuovo documento'),
  ('B1F33ACE-636C-4E7E-A569-057F89EB39C6', N'Firma documento'),
  ('B226C1E5-DCC4-49AF-AE7D-AB44BF78E498', N'Crea pacchetto di distribuzione'),
  ('B4020212-AA25-4185-B196-AEB0FD62E555', N'Deseleziona lettura'),
  ('B5166C55-D295-455F-9512-CEF85C82C51B', N'Elaborazione terminata'),
  ('B59BC3A1-D624-4AA8-8631-C0B71B99BC6D', N'Diritti ditta'),
  ('B59D62D4-4072-43DC-8601-23D0EF75693E', N'Aggiorna dati categoria con dati gestionale'),
  ('B74CEC57-0F1E-4632-8234-9D6238722BBF', N'Ditta {0}'),
  ('B859FD71-865E-4834-BC73-F33FD6BACB31', N'documento con numero di protocollo intelligente'),
  ('BA994250-D141-4FE4-8504-A22C5AAA366F', N'Riepilogo dati compilati sul documento'),
  ('BB86C363-1202-4082-8028-3504CD1103C7', N'Cartella input (cartella in cui devono risiedere i file da analizzare)'),
  ('BC4A2E83-1E82-4913-AE8A-53228C453B9E', N'Diritti tabella di base'),
  ('BD515E74-3644-43D2-9C23-4B1B691C73E4', N'Gruppo'),
  ('BDD13363-2FF7-4830-A766-82A81A0204AD', N'Cripto'),
  ('BFE098CB-BDFC-47AD-9A55-8BEA912FA24B', N'Oggetto Business'),
  ('C0C4D576-0412-4B15-BA1D-06D9BE7240BA', N'Annulla'),
  ('C10BF279-AE95-4E59-A8A8-F45E255E3C95', N'Impostazioni'),
  ('C5DFE2EE-B53A-4043-9FF3-F18E52308635', N'Cartella degli Aggiornamenti:'),
  ('C774BBD3-B40E-4235-8902-6907B0C18DA4', N'Impostazioni'),
  ('C8809AEB-B3FA-4337-9306-0C8EDBC950BE', N'Elaborazione annullata'),
  ('C895068D-1E63-437C-BC30-412CA47F15FE', N'Utente'),
  ('C8A92B73-80BF-47C2-9D1F-17FA88DE1BD2', N'Visualizzatore documenti'),
  ('C9454AC5-EC4B-482E-BA82-CFC257D71F18', N'Ricarica la cartella dopo aver modificato il contenuto esternamente'),
  ('CBAFE026-7179-4433-8AF2-E881483DD48C', N'Duplica DatiPEC'),
  ('CC8342A3-8A79-43F1-ABC1-862FD7DACCC9', N'Duplica categoria'),
  ('CCA9E90B-34CC-4FEB-A2AB-79E9EBAB263A', N'Num. Documenti per ogni lotto'),
  ('CF0BAADD-60EF-438F-A94C-00B8D76C531D', N'Creazione Database'),
  ('CF3F9749-7E32-477C-9709-E0769A7B8C9D', N'Ordinamento 1'),
  ('D2B74AD3-58D4-40F2-B20A-29759957F070', N'Abilita Filtri'),
  ('D2F0A68B-CFC9-474C-A77A-1114D78A952A', N'Apre la cartella'),
  ('D4F62311-258F-4C4A-9010-A7051ACDFA35', N'Elaborazione terminata con errori'),
  ('D56023FA-0B61-4452-B8BB-66DE6FD5FB6D', N'Aggiornamento attributi in corso'),
  ('D6055DB9-3E95-4A73-8AE3-DE8540CBD150', N'Diritti lotti'),
  ('D61CC592-871F-4C88-B404-91256527ECA3', N'Path file mappatura'),
  ('D68C1309-1B8B-47D9-81DA-A9EF6B582447', N'Deseleziona scrittura'),
  ('DD774676-2E7E-44FE-833F-1DD72BC72AA8', N'Scarica allegati'),
  ('DEB7BD45-0790-4EDC-B8F0-BF060B0C01E3', N'Serie'),
  ('DEFA9281-B8BB-4F20-9FA3-87454872034D', N'Azienda Business'),
  ('DF905469-7BED-4531-9947-803EFC5FACCF', N'In lotto'),
  ('E121ED99-A89F-4AE4-A046-B0D03C4F30E5', N'Documenti in visione'),
  ('E2CA755C-43F1-4CF9-9E7C-51861F605908', N'Seleziona copia File'),
  ('E2F1DCB5-8F84-4E72-836A-DE0325B03217', N'Controllo correttezza tutte le associazioni'),
  ('E3508397-385D-4C07-B8BE-4372B4338BAB', N'Password'),
  ('E47CCACB-BEB8-4699-9BD4-2C26C056CC4D', N'Path sorgenti'),
  ('E4BF3E0A-6285-4A68-8BD2-881BE2D2AD95', N'Nessun documento'),
  ('E511729A-B915-4675-84BE-BC0185F6FBEE', N'Password'),
  ('E55D8CA0-686C-484E-939F-A0CB9AD7E7A2', N'Mantieni files importati'),
  ('E564005B-F0C4-48A4-94CD-748AD14A63E8', N'Scarica file originale'),
  ('E59F6452-12F3-4E0B-9D1B-236200CDE71F', N'Aggiorna'),
  ('E5E5EF5D-BB5D-4B81-AE63-D982689E129A', N'Duplica impostazioni di tutti gli oggetti tra aziende'),
  ('E63053D3-EB26-4384-904B-543B918938E6', N'Archiviazione File Con Barcode'),
  ('E6FE094C-99F1-4B96-A96D-6DB48517891E', N'Salva'),
  ('E734AFB5-B1F1-4A9E-8CF1-E11406A0FF4F', N'Blocca'),
  ('E783E986-CAA0-4431-9068-CF2F2B8346EC', N'Spezza lotto'),
  ('E9463917-73B1-4046-8D7E-8F6861AC52AA', N'Sostituisci il file esistente'),
  ('EAEDD651-1125-4728-AA26-50933DE0E93B', N'Accedi con le tue credenziali'),
  ('EBBA8862-5D8F-4ACE-8E6B-0BDA7F5FA7AE', N'Seleziona lettura'),
  ('EBC67650-0102-4C29-A659-7D72787A2346', N'Rimuovi File'),
  ('ED5B9E30-A608-4504-9C6F-E00181ABA974', N'Aggiorna attributi'),
  ('EE3A9BE1-923A-4C2C-8CF4-C6A4092B176C', N'Giorni scadenza password'),
  ('EFC28249-BB60-4AD4-A1D3-3A1441B58EA0', N'Carica documento da Autocad'),
  ('F10DABF6-5191-4DEA-BB2C-13598600B1ED', N'Toglie da fascicolo'),
  ('F238EE00-FB01-469E-9A9C-75CEFE665C38', N'Ordinamento 2'),
  ('F2BC0CA1-B29A-4FF3-AA4B-95B3188C73AC', N'Conferma password'),
  ('F5DEC66C-9F5C-4F2D-8C31-479060059805', N'Chiudi'),
  ('F74340A9-ABD0-4D03-B3AF-0DF8622DB2BF', N'Password'),
  ('F76FEE19-5057-4B72-86A8-BA44F7FC51C0', N'Ditta'),
  ('F7EB4FD0-6CD4-48E5-85F3-CBEC10E95325', N'Username'),
  ('F8ADE152-9B16-4FA5-90DA-023B40E58C38', N'Attivazione criteri sicurezza avanzati su password'),
  ('F98AC367-8741-4B80-A221-D50398ED3307', N'Associazione gruppo agli utenti di sistema'),
  ('FAE1DBA3-08C8-45B8-8FAC-FB2BD3D1C960', N'Invia e-mail di notifica in caso di errori/anomalie rilevati durante l’acquisizione'),
  ('FE3C2844-59AB-49D2-ABEC-74FAEA004AB8', N'Elabora')
GO
-- The other windows' screen texts, as the designer text of the control that receives them or the comment beside their
-- GetMsg call gives them; codes with neither are not seeded.
INSERT INTO [dbo].[FW_Messaggi] ([IdMessaggio], [Testo]) VALUES
  ('00115CF3-C874-4247-99D1-7755ECC395F1', N'Stato'),
  ('001C1106-10D4-4A4D-9632-06EC138D88DB', N'ATTENZIONE! Impossibile continuare'),
  ('00243AD8-336D-4D61-B3D0-576F603C1025', N'Conf. Fatture Elettroniche Emesse'),
  ('00C2C7AB-8D5A-4A82-8078-D53438217D00', N'Documenti selezionati'),
  ('00CEB288-D0E6-48C7-A5BE-5FB7D7F18AE4', N'Import utenti'),
  ('00E57B83-0F1B-4C04-9F1E-19E5C58DFF60', N'Gestione utenti'),
  ('01A37A10-EC6E-4F5D-B611-49C9E0CF100A', N'Attiva'),
  ('02047FAA-A0CE-4661-A456-D4DE73697661', N'Regola nome file'),
  ('021489B2-4A36-483D-8949-C79777FF08B1', N'Aggiorna stato documento Fenberia'),
  ('0332AA4F-8F38-4559-BBE3-40D0DCD9A1AA', N'Salva in automatico'),
  ('0357AABA-A1C3-4C42-AB40-F0039DF7ABD6', N'Chiusura del lotto'),
  ('0361DBEE-3C89-4559-A95F-660EB4E5DEE3', N'Username'),
  ('03CC36E3-6740-48E6-A207-A1C59D402268', N'Elimina riga'),
  ('044B2070-B738-4D22-98C0-912AD0F4AF54', N'Inserire dopo pagina'),
  ('04E67A37-3BFB-4AF3-A4AF-0DA2FD869FBF', N'Prima pagina'),
  ('0530DF90-17E8-4C73-83CF-EA2AEBEBC070', N'Aggiornamenti'),
  ('054E3043-E412-4767-B8AF-08A1FF77B163', N'Cartelle Barcode'),
  ('057D2C7F-6E69-4ECA-B2C6-C7A276C1B48B', N'Queue'),
  ('059C8DD1-3366-46B5-9517-9B7E841A5053', N'Visualizza solo documenti firmati'),
  ('065DCD1B-9472-49CE-92E4-CC1C30BABC4A', N'e tutti gli utenti che utilizzano il programma devono avere i diritti di lettura e scrittura su tale cartella'),
  ('067D5244-015D-4AB0-9CB8-549758273C42', N'Categoria:'),
  ('0700186E-C963-4BE7-ADED-0B9EFD49C621', N'Gruppo utenti'),
  ('07152EA5-638E-4920-BCC9-CAFFA73D60C2', N'Elenco Task'),
  ('0768FD73-17C4-4F01-ADDA-A21379D0748A', N'Aggiorna stato documento Arancia'),
  ('079FE726-2CB5-4ED1-9FED-9F21A72D9B43', N'Ditta Business'),
  ('07D02D27-EE9D-402D-82D1-4952F008AAEB', N'Nome file originale'),
  ('07F6F66A-7CF0-4A67-AA18-F4C7992B3F8A', N'Blocca modifica storico'),
  ('0857E90B-22EF-4D86-9B0A-6DD035490C68', N'Sincronizza notifiche'),
  ('08648257-9F11-418B-9FAE-D211864C03EC', N'Generali'),
  ('08B11B95-4781-4AA8-8B51-8EDF2F5BD481', N'Valida import xml'),
  ('08C6AEF8-8FFB-4D0D-9A3A-B5EF169CAC5A', N'Tipologie documento'),
  ('0997C0E1-B20B-4A78-BBF9-0AF78728CD9B', N'TWAIN 2.0 compatibile'),
  ('09EC9D8E-5B77-4E5E-914A-4638EF00F688', N'Lotti'),
  ('0A1735BF-4A83-4C71-B01C-9562DEF64D73', N'Notifica inserimento documento'),
  ('0A2C4606-6B43-4BA7-B9DE-2F890C1ADD9A', N'Cancella doc. con versioni'),
  ('0A582FA0-5B57-4FFD-AAFB-2E8D9456CAF3', N'Categorie'),
  ('0ABED5EE-981D-40C4-AF5F-2BE95ECCD702', N'Documenti in visione'),
  ('0AEDD5D2-3982-45B4-8495-A67C100E6B48', N'Salva su disco'),
  ('0BA254E4-A3C6-46CF-BFD9-5EB17E20FF55', N'Disattiva'),
  ('0BB83A4F-F537-4B93-A5D0-CFB146B14967', N'Cartella di lavoro (cartella di appoggio che il sistema utilizzerà per effettuare l''elaborazione)'),
  ('0C600D33-D585-4CB4-96F1-E1D4941ED5E2', N'Doc. Tipo'),
  ('0C615902-41EA-4CF0-B2A6-E58CC5BCCF93', N'Apri file Excel'),
  ('0C8F22F3-E245-4B0D-B4C6-0678D8FFD839', N'Cambio ditta'),
  ('0CCF67FF-D4E5-4F06-A675-99E5696CD55D', N'Data apertura'),
  ('0D4014E0-CDF8-4014-A44F-4FDD4A4603E4', N'Diritti categoria'),
  ('0D85CDE4-E56E-471A-988F-B035F05F5E06', N'Campo doc Tipo'),
  ('0D97DC37-165B-4DC3-A886-0800EF61B594', N'Data creazione'),
  ('0DEF60C8-F0A0-4B02-9B52-BD7462F20C48', N'Batch: cancella storico '),
  ('0F0C1A6B-A6A8-43CC-B3C0-47F0C99089CF', N'Gestione modelli workflow'),
  ('0F485EA4-7A61-4B37-A6E3-CC36ED480D3A', N'Parametri'),
  ('0F726EAD-1050-40FB-AF8F-A6A6C71068B1', N'Integrazioni'),
  ('1000A926-21FA-4EFB-BF0F-A61FE66D42B2', N'Aggiornamento Business'),
  ('102201BD-8602-46F5-881C-486DE51ACE72', N'Abilita Check-In / Check-Out documenti'),
  ('1098EAFF-BE59-41B0-BBAF-85F43AB2F9E4', N'Seleziona nuovo flusso'),
  ('10A2980F-FB94-4A8E-9957-591677354F44', N'Task'),
  ('117208C0-E136-4BCC-B21A-E9950AE8EF4A', N'Documenti recenti'),
  ('117D5539-FA61-41AA-861D-A3720C1A6A62', N'Scarica setup della versione corrente (Master) '),
  ('12207F74-25C2-4BF9-ACE9-25F4C75CEB5E', N'Visualizza allegati fatture elettroniche passive'),
  ('12B4665C-9A74-4C5C-AFDF-3B552578521D', N'Completo'),
  ('138946F9-B5A6-4E75-9365-EF67CAAA7F5F', N'Categoria Fatture Elettroniche Passive'),
  ('13E16ABF-A9A6-4637-9062-1B040E73E88B', N'Opzioni generali'),
  ('142E5BCA-341B-4837-AEED-E7D70B075BFC', N'Alimenta'),
  ('1457B1AC-5812-404A-9C16-A655FCB9FCD9', N'Intervallo di scansione'),
  ('14640629-1195-43DE-B9E1-7C308E4A2B4A', N'Abilita sicurezza estesa'),
  ('14720B01-C9E1-415F-95D0-1D1FE25C53EA', N'Ditta'),
  ('14D47126-6395-4C06-A4B5-B0F40B18C03E', N'Documenti visualizzati'),
  ('14E8250B-7867-4E96-B792-5ABE74FF8994', N'Cartella Files Modificati'),
  ('14F50864-C611-4EA1-A9CC-B6263DB2F79C', N'Seleziona tutti'),
  ('17514454-ADA9-4D34-92B8-574481078E7C', N'Campi personalizzati'),
  ('179EA983-CA8C-4368-8348-776B15901E88', N'''NumCampo'' Anno Protocollo'),
  ('18163574-A770-4000-A685-BB7EF71F68AB', N'Percentuale di tolleranza pagine bianche '),
  ('184E48F0-8F30-4E69-A88B-ACDC751507F5', N'Oggetto Business'),
  ('18BA23A2-EBE3-409A-BBCA-B5FE85DAE018', N'Cartella Files Estratti'),
  ('18F67AEA-1DCB-45BA-B0F9-B2F226F36F4B', N'Cambia gruppo'),
  ('18F79FB2-8252-4C02-B2CA-21F544C01164', N'Ricerca estesa'),
  ('1998B9FA-66F9-4B83-B4C3-9BEBBA714CAE', N'Abilita respinta task'),
  ('19A5EC42-FCD9-4643-856B-B276142AB500', N'Link differito'),
  ('19BD2356-9D0B-4D06-93AB-E6301B6AEEF9', N'Barcode'),
  ('1A55ACB3-9121-449F-8E66-1AB2046E2269', N'Descrizione'),
  ('1A5C2BEC-8C48-4C58-ACA0-DAA84A7F5A66', N'Parametri generali'),
  ('1AE60759-C6EF-476C-B415-56B665759F8C', N'Archiviazione sostitutiva'),
  ('1AF4DF5E-B384-4F7E-9E28-B2C537AC6EFA', N'Stampa'),
  ('1B69607D-7741-4ECD-BD11-B997E9FA7384', N'Piattaforma'),
  ('1B9E1BC3-97C3-4241-8B37-5F2CC7D77F7C', N'Work Flow'),
  ('1BA6EB95-74DB-439A-9744-299A0A65E2F6', N'Utente master'),
  ('1CC22D44-869A-47EE-B65C-B3FFA99C7AE0', N'GG. Stima'),
  ('1D082C06-4DBD-4E73-99F8-D3C7688F0E92', N'Visualizza solo documenti non firmati'),
  ('1D1F4137-79F4-4787-B266-9773997FB034', N'Modulo sicurezza estesa'),
  ('1D4B5036-2509-450B-93E1-9C7579D27981', N'Tipi file gestiti'),
  ('1DB6E61D-C96C-4214-986E-CFE788E5AA54', N'Test della connessione'),
  ('1DC926FA-6A4A-4A62-BA0C-6B08DE903674', N'Diritti fascicolo (gruppi associate a ditta)'),
  ('1F624AD1-D5E1-40BE-B462-788E2632E343', N'Categoria Notifiche Fatt. Eletr. Passive'),
  ('1F77C6BE-85FF-4604-9A71-87FB51A982C9', N'Doc. Cliente Rag. Soc.'),
  ('1FD6ED7C-E2F7-4287-B476-B4D310A2D1B8', N'Codice '),
  ('20AB936E-294D-40D2-8F65-D80A1DD76CE7', N'Classi di raggruppamento'),
  ('20EA4383-A07B-4113-8927-BCE9302A1AE7', N'Filtro automatico in maschera filtri ricerca di categoria'),
  ('21354AB3-C117-437F-8DED-1E3E4A6FDA75', N'Fascicolo'),
  ('21C752E0-07FB-4161-9C55-E848DBC439D8', N'Firma tutte le Fatture Elettroniche Emesse'),
  ('21DCE93A-368A-45B2-946F-ABB26171F829', N'Mappatura'),
  ('22628135-B554-45A7-AD8F-1B22D883B62B', N'E-mail'),
  ('22743566-398C-4906-ACAD-99B221A50520', N'Operazioni su notifiche'),
  ('2276EB5F-74B7-443F-957C-34EF6EFA5686', N'Elimina mappatura'),
  ('22A7E513-94C8-4560-97D8-53C09D88F040', N'Attiva'),
  ('22C020CD-2F9D-4959-A065-CD1DEDD85114', N'Acquisisci'),
  ('22CD9AB1-084F-43C9-990C-9BC1B27DD53F', N'Impostazioni scanner'),
  ('22DEBE10-6424-45ED-BF14-5E1F9C7133DF', N'Ingresso'),
  ('2306AC43-BDCA-4627-8EA6-C057C9E752F1', N'Protocollo'),
  ('2367036F-A8B2-4D55-BB70-1F404501269A', N'Elimina utente'),
  ('23734E56-A0A0-44B1-A978-2E90DAC47D29', N'Note 2'),
  ('2380D189-708C-45CF-AB16-E0A2681358DD', N'ATTENZIONE: Per selezionare più categorie utilizzare il tasto Ctrl'),
  ('238F3379-139A-4F86-8CCF-2B2791D855D5', N'Categoria Allegati '),
  ('239C5D10-3E74-46A2-BB9C-F519B84FF5B9', N'Ditta Business'),
  ('23B9BDAF-C577-428F-B92D-817EAD5CFFF9', N'Cambio ditta'),
  ('242116E0-F6C0-4EC0-96C5-331D2E7BF623', N'Alimentazione tabelle di base'),
  ('24512122-6C06-4AB2-B40A-F7049D48A5DF', N'Personalizzati'),
  ('24BCBD24-90A2-4F25-97C9-90144AB2C2DD', N'Parametri FE Gateway'),
  ('25330D62-20BB-418B-A66F-3AB16AB720F8', N'Spezza il lotto'),
  ('256700BC-F8FD-4DE1-9787-29D688AAD76B', N'Prepara masterizzazione'),
  ('256CB33F-C7EC-4CB4-9A4B-2E4DD9787D91', N'Esporta PdV in formato zip'),
  ('25BB46DA-1AEE-41FA-9FF7-0C750E6C9A45', N'Campi'),
  ('25C0C5BD-0049-4D75-A947-E6FCF7772BA0', N'Task di chiusura'),
  ('2635E1F8-F8FE-44BA-9937-7ACF245E08E8', N'Completo'),
  ('268E8358-97A4-41F7-AA05-6FFC9A04B3B7', N'Diritti categoria (gruppi associate a ditta)'),
  ('269C3087-3891-4F02-8E8E-495E54392529', N'Stato'),
  ('26AF577C-31BD-43F9-9A74-8A7C10FCBC18', N'Cartella sorgente'),
  ('26B37104-8396-4A8A-BC46-5F3678593A73', N'Cartella Files Scollegati'),
  ('26EBF769-534E-4DA8-9B30-F8617413DE20', N'Messaggio compressione file non avvenuta'),
  ('2703D71A-177A-47A1-8A1E-1BBA39D6B674', N'archiviazione automatica'),
  ('282C9D00-4E4A-40DB-83D3-3E19C5EC704A', N'Sposta notifiche in cartella:'),
  ('2847A8B8-AEAB-4A35-B61A-FF4F871BF484', N'Associazione moduli licenza per utente'),
  ('293085EA-E55B-473A-8778-AF9CC2A7C8E7', N'Numero massimo pagine di un singolo file (0=non controllare)'),
  ('2946C57B-092E-4EE8-8D66-EBA96EDBC773', N'Riferimento 1'),
  ('2948E357-8522-45B9-AD06-06DAEE58B460', N'Abilita il log'),
  ('295705B9-3AC2-415A-A139-3A405AE70054', N'Cambio password'),
  ('29C18FAF-CD19-4435-BC8F-929CB1818B08', N'Reports'),
  ('2AC4E3FF-7BDD-48D7-90CF-08B70A4356FC', N'Includi il file firmato'),
  ('2AFFBCCD-91C1-475D-86C6-241A7A5BDB78', N'Integrazioni disponibili'),
  ('2B501A1B-745D-43DB-BDEE-358607B84CEF', N'Indicizzazione'),
  ('2B54481D-62AF-4C70-97EC-D0AF8B4EBE7A', N'Copia impostazioni da altro utente'),
  ('2B69621B-4226-41A2-863A-F59AAA4D516C', N'Gestione ditte'),
  ('2B7AAB17-EE8B-4D1E-AA6E-AC5064D8CE9A', N'Test Connessione'),
  ('2BA5B6B3-BD96-43E4-8918-EF6EDE8FFD5E', N'Flusso'),
  ('2BD9A9D7-C386-4096-8F6F-E870F200B50C', N'Invia file(s) .zip coma allegati e-mail al termine dell''elaborazione'),
  ('2C2BAFF0-FC72-4B19-8681-CFF35C6FA0A1', N'Invia i documenti a Doceasy'),
  ('2CAE9115-E109-4D7A-829A-2A9C024F7B4C', N'Invia i documenti ad Arancia'),
  ('2CB31A5D-8C4D-4C89-8A0E-85F28A179CA9', N'Chiedi se applicare marcatura temporale al file al momento della firma digitale'),
  ('2D40F725-76FE-44CF-81FF-ED26B7173FDB', N'Blocca fasc. Chiuso'),
  ('2D6BE5B2-98CF-4D83-AF10-D3199D8A513A', N'Diritti tabella base - Ditta'),
  ('2D79DCC5-3F85-49AF-9B7D-55B0EFBB7A45', N'Nome mappatura'),
  ('2DADCAF4-21B5-43D1-9630-745B5059E72F', N'Oggetti / categorie'),
  ('2E06AC47-2EB2-43E6-AA72-51893A3533F2', N'Configurazione e-mail PEC'),
  ('2E21CA1A-0FF3-448B-896C-285A0479649D', N'che utilizzano il programma devono avere diritti di lettura su tale cartella'),
  ('2E74F200-0FDB-455B-AF5F-C0B3026E0A58', N'Associa ditta impronta informatica'),
  ('2E81003A-E390-45CB-9189-E7C1400A3A87', N'Codice'),
  ('2EFE3ACE-A7C8-4293-A6C4-909BCF47CF2A', N'da configurare'),
  ('2F1E6B0B-B08B-4576-9143-0FA9F5F1B28D', N'Avvia'),
  ('2F3EE152-EC8D-45AE-A4AE-33A13B92169A', N'Seleziona i file'),
  ('2F77C85A-E7DA-4A09-BFFB-4DD9A5E97EB8', N'Azienda Business'),
  ('2FB3BD5C-07B3-4080-8B7B-381D99814204', N'Visualizza documenti che non sono collegati a lotti'),
  ('3062EA47-7AB6-4D16-8A0A-3FA356C86387', N'Seleziona'),
  ('30C6842B-FE24-4492-A6E6-356E5447F71A', N'Configurazione nuova ditta'),
  ('31A0BAEE-95D8-4140-A2A8-039BF362624E', N'Visualizza Documenti '),
  ('31E5DCBD-49EE-4F7E-8442-5EA4A57F1949', N'Avvia il servizio'),
  ('3205E3C2-3FD7-4287-92B2-E2B5148EDFD2', N'Workflow'),
  ('334A53EA-1C80-4BE8-8494-DD11D5300E64', N'Gruppo'),
  ('3367C893-F502-44C8-9849-9F38BE439988', N'Note'),
  ('338F8554-4A5A-4F02-ABB1-9C041D0F6479', N'GG. Scost. 2'),
  ('33F65A81-810D-4393-99A2-50FCFFBDD2D1', N'E-mail mittente'),
  ('340F738A-1B77-45BF-9EBE-37265B752F58', N'Visualizza log'),
  ('3464A226-50B3-411D-83DD-DB36F85E84DE', N'Note'),
  ('3545E4FE-D07F-49E1-B2D4-E17DB8F68C9C', N'Cambio ditta impronta informatica'),
  ('35ED2DD4-51E7-46F3-AD1F-C0D712C8677F', N'Test invio'),
  ('36199219-3ECC-4128-B71C-BACED4824237', N'Timeout'),
  ('361A5381-2B2A-40D4-8ABD-A4870D87A99E', N'Importa personalizzate'),
  ('369478A3-AFA7-45CC-BD7F-1EF2401566C5', N'Permessi per la ditta: {0}'),
  ('37081B24-C3D7-4D82-84F8-9E375020AF2C', N'Importa'),
  ('371A1FBF-C142-44C0-BACB-A72395634F68', N'Categoria RdV'),
  ('3833D15F-9772-46DF-B538-EF92CE7DC5AB', N'Note'),
  ('383BE613-C410-4BE8-B7C7-5F6728E28B0F', N'Codice descrittivo'),
  ('3882C790-DFDE-4D9A-B5E9-CFD44AD8F358', N'Tipo'),
  ('38CEBFA2-7A35-4882-92F1-8946B64493AB', N'Diritti tabelle di base'),
  ('38EBA582-BBE3-430C-91EC-A5FC95412A17', N'Provider Fatture Elettroniche'),
  ('39AE9BFE-163B-450A-8767-B36D2C81D52A', N'Imposta cartelle lavoro utenti'),
  ('39AF99CC-8A49-4197-B751-91B653483CE2', N'Sposta il modulo'),
  ('39B3DFD1-F35C-4D6E-8A9D-93E9A9C18720', N'Descrizione'),
  ('39EE2BD7-F75A-4AF0-B181-B9981B35ED62', N'Pagina'),
  ('3A0780FD-58E0-4FF0-AC6B-7DF946C930BF', N'Organizzazione'),
  ('3A5885AE-AF5E-42B8-8489-82FC176C0EFC', N'Mappatura tipi documento'),
  ('3B2F7ADA-D743-41DF-85A9-98C13FA6CC41', N'Categorie lotti'),
  ('3B4D1934-CD17-4E49-8F9B-096F84FD1DE6', N'Aggiorna gruppo con valori del flusso'),
  ('3C8838ED-F379-48A9-BF01-9B3E741DF347', N'Visibilità utenti gruppi su categoria ()'),
  ('3C8F990B-80A0-4A78-8E76-42086FBD59E0', N'IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE'),
  ('3CC88528-1770-4B33-B23B-48C0E03803F2', N'Gruppo di destinazione'),
  ('3D350811-131B-4CBA-B736-5B334C49B62A', N'Categoria per archiviazione di barcode generici'),
  ('3D66C617-3A35-4939-9D30-B8BB450310E7', N'Seleziona gruppo destinazione'),
  ('3E0BC665-9EA1-43F9-8CAF-3311F334016A', N'Descr. Attività'),
  ('3E457E18-8AE8-43D2-AC12-297F98A5B268', N'Id Sdi'),
  ('3E68B798-A15A-4B00-B166-5DF4CFD398EF', N'Password'),
  ('3E8A1A1D-9D90-432B-BDC2-808917774082', N'Barcode da verificare'),
  ('3EA00293-6F29-4506-A1E9-AD3053457CB2', N'Diritti fascicolo - Gruppo'),
  ('3F4BDA0D-8A54-45DF-B098-91BE88A240C2', N'Server mail'),
  ('3F4FD827-F845-493E-BF37-FBC171FBC54E', N'Attributi documento'),
  ('3F9C217F-D82C-4F12-930E-8A0708DCD3EB', N'Descrizione categoria'),
  ('3FA52E20-0628-4F67-8727-2F1BF6246A17', N'Diritti tabella di base (gruppi associate a ditta)'),
  ('3FE6B84D-2DAA-4892-8162-2DD74E32471B', N'Marche temporali'),
  ('4040562C-5E83-4EE8-8289-0F9475420D29', N'SALVA NUOVA ED ESCI'),
  ('40A80F00-378F-40E7-99BC-29BAD85F51CE', N'Associa ditta impronta informatica su ditta {0}'),
  ('40B92695-D88C-4CC8-AA01-ACB8833C36CF', N'Conf. Fatture Elettroniche Ricevute'),
  ('41658659-C7F6-4269-99EF-BF0D25461F53', N'Classe raggruppamento'),
  ('4179E7D0-038A-4CAA-BD2B-FCAF7AFE379C', N'Categoria'),
  ('41CDE476-96D1-4CFF-B15A-410EB1BEED2B', N'Modelli'),
  ('41D80418-DBDF-44C5-AEF9-AFACD528F94F', N'Intervallo secondi ritardo invio Fatture (0=disabilitato)'),
  ('42632639-1427-491D-A95F-7223E6A8E3DE', N'Destinatario'),
  ('4287FC91-8F98-4391-ABDB-6800321D5BC2', N'Tipo documento'),
  ('42A28FAD-8223-479E-B93A-1C1070C1F11B', N'Recupera il nome file originale delle Notifiche Sdi'),
  ('42AA7990-DDDE-4D76-B18F-2126E6DDF9B5', N'Parametri'),
  ('430848B6-823E-4050-AE05-3494A8293A05', N'Voce di menu Business fatturazione elettronica'),
  ('4336ED7A-2010-41AF-9C3C-CFCDD52B4724', N'NoDependencies'),
  ('43538317-7BB9-44F1-BB4A-224A311FE2B5', N'Pacchetto di Archiviazione (PdA)'),
  ('43675630-5B69-4DDD-8EAC-682D4A37C0B5', N'Associazione ditte del gestionale - Business File'),
  ('4372773E-3EFC-43FA-93D2-B25B2F8FF9E8', N'Obbliga note utente'),
  ('4406BFCD-B0B8-4179-BF26-E8D2DBFD3899', N'Dettaglio campi visibili'),
  ('442CB19A-C59D-4ABC-AA6E-7A6CADC5E185', N'Importa utenti Active Directory'),
  ('444AE8D9-5BB1-43A6-8B9E-85B24E537D83', N'Classe '),
  ('453E94EE-46C8-4C75-A579-5A66C3BDCBB1', N'Tabella di base'),
  ('456821C1-CA0B-4EFE-8D8D-A5E8D5F3FBD5', N'Periferica di acquisizione'),
  ('4591B9FA-98EC-4CBD-9826-005234D253E8', N'Elabora Fatture Ricevute Mancanti'),
  ('45CF4B4A-9947-4D65-924B-283BCB7935B7', N'Conversione E-mail in .pdf (Outlook Add-in)'),
  ('45FC1F22-FF78-4FCA-BD53-BB392FD8E675', N'Categoria'),
  ('461617BD-5AA5-49AC-BF36-7038AC28F4D6', N'Elenco Task'),
  ('46260478-E850-4E5E-B659-16FF48AD4524', N'Percorso cartella .NET Framework'),
  ('46B7F1D5-D933-49A0-93DB-A8CDB62514C9', N'In indicizzazione comprimi files PDF superiori a:'),
  ('46D7FF43-8CBA-48AF-9A63-9DA74426F41E', N'Task personalizzati'),
  ('4733A394-D4DF-4CD1-85B6-CABC5AA91B99', N'GDPR'),
  ('479D1F04-769F-4AB6-AC3C-22AD9A299114', N'Ripristina riga'),
  ('47C0112B-C0B3-484C-8D6B-B6AD03B928EE', N'Filtro categoria export'),
  ('47C11662-590F-4E25-A71C-88F31B0D5341', N'Firma digitale'),
  ('48242212-7B19-4CF3-B868-FF61B42D235A', N'Aggiungi dati a quelli esistenti'),
  ('48860299-A8B1-4A8F-A247-6139CC4EC819', N'Uscita'),
  ('4918A796-4309-497B-91D2-53EA73201378', N'Imposta visibilità'),
  ('4954E017-67A8-4E81-8927-3E5AC79FA8A5', N'Nome tabella base'),
  ('497AB077-E8F3-4ACC-B92A-1EC08F0CF2C6', N'Stato DocEasy'),
  ('49D25039-EBEA-45F2-A1E0-BF805C151B6B', N'Note'),
  ('49FB8BB5-EF68-4464-A017-0160B336021F', N'Verifica sospensione\revoca certificato firma digitale (richiede connessione Internet)'),
  ('4A1BF95B-E562-4508-B793-13D7EFBB74CB', N'Password SMTP'),
  ('4A564390-72E1-45BD-A4FB-D38E1024E3EE', N'Visualizza tutte le categorie in ricerca estesa'),
  ('4A5FA370-FCA1-4B21-BC52-AF1C51888E0C', N'Visualizza documenti scaduti'),
  ('4A87C103-DDC2-46BC-9A5D-79CAB2955046', N'Chiudi attività parallele'),
  ('4AC629A4-A07B-4096-915F-120A31F2D7B3', N'Attività'),
  ('4B579312-F8B1-4CC5-ADDA-DE659DB0FA82', N'Ditta corrente '),
  ('4BDC308D-2615-40F8-B8F4-2A8604694DD3', N'Numero (gg.) indietro per controllo Notifiche Sdi/Pec'),
  ('4C38EC65-38C4-44DE-BB18-AE03FBC24ED9', N'Cartella log'),
  ('4C42B9C2-A983-4C41-965E-24C2807C6D78', N'Autenticazione'),
  ('4C8922F8-3B58-43CD-8B6A-EC47F3E6B8CD', N'Disabilita'),
  ('4C8B2288-15CB-4635-A29B-FF52CDE4667D', N'Associazione moduli licenza per utente'),
  ('4CABB66A-243C-4204-A020-D4A4B0542A2B', N'Seleziona valore campo'),
  ('4CEC2AE0-D500-410B-84DB-597F4278B6E6', N'Tabelle base'),
  ('4D74534D-3305-472E-A690-B7A0412755D4', N'Rapp. controllo integrità'),
  ('4D8EE778-EFC9-47BC-A9B6-FA7863815412', N'Assegna documento in visione'),
  ('4E54706C-645C-425A-AE41-FED021B7F911', N'Workflow seleziona nuovo flusso'),
  ('4E753463-F67D-4EDB-B8A4-08660DD2AAEC', N'ATTENZIONE: questa cartella deve essere un percorso UNC (es. \\server\cartellaArch)'),
  ('4EC1CF63-6B12-41D5-92D8-9541E5969B33', N'Delegati'),
  ('4ED29D2D-3881-4B55-B99F-A7B33BA291C9', N'Campo doc Rag. Sociale Cliente'),
  ('4F1594C1-3057-4D3B-BDEA-B648567D5DF0', N'Tipo elaborazione'),
  ('4F6B7EC6-ADE1-4BE2-A495-C71C06A652EC', N'Tipologia documento'),
  ('4F7ACBA7-F08F-4F39-B540-96800902CB75', N'Visualizza fascicolo'),
  ('4F839D57-9F30-47DB-9818-4A3C6ECE9B82', N'Riepilogo analisi sui documenti'),
  ('4F9C5CC5-CCDD-41D4-AB25-3BA44F33237C', N'Codice'),
  ('4FA1973F-89C4-4DB8-8E5C-3459309AD84B', N'Notifiche Fatture Attive'),
  ('4FF8ECD1-2237-4F51-9209-2108B5F18AD4', N'Max numero di file su cartelle'),
  ('508EB74C-3DE8-4494-966C-0FD839F268B8', N'Parametri Business File'),
  ('50CBF6DC-F9F8-4D3A-AFBF-4743BB61531F', N'IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE'),
  ('50F74992-FC9C-4190-B545-D43268DBC374', N'File di configurazione'),
  ('50F924ED-8E52-4ABB-B761-8563B4D292AB', N'Visualizza attività per fascicolo'),
  ('50FE9896-DB66-4B22-B69F-9EB8DD5D51C5', N'Modelli'),
  ('5114BDCA-D91A-4747-BC45-32CF6F92F7BF', N'Fatturazione elettronica'),
  ('51CCD792-6F50-4FE5-B277-FB95192D00B2', N'Nome file .zip'),
  ('51FA47EC-C647-4CC8-B605-34057EDD0895', N'Bloccato'),
  ('528029B4-F0C9-41E6-B761-015757B96E20', N'Numero protocollo'),
  ('52A49C4F-95A9-4899-BC29-44B47AB1DF50', N'Verifica Barcode'),
  ('5376A3B0-F31D-4A57-896D-ED07AFFC803D', N'Attività'),
  ('5392522F-8ED8-4A05-BA7A-EA41FEA23F28', N'Nuovo documento'),
  ('53B4373B-758E-4AB7-BB2B-23F87FFAF161', N'Ricerca per categoria'),
  ('53D023F3-B6A7-42F8-BD8E-4A7EC4D728B8', N'Esporta'),
  ('53E997F8-6AE5-461F-BDA3-09FA10E1D03C', N'Cartella file firmati'),
  ('53EBFF22-0E8C-47FC-BC96-F245A874CF94', N'Seleziona tipo archiviazione'),
  ('54C51D1B-C231-4B6E-BEBD-D66929F0124D', N'Allegato e-mail'),
  ('54D3BD85-D658-4D76-8317-8CFFC882F4BB', N'Abilita modifica stato fatture elettroniche'),
  ('55174F9E-7F89-4297-BC9D-9721D8EA8E93', N'Attributi di sistema'),
  ('55754BF8-BA7D-4F12-85D4-88E026EC0E58', N'Elaborazione'),
  ('5581E966-E4B9-4703-A361-03798BE79304', N'- Selezionare -'),
  ('5652FC54-3618-481C-8DBB-E5594ECE7112', N'Mantieni file'),
  ('565B1B21-7773-4E40-900D-D024CF6845A4', N'Note'),
  ('569105A8-009F-478D-93DC-FBA084E9E3E6', N'Categoria Allegati Autofatture'),
  ('569B77AD-8933-47E9-B737-5F8C96F3D99A', N'Ripristina riga'),
  ('56E8BC57-8D46-407C-A940-8455B326D950', N'Indirizzo Web Service (R3)'),
  ('575BC77D-BC91-45C7-89A2-AA875CD85EAB', N'Associazione categoria - tabella di base per collegamento multiplo file'),
  ('577749E3-3F31-458C-8EE5-8791B8B4E015', N'Gruppo'),
  ('5777B220-FD94-47A0-9C9F-D8A534DE7288', N'A'),
  ('577B0EBB-9DC5-4CC0-819C-02D2CE158734', N'Ditte intermediario'),
  ('5810721B-E9F9-40D4-BE9F-9EA093BAB714', N'Documenti da visualizzare:'),
  ('58234243-721E-4FC8-90BC-805F08595683', N'NSO configurazione cartelle'),
  ('58396C0C-19D7-48B2-A794-F732C466F09F', N'Impostazioni cartelle'),
  ('5863A9BE-83CC-40B8-B12B-6C6719312EE8', N'Verifica oggetto Business'),
  ('5863CBDF-CAB0-4065-8D8E-3CC8C445A00B', N'Tipo mail'),
  ('5875D02E-AB19-4919-B82B-E2A19C4CD520', N'Rinvia'),
  ('58E7915C-F3BB-4118-82C9-E979A4BF6DA6', N'Ditte'),
  ('5912B509-F3FD-47AB-AAEE-4BE4D53E7031', N'''NumCampo'' Numero Protocollo'),
  ('592429AB-7E5C-4D9C-BFDA-45183863D540', N'Documento'),
  ('5926000F-1BB8-47F9-8D56-6719A3B66B9C', N'Ditta'),
  ('597CA05D-404A-496F-87FC-BCF0DF3A09B7', N'Chiudi attività e inserisci libera'),
  ('5BBB1B5D-A3E5-4372-B4BD-E9B1FFE87B60', N'Num. gg recupero e-mail per Fatture Passive/Notifiche'),
  ('5C1BDABA-950C-4FA3-A860-7DC10575B3A9', N'Cartella Aggiornamenti (cartella che distribuisce le varie Patch di una versione)'),
  ('5CC536DB-2AA2-47DD-98EF-C53088CB5406', N'Stato Codice'),
  ('5D2FB05D-5B24-442D-94C0-F24BBF2CEB48', N'OK'),
  ('5D7D3768-B5CF-4C78-8101-A90E52532AC4', N'Aggiungi firma a file firmato'),
  ('5E20CA43-D3FC-433D-A8E7-78611F932C97', N'Importa da Excel'),
  ('5E2BB4BF-BFD7-4832-81F4-8FE72567664C', N'Personalizza'),
  ('5EC6D7C0-7520-4995-8F74-9285106AD714', N'Mappatura aziende del gestionale'),
  ('5F310B8D-DB0F-45A8-A61E-067D5833894D', N'Inserisci password'),
  ('5F789334-6468-4EFF-A798-8EB8ECFF4D33', N'Controlli chiusura lotto'),
  ('602EF658-C8A7-4C4D-91E7-B3552B9A3E8E', N'Verifica associazione con categoria esistente'),
  ('60E54D0E-108B-41A4-9EC6-312B3DB14832', N'Tipologia'),
  ('60E9B60D-F4CE-41D8-93B5-82272F977A99', N'Attiva'),
  ('61579AFC-8797-4C0C-9131-966BD4AE67F6', N'Login firma digitale'),
  ('619E420E-95FA-46E2-826C-4B464F3C3249', N'SALVA CAMPO'),
  ('61CA9080-BD24-45B4-ADCD-32E04617465C', N'Oggetto Business'),
  ('61D6996D-8B90-4095-9564-D4F93BD3F1EA', N'Riferimento 1'),
  ('620ED372-6FCB-43F0-B3FE-C8D52936595E', N'Database'),
  ('6255F4EE-CBDE-4098-A01F-0AFD6940DE52', N'Intervallo minuti controllo Fatture (0=disabilitato)'),
  ('6293B26E-96E2-4307-8A4C-32A324342DFA', N'Cartella scartati'),
  ('629C62B5-FFB0-490E-AC4F-5074814F70C0', N'Password'),
  ('62A258D2-F4C2-4C7D-9059-045949CA4FF0', N'Invia come allegato e-mail'),
  ('630569FD-DB4A-4870-BED7-560CE0FBF8A0', N'Link differito'),
  ('63342D13-8883-429E-B932-8D8AB1C94575', N'Moduli utente'),
  ('633AD48F-5F82-4CC7-BF7F-50F57E137F50', N'Schedulazione'),
  ('63D75841-F56B-4379-B6C8-A242ADB4B834', N'Intervallo minuti controllo Fatture (0=disabilitato)'),
  ('6532A509-C97D-4131-BD18-DE2AF38F0E50', N'Elimina il modulo'),
  ('65A77054-3FE8-4331-869B-56FC6DFF4250', N'Cartella Sorgente'),
  ('65B2BEDB-AFBC-4540-8887-53984897A7E1', N'SALVA E CREA NUOVA TABELLA DI BASE'),
  ('65BF40DC-3A60-4772-9781-33797E61FA30', N'Allinea dati da gestionale'),
  ('65DA4B83-35B9-4B7F-B855-4EEC384AF95C', N'Test'),
  ('65E9F47A-DC6C-475A-9553-E6536A96C29E', N'Cartella base preparazione masterizzazione lotti firmati'),
  ('65EFCFC4-72BE-4082-A51E-6D0DE2FFEDBF', N'Codice fiscale'),
  ('66AB929E-E538-4FA7-A0ED-D41356637B7C', N'Importa pregresso fe passive'),
  ('66B7BD2B-7196-4C27-96EA-ABE5BAE9DAAA', N'Classe Raggruppamento'),
  ('67A3EA0D-5283-44EA-829D-57357536FF7C', N'Configurazione utenti'),
  ('6856E806-3B1E-457B-82EF-8658E6FE9F7F', N'Parametri di posta elettronica'),
  ('68BC7AB4-2824-4C06-9EC3-EE829B73A1FF', N'Ditta Imp. Informatica'),
  ('68DE4A19-B719-4C96-826F-254248D16268', N'Serie'),
  ('69019C35-174A-485C-8513-3F5D138083DF', N'Operazione'),
  ('690BCA0F-1A94-4876-A0D5-C7789CEF7085', N'Nuova ditta'),
  ('69533E01-BBEC-4CE8-8F64-2A771AFDF87C', N'Outlook'),
  ('695D6550-7711-4232-AFA6-92743BCCFD74', N'Colore'),
  ('697C67F1-FDA7-46DE-9E9C-D0A24FCBC2BC', N'Stato PA'),
  ('69BC7097-3163-4092-B6EB-B7981723C4BC', N'Anagrafica'),
  ('69D01AC8-DBCB-48E9-B14A-16B8D8176BE3', N'Metadati'),
  ('6A235154-37D0-4A38-9E45-48E335CD2A42', N'Task'),
  ('6A9F5252-8BB3-44D4-9DC5-3D9B9E27639F', N'Test della connessione'),
  ('6AA782C2-DE90-4F36-AF40-EEA327725A46', N'Imposta categoria come principale'),
  ('6BD73613-5FAE-4AC5-9085-4140DABCBA81', N'Fascicolo'),
  ('6D7AB4CE-CD9E-4848-8FCE-0A744BB5CD92', N'Pacchetti di distribuzione'),
  ('6DEE9E56-4CAF-427E-9E26-B39DB65E4CEE', N'Filtri'),
  ('6DF45EA8-2511-4D10-BC04-8A9E2DD0648C', N'Tabelle base / tabelle gestionale'),
  ('6E3067CE-17D9-4BB2-8109-2965EE80D800', N'Controllo Aggiornamenti'),
  ('6E4181B8-1688-4CC2-B112-0675B8FD60FC', N'Percorso di Business File'),
  ('6E6DE46C-63E1-4EA4-BF06-FAC3F953F8AB', N'Elabora Stato Fatture Emesse'),
  ('6EAF768C-4D09-413E-998E-5C1525D75DE2', N'Visualizza dettagli'),
  ('6ED04E0F-49CF-4AE6-882F-5B8E92D485A1', N'Azienda Business'),
  ('6EE2536C-0B27-44F4-9D6A-E43808C49977', N'Fatture elettroniche consolle - note'),
  ('6F2B6290-CCD1-474F-975E-40878309A9DA', N'Impostazione per archiviazione sostitutiva'),
  ('6FF78006-1B1B-46A8-B515-3C2C984FA187', N'Campi personalizzati'),
  ('701E5079-445B-4017-A88D-6D36FD664A09', N'Elimina tutto'),
  ('7139D8A8-991C-4BFB-95A9-3DEDADC65191', N'Archiviazione sostitutiva'),
  ('71755CD1-8CA9-470D-86BF-1022E47816BD', N'Gestione lotti'),
  ('7232EC96-4CC3-40B6-99A4-A7CFD3D3F61F', N'Aggiorna Arc Proc Business per fatturazione elettronica'),
  ('7297B358-4489-48EF-8DC9-BEC97680CDA3', N'Data chiusura'),
  ('72B127FA-C642-46D9-9A64-19C423C1B582', N'Email associate a Lotti'),
  ('731BDC64-30B4-402D-8535-9D201B6BDBBB', N'Campo doc Data'),
  ('732F1EA8-8488-4428-A363-782AC29E4BCA', N'Modello di partenza'),
  ('73C58175-D4A0-4259-9920-55C3803B46F2', N'Parametri BF Live'),
  ('745F8D08-885B-4EF0-8207-9EF9EB3F68E0', N'Visualizza tutti i miei documenti'),
  ('74A5E577-CC50-499C-9C50-718DA5DB80CC', N'Deseleziona scrittura'),
  ('74B3E958-E3F1-4797-8DE9-4A93CEE99CC0', N'Indirizzo Web Api (R5)'),
  ('75B08048-6D21-495E-B305-F3B32865CC44', N'Password'),
  ('75E15229-EC95-42D4-A691-EDB03DA309D0', N'Nuovo'),
  ('75E9774E-7AF2-4DAC-99B7-9E085DAA3CBE', N'Impostazioni categoria - xml'),
  ('76221B46-2DC9-476B-A9A3-BAEADA5D62D1', N'ATTENZIONE: questa cartella deve essere un percorso UNC (es. \\server\cartellaAgg) e tutti gli utenti'),
  ('762A0069-89B8-46C2-8C17-1009FD7A0C80', N'Database'),
  ('7646B8A9-BB1A-40CF-A4F2-4129798494D1', N'Obbliga note utente'),
  ('76735A0C-A8C3-4531-902E-3C5ABA6672EB', N'Parametri firma digitale'),
  ('768C752F-7FB8-4656-8452-B1023A34DD4D', N'Azienda Business:'),
  ('773ECF2E-216D-483A-8D46-E06237CF46AF', N'Conserva la separazione in categorie'),
  ('774E0EEE-475F-4C38-80CC-1BBDC5F84D64', N'Percentuale controllo file in lotto'),
  ('7784A092-AA26-4E0C-B620-9BF4D57DDA74', N'Aggiungi file gestiti da altro gruppo'),
  ('77C734C9-85C0-4CA5-832E-07A410FB94B1', N'Apri nel visualizzatore'),
  ('78489E4D-920F-4F13-8AD0-B6900571F1D0', N'Tabelle base / oggetti'),
  ('78A4D55B-8D95-44EE-B39B-CE8BC908A329', N'Nome file '),
  ('78AF7F2C-7CB8-4068-8A0B-C9C9B5F120EF', N'Parametri personalizzati'),
  ('78BCF647-A3F7-4A70-A0A8-379388EC4819', N'Categorie'),
  ('78CA6079-7E21-4553-92CA-F99444832D5A', N'Servizio'),
  ('7918C9D1-34B0-4E1B-9FC7-B0FA33676DD3', N'Stato del servizio : Non avviato'),
  ('791A1981-28FF-45F6-B464-7BD61EA43873', N'Doc. Data'),
  ('7944DA58-BB2C-4349-9041-3F7E84BBFA5D', N'Stato'),
  ('79573AA6-3C98-4718-B0E9-704DF5D79927', N'Notifiche'),
  ('798433FA-74F0-4FFA-81E1-3463AF58BE28', N'Attività di tutti gli utenti'),
  ('79A28F88-6A6F-438C-8632-DE48F619D515', N'Seleziona pagina'),
  ('79AA3258-95F4-477C-B10B-D44731F2A5BA', N'Fascicoli'),
  ('79C9D877-7D9E-4237-87BB-59C8AE557BD0', N'Opzioni'),
  ('79DDD51A-8DE7-46C2-9BC6-D55EE4B7081E', N'Archiviazione sostitutiva'),
  ('7AEBD0F6-4A41-4FF4-A0A2-BA44B64A1EED', N'Fascicolo'),
  ('7AECC04D-33EE-4D9A-811B-2837951B2692', N'Password'),
  ('7B0B5971-8ED8-4424-A096-F65A872EC01D', N'Firma digitalmente il lotto'),
  ('7B7A3BCD-65A5-4EE7-834B-6D39332A27E4', N'Utilizzo di Smart Business Client (SBC)'),
  ('7C5F7814-68E2-4903-82C3-B8138FADC421', N'Tipologie documento per conservazione digitale'),
  ('7C7FC6D5-63F5-4878-A650-522C6A3CEA5B', N'Verifica configurazione Ambiente Online'),
  ('7DA0D368-ED13-44A0-ACCE-593902B736AA', N'Console'),
  ('7DB4D587-9BA3-4B39-AF84-33B7B0DC38E6', N'Ordina per'),
  ('7E17DAAD-1784-44E2-96FB-8CBA48C26532', N'Gestione formato foglio'),
  ('7EE6B9D7-2D58-41A7-A418-B6938FDA4CA6', N'Visualizza documenti'),
  ('7EE97AC2-AED1-416D-9FD5-CC1BD9C1470E', N'Campo doc Cliente'),
  ('7F197A77-6099-44DD-AE14-387DAE31CD01', N'Marcatura temporale'),
  ('7F29D0F4-D8B0-47B1-A8E7-EDBF3FAAF418', N'Scanner'),
  ('7F5B2245-6970-4CC7-A2EA-00748001A078', N'Note'),
  ('7F975647-D0D4-47EC-B9A5-79072F114E57', N'Id macchina'),
  ('7FD43FE1-3649-459A-8D50-CDA278E7B0D3', N'Connessione database'),
  ('7FD50F03-D1AF-42F3-BAA9-03B512E994DD', N'E-mail'),
  ('7FDBFC09-48AB-48DA-9287-A738A0785EFF', N'Inserisci commento'),
  ('7FFBD646-D94F-47E0-909D-A4C0038D79B5', N'Nuovo fascicolo visibile a tutti i gruppi di utenti'),
  ('804108C1-02F9-4218-A915-D9831BBE2802', N'Cartella Base File indicizzati (cartella dove sono archiviati i file archiviati)'),
  ('80D97DEE-95FC-43E9-B303-BC69D502B060', N'Tipo archiviazione'),
  ('80DD898A-A15F-45EA-9E86-F24DEE50B0B2', N'Num. gg recupero e-mail per Notifiche FE Attive'),
  ('80E857F7-7D7B-4EC3-8EC9-C4B789024B38', N'Controlla lo stato del documento prima della sua eliminazione'),
  ('8183B7A4-8E21-41FC-82B5-0C5EA81D763C', N'Fascicolo'),
  ('827056A5-F34E-446A-8F46-87D6632425AC', N'Integrazione con ditte di Business'),
  ('82B18FE8-6A1C-4616-BF47-12E143E5DDB7', N'Visualizza i documenti di tutti gli utenti'),
  ('82DE9DE9-E775-4C3B-A824-6C1299FE8BD2', N'Dettaglio campi visibili'),
  ('82E6334C-A183-4456-91DF-E10EB4014AD5', N'Nome attività'),
  ('82E7062E-F202-45EE-A5D2-A2F435A3CADB', N'Note'),
  ('83498B56-8E10-45F7-A1F8-69F5929890D2', N'Attenzione tutte le attività aperte per lo stesso flusso per lo stesso fascicolo saranno chiuse'),
  ('836F6173-D2A5-440E-87DD-2A47FB6F9233', N'Diritti tabella base - Gruppo'),
  ('83ACE482-CE42-4179-A30E-D738B43B60C4', N'Associa'),
  ('8429DED2-2C49-4C12-BDE2-2FB91A5EBF8E', N'Stato: nessuno'),
  ('842A53E1-8DAA-408B-B3F1-B086A5F65559', N'Duplica visibilità estesa'),
  ('8486C077-8EB7-4A7E-AFFF-2E8CCDF4250A', N'Ditta Impronta informatica'),
  ('84B19CC7-D6BE-4EE6-AFEB-310BE5736B26', N'Doc. Serie'),
  ('84BBE7EE-C9B1-416F-84EA-6EC43BD32D81', N'Connessione'),
  ('85C509A2-486B-43E3-BC07-8AD20F12FD4D', N'Dimensioni reali'),
  ('85CBD9E0-6442-4230-8B4D-E80706D66795', N'Elimina'),
  ('85E5CA00-B8BB-430C-A6DE-E094D16782A3', N'lblTabellaBase'),
  ('860A4A21-50B1-4BDB-96E2-645DDE8BE15B', N'Evidenzia collegamento Business'),
  ('861101C8-53A1-420B-BD3E-F9A3293860C0', N'Strumenti'),
  ('866A25ED-42DE-4FD3-8FAD-C6BFD0C6D3F5', N'Gestisci barcode specifici (stampa barcode delle varie maschere del gestionale)'),
  ('86FEAF06-DE6F-4861-AE2F-C965B98312A0', N'Messaggio di conferma'),
  ('87694F86-0CA7-4B91-95C8-CCFCA3585FEC', N'Mappature tipi documento'),
  ('87C85201-53F0-4EE6-AB5B-A23CA239E48B', N'Cerca'),
  ('8841078B-7C05-4C62-BC62-64F0307AABF0', N'Aggiorna oggetti per FE'),
  ('888BCD99-6469-4649-A3F6-C67F6EB8CE2A', N'Descrizione'),
  ('88994A01-DCEC-4A2E-AB53-2B2619C354FC', N'Importa dati Excel'),
  ('88D535A3-CED9-46B6-B7E1-3596FB0FA170', N'Nuovo flusso'),
  ('88DBDFCB-6DF1-4462-A96C-82581D030DCA', N'Abilita installazione silente dei componenti'),
  ('893CA7F0-4D05-42CF-945C-CC450A08DDC3', N'Visualizzazione'),
  ('894C704B-C0D6-4296-ACF3-79A18CEC5939', N'Duplica'),
  ('89F5C618-3D4A-4938-B096-1CB5C02BA61E', N'Abilita inserimento Watermark'),
  ('8A00CDF8-E9EE-414A-8843-E9CD63389515', N'Porta SMTP'),
  ('8AD6C89F-CF68-4A6E-A5BD-EFA61D863594', N'Visualizza ricevute'),
  ('8AE72248-C361-46DA-833A-B81427577BB6', N'Riepilogo dati conservazione'),
  ('8B1E6421-CFB4-4B5D-B3F2-D32B7CF198A6', N'Tipologia documento'),
  ('8B4A022F-C6D1-47B2-9E6E-7BA3FBE7A53C', N'Forza chiusura'),
  ('8C7D8710-E9A8-4B06-85EF-31F9206BB75D', N'Note'),
  ('8D677805-F35B-4D3E-B4A8-C07FA109BCF2', N'Forza chiusura'),
  ('8DAC7555-0FBA-4565-A689-18563488640C', N'Ricerca'),
  ('8DE2DCC1-299F-4029-9BD7-FB3455C72777', N'Workflow'),
  ('8E0D8419-9137-4E34-A6D3-22A1059340FC', N'Home'),
  ('8E17A0BE-FFA2-492E-9DD0-17743F97699D', N'Cartelle lavoro utente'),
  ('8E1B90A0-FE70-419E-A031-CCECBF67E6E4', N'Username SMTP'),
  ('8E9AC48E-8FBB-46FA-8B62-0AD55F8F55CB', N'Parametri archiviazione sostitutiva'),
  ('8F04C878-317A-4929-810A-36E913938E2C', N'Note'),
  ('8F2D38EC-8550-478D-8776-75983D09F7CB', N'Stato'),
  ('8F7F9773-CAB8-4938-BA29-C09CCC65106E', N'Ammetti in conservazione tutti i tipi documenti'),
  ('8F991E54-31BC-4DAA-814E-1E48F18BF965', N'Oggetti / categorie'),
  ('90068D13-6904-4FAD-814B-55F699D52134', N'Stato Arancia'),
  ('9008A7FA-68F8-4F0A-B798-6C3447F3F5D2', N'Accesso rapido'),
  ('90458B9C-6E95-48B8-B08A-E6D7401FE185', N'Duplica documento'),
  ('9053C911-A4E5-4AD8-B0D4-13F7639056B0', N'Password'),
  ('930232DC-0059-4DD3-8B2E-8BE5984FECA7', N'Integrazione con Business'),
  ('933E1750-030F-4D98-B807-B8940754F826', N'Formato fogli'),
  ('939660D3-2592-4FF1-BD9A-C600D36AAA6C', N'Stato: nessuno'),
  ('94B7B8B7-98E8-4C74-B60E-E28238EED674', N'Diritti gruppi'),
  ('954D62BE-C9F1-49AF-BA2C-E08706296F88', N'KB'),
  ('95E36046-0CCA-4624-B7C4-5EE836CC2EBF', N'Messaggio indicizzazione avvenuta'),
  ('95E8250C-1843-4B7F-A7B2-15B04D0BEAF1', N'Mantieni nome file originale in revisione'),
  ('95FC317D-CD6F-4783-A3A3-420A58963A7D', N'Riferimento 3'),
  ('96B478AF-88CA-4455-AA38-ED96C8937DEE', N'Informazioni'),
  ('97039C01-4BFC-428F-B22E-379A29E672F7', N'Includi file firmato'),
  ('97922640-03A8-41F7-BA03-86121EB02DC1', N'Parametri di connessione'),
  ('9896C8A8-D5AC-4CF9-89C8-3E8F12B528EB', N'Ricerca automatica in maschera scelta fascicoli'),
  ('9901F143-4781-4429-B51C-12168A87B13E', N'Fascicoli'),
  ('990E5F5D-32EE-47EC-9C49-5A45A3769370', N'Parametri pacchetto .zip'),
  ('999062E5-9B7C-4A38-8AED-BF539E97DD7F', N'Temi'),
  ('99B4D293-8B3C-43C4-A8E6-4D78D3EBCA72', N'Associazione tabella di base con campi oggetto di Business'),
  ('9A74AF75-B683-48DE-8CE0-BE91F01E7BAA', N'Fattura elettronica'),
  ('9AA02251-5BF6-4BFC-8C82-C0B3780E1705', N'Associazione multipla'),
  ('9ABC0AA4-7AD1-40E0-8206-087E768FC1BC', N'Mappatura barcode'),
  ('9B1DF4D8-A583-49CD-8F9A-8A017A2CE921', N'Modifica mappatura esistente'),
  ('9B2BD6F1-A616-4EC3-9525-E923AFDAEFCA', N'Categorie'),
  ('9B35A287-9F37-4831-9156-AD641B8732C4', N'Magic number'),
  ('9B96199D-5F27-4C8B-BAF3-95652DC27BEE', N'Gestione metadati'),
  ('9BB29ED8-8990-4FE5-A8D7-59E2A4E7339D', N'Ho letto'),
  ('9C2397F8-A10F-45A1-9854-9BA1BA912F4F', N'Tipo e-mail'),
  ('9C5C0C30-FFBA-43C9-BE74-807982133077', N'Nazionalità'),
  ('9C8F69AB-80B1-434E-B76C-D545BE4B62BD', N'Email / PEC'),
  ('9CE437D1-60E8-434A-BC02-A35349698E9A', N'Date'),
  ('9CEB9761-0D80-40F3-ADFA-86371626AAB7', N'Gruppo Verificatore'),
  ('9DB390F6-7AA1-483D-BC8C-49402C2633C9', N'Controllo progressivi numerici (parte da 1 per il primo lotto)'),
  ('9DCB5FCB-511D-487F-BC58-6490DD251132', N'Seleziona opzione'),
  ('9DD1FD49-49E9-4E99-AC4F-5003EC791B8A', N'Categoria'),
  ('9DE82181-D42D-4976-BB3C-3B82DC3E33B2', N'Elimina associazione'),
  ('9DF4144A-54C6-4212-BE1B-D0934AC45479', N'Data firma'),
  ('9E974293-0255-4082-A211-A1980D4A374E', N'Visualizza revisioni automatiche'),
  ('9EB878AF-07B4-411D-A431-628BBEE2C20A', N'Riferimento 2'),
  ('9EC0E1D8-446E-4EAF-9CC8-E4B47652A9E0', N'Motivazione'),
  ('9FA1A045-DF56-490C-965B-A7AA3C6E7497', N'Elimina notifiche da server (sposta in Cestino)'),
  ('9FAB1FD6-8974-4A75-8067-2F0713FD7E38', N'Test utente dominio'),
  ('9FDB79ED-1F9B-4FA6-BE54-23AA50420B5A', N'Ditte impronta informatica'),
  ('9FEAED78-F02A-479B-AFC1-24A2D2EA9033', N'Associazione utente ai gruppi di sistema'),
  ('A02F2F10-F3B9-4296-83B6-D0BA8CDEB664', N'Rimuovi filtri'),
  ('A09FE2F5-8B21-4010-B7F8-B7E43E058AAA', N'Archiviazione tramite categorie di Business File'),
  ('A1551713-821E-4919-871C-18C734A24B21', N'Parametro'),
  ('A1AA1778-5A0E-451A-9212-4B693D657DE9', N'Path cartella lavoro'),
  ('A1BDE40A-3497-4E6E-BC38-0E73A1C430F9', N'Proprietario dispositivo di firma'),
  ('A2052B20-5CE4-456E-9542-5D6129467076', N'Utenti connessi'),
  ('A29EEA20-0EAB-4E93-B048-DB5A320ECA14', N'Categoria'),
  ('A2B3810F-3EDB-4ECC-8565-C80D9147698A', N'Data Invio SDI'),
  ('A2D20373-D456-46F6-89E9-2134D09098BA', N'Verifica integrità pacchetto'),
  ('A344D545-5753-465B-B309-D6F181F5386C', N'Categoria Notifiche'),
  ('A47185B7-D75E-48DC-BE15-F372FB204785', N'Stato'),
  ('A4893F4E-3852-4332-83B6-C836EB802D2D', N'Aggiornamento Business'),
  ('A4D01C09-8E9C-417E-895E-70851C645C37', N'Numeratori protocollo'),
  ('A5DE40F0-CDE9-4DA6-951E-2483319A87FC', N'Riferimento 2'),
  ('A6185643-E512-4A82-9534-41F7BAC11F3B', N'Nome programma'),
  ('A648AA77-46D9-4BA2-BA9F-216EAC47CE09', N'Uninstall'),
  ('A64B70B7-F664-4D24-AD05-7B9DCDA96F70', N'Commento'),
  ('A66E2EC4-3726-4CC3-B251-0F16A8B9D6FB', N'Profilo di acquisizione'),
  ('A6EA1032-15B2-4EBD-AEA1-28B0154B50D6', N'Note di versione'),
  ('A821785C-AA2F-4DD7-BFAB-FFEB42BFC49D', N'Integrazione con gestionale'),
  ('A88293D9-470C-46F5-B02A-41D5DD83B87C', N'filtra per...'),
  ('A8DFC611-5797-4C17-896B-27472199BCB2', N'Gruppo'),
  ('A8E1660B-2438-49CF-9253-A4E0B48E031B', N'Impostazioni'),
  ('AA14B886-B783-4916-9EA9-6621403C4451', N'Rivenditore'),
  ('AA3E84D7-B72C-4DF9-823B-3AB7EDCFA84F', N'Importa utenti Active Directory'),
  ('AAB5245B-DEF7-4B44-AE4C-6FB2476B4C2E', N'Cartella Base File Firmati'),
  ('AAE76F3D-1FC6-463E-B91F-059F47E18A4F', N'Test della connessione'),
  ('AB3505CF-FC63-452E-BBB0-02DA46BB0DD2', N'Note'),
  ('AB5DDBE3-B438-49C1-9F30-8C013D639544', N'Data presa in carico PA'),
  ('AB60A0EF-76A6-4B2F-A42D-9106B7026FEF', N'Associazione ditta Business-Business File'),
  ('AB86AE9D-5C75-4D13-BE1A-6A5F1B255177', N'Cancella associazione'),
  ('AC1A31EB-3938-4EA3-B9DD-4768E3869865', N'Aggiorna Business'),
  ('AC584604-895B-4AB2-ACB9-AA8E39549898', N'Desktop'),
  ('ACB66357-6EAE-425A-ADF0-4DCE86D3BC5E', N'Ditta Imp. Informatica'),
  ('AD8548C0-9496-43E6-940F-AE21894A222A', N'Utente'),
  ('ADC437C0-0491-458E-8A8E-FB5D1FDD2E45', N'Pos. Menu *'),
  ('ADDB34FE-3126-482C-BBB4-E02DC905D2E1', N'Chiudi attività'),
  ('AE4A9A7C-F80A-4C39-8522-B717A75714F2', N'Aiuto'),
  ('AE652713-4D87-49CA-AC75-0B83B7C1FDDF', N'Tipologia e-mail'),
  ('AED6A148-40F6-489D-BC5B-BC61B6BB5C26', N'Username'),
  ('AEED2C4A-F615-4618-A26A-EEC8451AA0ED', N'Server'),
  ('AF0E2853-AF4C-45E7-9931-5226A2331E77', N'Protocollo'),
  ('AFC5899B-8FE4-4155-A6CB-310EAABCA825', N'Tipo'),
  ('B057AF83-FC52-4A9B-AA8A-FA1502B931DA', N'GG. Scost. 1'),
  ('B16811A1-06B2-48CF-83E8-30297C4E113B', N'Codice ditta impronta informatica'),
  ('B1DC6D3C-25A3-4CC1-B3E1-35428214D083', N'Azienda Business'),
  ('B1DC8835-9E6F-4F19-96B9-AE268B76B4B7', N'Collegamenti predefiniti'),
  ('B1F0A732-EBCA-49F4-99D2-7B4E687D5030', N'Seleziona modello utente'),
  ('B28D0039-9161-4030-90D4-B65B4A7FCACA', N'Campo doc Numero'),
  ('B2A758A9-76B8-48D5-8180-DF5DEB95EB96', N'Gestisci barcode generici (associa barcode esistenti agli oggetti del gestionale)'),
  ('B332DE49-18B0-44C8-A173-CF52C920E1D1', N'Parametri barcode'),
  ('B35D8C69-A0D5-4B40-BCE3-4A8ACB225841', N'Padre'),
  ('B395F271-4215-40E3-8CC4-834683B3AA2F', N'Documenti'),
  ('B3BBFEDD-27CC-4338-AF38-A1EEA24BD8CD', N'Alimenta tabelle'),
  ('B42BEC90-4EB9-450D-8C47-FE5516DFDD5C', N'Gruppo Protocollo'),
  ('B4349D79-A040-47E6-89F3-C19496F0F22A', N'Doc. Cliente'),
  ('B45823E6-956A-4E59-8167-DD25E5BE461A', N'Anno'),
  ('B48DA5E3-037E-4368-B404-79C674A6DCCA', N'Numero (gg.) indietro per controllo Fatture Sdi/Pec'),
  ('B4D16BD9-BABB-4046-B741-BE6D53BD2CC3', N'Chiudi automaticamente pagina ricerca in categoria dopo selezione'),
  ('B50A2066-51B0-48A7-9600-A8C40A84F4EA', N'Categoria'),
  ('B51C3A8F-BAC3-44AD-B39F-A665F40A7B18', N'Obbligo file firmati in lotti chiusi'),
  ('B53DA18E-5189-4721-9221-664008FD8C7A', N'Associazione Categorie con Tabelle del gestionale'),
  ('B56E002B-B28D-404F-A123-F9C0D8884543', N'Fatturazione Elettronica'),
  ('B5741FA1-887C-49C3-9591-63568655FDC1', N'Cartella archiv. sostitutiva'),
  ('B5DB8878-D8E9-4146-B858-2FF6AA610709', N'Visualizza indici controllo periodico'),
  ('B5E4F655-938C-4305-8357-1D98E00AB376', N'Elimina'),
  ('B687F415-945B-4BA8-9819-BBB61059B090', N'Gruppo destinazione'),
  ('B696E8FF-514E-47FA-AF9D-B830414F718D', N'Applica marche temporali'),
  ('B6B04A26-04B3-45EB-B11C-538974546FFB', N'Agg. Articolo doc. Completa'),
  ('B7BA9EBF-AD2B-42E2-A2A3-57F9A19D9A9D', N'Nome fascicolo'),
  ('B87B8C8F-11CA-4675-9F36-15D0D4240E10', N'Data '),
  ('B8AC5BFC-F86E-4EE5-AF9B-A7547045F8A0', N'Prodotto da :'),
  ('B8CCD045-9CE7-4F43-AD5A-A3D1B3F84617', N'Agg. Articolo doc. Completa'),
  ('B930BA7E-633B-49B6-936D-74A1659E2666', N'Utilizza serie documenti a 3 caratteri'),
  ('B9361930-82D6-408D-9E0D-2857D7C71979', N'Pacchetto di distribuzione'),
  ('BA0B7B45-9933-425D-A281-4DEC15E625CA', N'Workflow attività fascicolo'),
  ('BA34A90D-6B32-4432-B175-444F0056274F', N'Stato SDI'),
  ('BA3F04F3-8B93-4C9A-8EAC-6CB9C6901F13', N'Base'),
  ('BA6E02A0-47EE-4581-A334-3F3D829A538C', N'Estensione file'),
  ('BAFF612E-799A-4617-982F-6B5E14BF98C6', N'Impostazione accessi rapidi'),
  ('BB0E6442-BA0F-4049-87EF-915270F98C49', N'Profilo'),
  ('BB1800CA-E076-4A61-811B-E7F964FF9DE7', N'Outlook Business'),
  ('BB289D4E-E4BE-4B2A-B539-FFC4F9844D22', N'Oggetti di Business'),
  ('BB2B87E7-4696-47C4-A8C8-395CC9AAB07B', N'Visualizza il Pacchetto di Versamento (PdV)'),
  ('BB5A4F6B-097D-416D-B0C1-9E594E39429A', N'NSO configurazione e-mail'),
  ('BB8015C7-3E45-460E-BFDC-089CE9797C18', N'Cartella Files Reindicizzati'),
  ('BB9102B6-9068-479B-846E-FEA5C0CEE868', N'Dominio'),
  ('BBC3D4A0-CB60-4137-8A7B-7A3A627F9F30', N'Cartella destinazione'),
  ('BBD78A91-C090-496C-AA95-3E207B16D696', N'Permessi per il gruppo: {0}'),
  ('BBF2A42F-6C22-44DE-A732-995A1E5AC773', N'Applica su file grafici'),
  ('BC074B49-F2AA-44E0-9CDB-8FE5D417E028', N'Registro'),
  ('BC0E12B2-688E-4CBC-99CC-DD0AC303D387', N'Impostazioni Outlook'),
  ('BCBF130E-C733-4D93-B6EC-01183C68726E', N'Crea modello'),
  ('BDA33F08-8385-480A-B2AD-51AD0D0734C2', N'Archiviazione tramite oggetto Business'),
  ('BDE5BB0C-95CA-4FD1-A746-76EB05DBE6B8', N'Disattiva'),
  ('BE1C395F-A18E-4F7E-995D-3C2A0043A683', N'Consolle attività workflow (utente: )'),
  ('BE940893-A26B-4121-96B4-5405CBE7D3EC', N'Impostazioni'),
  ('BE9A2B38-574B-4A75-A456-1B882DD741E5', N'Ripristina'),
  ('BEDCBADF-0BA5-4A7F-9984-FF95E3DC83F4', N'Mantieni tipologia file origine'),
  ('BEF5646F-7ADE-488B-819A-0C89ECFBA90F', N'Stato SDI'),
  ('BF4CEDEC-2799-4067-99BF-D973A4F5EC47', N'Nome fascicoli'),
  ('BFE742FD-2E15-4411-AFE6-E05DA085D338', N'Font'),
  ('C03B86BF-4167-4266-B3D1-7640EB51206A', N'Elenco cassette postali : {0}'),
  ('C07B403B-EEA0-4D31-8D4B-3F63D57865AB', N'E-mail di partenza'),
  ('C0CD3A03-2E24-4837-9A5E-69942CB5E830', N'Utente'),
  ('C0DE98A1-0EC0-4066-B16D-11C11942E399', N'Nome attività'),
  ('C127B546-2AB3-4D02-85C6-5446FEC40317', N'Validazione utenti del gestionale'),
  ('C1C95D76-8765-4543-9F39-F3244F8794C3', N'Store Proc. (POST)'),
  ('C22367F5-4169-40C7-80BC-5FE9B5DACE1A', N'Stato archiviazione'),
  ('C297670A-0DFF-4CEE-83DD-CF943F5CA48A', N'Salva riga'),
  ('C33139AF-F1BE-460E-BC27-AEACA587D649', N'Parametri Business File'),
  ('C3453CEB-7921-4A00-8003-B67F8C60433F', N'Utenti'),
  ('C3601EAD-84FB-4FB5-A697-13904F9E6A64', N'Tipo'),
  ('C40100A0-D9C4-4E09-8F05-187A776E8CC1', N'Campi da visualizzare'),
  ('C435F417-AC3B-4970-8582-EE2BDC3C714B', N'Documenti trovati'),
  ('C57C084B-9738-4CB9-B9F2-59A2AF636C5E', N'Filtro'),
  ('C5A429E3-92EA-46DA-8813-BE05B0F123CB', N'DocEasy'),
  ('C5B45C90-41BC-411B-8376-C34B44860413', N'Indice PdV'),
  ('C633CE25-72C0-4208-BB4E-B91B590AABA1', N'Lotto'),
  ('C68C5883-7907-480E-8B23-81038DE3B1EB', N'Descr. Attività'),
  ('C6D71ED9-554D-48E5-BB8B-D1A5BD1F297A', N'Cartella destinazione file .zip'),
  ('C6D9F396-C2BF-41B7-BC1A-2B64D25210A3', N'Nome PC'),
  ('C6FBD6B9-BEE0-4E6E-B612-57B609F8BBDC', N'RIPRISTINA CAMPO'),
  ('C732A4EF-02AA-4AF8-9D7F-3304877820B0', N'ID Mess. PEC'),
  ('C7FFE51A-C284-4514-8B88-F0B8765A04C3', N'Categoria'),
  ('C8007C2B-5C8B-4E82-8A6F-9C01A637F544', N'Duplica PEC'),
  ('C84558BC-718E-4AC5-8299-77DCECE42DBA', N'Evento'),
  ('C881B25B-3AF9-4DBB-AAAA-EE8EFD6D05E5', N'Data apertura'),
  ('C8ACAC71-1C0D-417F-972A-99710CB5B073', N'Messaggio indicizzazione non riuscita'),
  ('C8C8239C-22BD-4510-9990-B7CD6736009B', N'Abilita respinta task'),
  ('C8DAA697-6D84-47FA-B87C-B7B722512B5C', N'Password'),
  ('C94F81E7-C1B0-4A0A-873F-6383CC252818', N'Log elaborazione'),
  ('C9BE7F28-B468-430C-8C56-3C661E07A68A', N'Seleziona attività libera'),
  ('C9CC9399-0814-4120-B358-302936951BE4', N'Elabora Fatture Ricevute'),
  ('CA2A2A3C-9AF2-4C83-938F-F5DB592A3396', N'SALVA E CREA NUOVA TABELLA DI BASE'),
  ('CA70E884-621B-4D16-896A-1F3F249F4DB4', N'Diritti categoria - Gruppo'),
  ('CB1B9DB8-3A98-4DC0-B87A-8ADF4CC36B3F', N'Riferimento 3'),
  ('CBA01976-78E3-430A-91C7-86E86461ACEE', N'Nessuna immagine'),
  ('CBDBE8AC-5E17-43EB-A2BF-8E26AAD79D56', N'Duplica Ditta Impronta Informatica'),
  ('CC625E70-B2AC-49D1-8AA0-B7CD4DCFD6BA', N'Data chiusura'),
  ('CD1F4F8D-BA1D-4F86-8F92-4C70F8299BBD', N'Bloccato'),
  ('CE27105C-390F-43C1-92C6-6891D293377E', N'Messaggi e lingua'),
  ('CE45EFD9-C3C6-497A-949B-358BB501C57E', N'Data Utente 1'),
  ('CE63B4E7-ADA9-4BCD-A564-106123E46D00', N'Nuovo nome Categoria'),
  ('CEA8FCC9-391C-4F39-A1C8-AAF759EF182E', N'Password'),
  ('CFC994D0-D61C-4FC9-8874-6F3EFA3E845B', N'Utente'),
  ('D0361E4A-0753-45A6-85CB-3A4B4AAFAB07', N'Informazioni e-mail'),
  ('D10D349F-682E-4BB9-9C9E-3F8D27F96FD2', N'Oggetto'),
  ('D119C731-EBF7-453E-98BA-F4E9339A09E1', N'Utenti'),
  ('D133ADAD-C8E2-491C-886C-41C9CB9C7829', N'Host SMTP '),
  ('D16E3CEE-9894-4E02-9555-47F99871FDDB', N'Soggetti emittenti'),
  ('D1AAAC80-4E20-4243-B559-9F458A8E2828', N'E-mail'),
  ('D1B3808E-D87F-4B91-98B2-9EC8B98A51CA', N'Visibilità verificatore'),
  ('D1C18489-4DFC-4F66-893F-2E75786B186C', N'Password'),
  ('D1D43B8E-AA13-4855-90CB-7FFB055A442B', N'-'),
  ('D29E15CC-85B2-4CA9-A974-3BFB4F7A1333', N'Data generazione XML'),
  ('D39DB518-C620-429C-974F-C34BDE3FD4FD', N'Oggetto'),
  ('D45FFA7D-CF06-4795-9B4C-056E1A8EBF25', N'Esporta su disco locale'),
  ('D4D099BD-6A46-4866-9A0E-0CFB8334D5AF', N'Disattiva'),
  ('D5110E70-FDBC-4ADB-A1E3-28710A847EF2', N'Stato: nessuno'),
  ('D5903C82-E529-45A6-BE34-45CA587B86EC', N'Tipo'),
  ('D5A663FA-B12E-4A80-9CAF-FEB9C05106E0', N'Seleziona lo Stato da applicare'),
  ('D6171E1E-1CB0-4F9A-8426-CF61BE66F428', N'Tipo documento'),
  ('D658561C-DE72-4CB8-947F-60D66DEB7523', N'Verifica credenziali di Accesso'),
  ('D69E18CC-AA87-4004-A329-72EE2126ED9E', N'Verifica configurazione Ambiente'),
  ('D6CCDEA8-1DB7-4F4F-AA1E-C42C672874C5', N'Elimina riga'),
  ('D6F82E02-7F70-4D3F-8AD9-FA1C6CCB805A', N'Nome allegato'),
  ('D6FE6DF9-DACC-471C-86CC-71840784C2A7', N'Tipo Documento'),
  ('D7242448-DD4B-4297-8055-94E020F66803', N'Categoria'),
  ('D72BD959-BA31-4902-BA3F-CC609B1D9216', N'Modelli email'),
  ('D7C19FEF-18B6-42A7-A0B5-5E657B4015D2', N'Visibilità verificatore'),
  ('D7C5E21E-5E33-48C8-8D64-16C949C944E7', N'Data Utente 2'),
  ('D7E53960-8440-451C-9805-BEBC4221EC0F', N'Mappatura tipo documento - dettaglio'),
  ('D8266072-DD32-484C-BFCB-2D57F72D0008', N'Notifiche Fatture Passive'),
  ('D83DE5AD-17F9-4763-B219-C29D7765CE98', N'Impostazioni Outlook campi categoria'),
  ('D8F49C96-F650-4B94-8C86-529ACFE2613E', N'Opzioni'),
  ('D8FE7B94-8813-4EFA-9F7B-6E42260F60D4', N'Invia file zip ad Arancia'),
  ('D902B11F-D869-472E-9DF2-1649C597AD34', N'Ultima Pagina'),
  ('D96DD5CC-8CAF-4948-994C-21DC189E7A6C', N'Cartella destinazione'),
  ('D983956F-B08F-4883-8343-D643F6EA9F6C', N'Seleziona scrittura'),
  ('D9E10FA1-9D82-45C7-BD1B-B96A0CB72FA5', N'Task di chiusura'),
  ('DA035BD9-0D45-4AD6-B02B-9365C733CCF5', N'Elabora Fatture Ricevute Scartate da Business File'),
  ('DA3FD35F-E0DB-4991-8868-2C452B014C28', N'Test e-mail'),
  ('DB056CE9-B376-480B-8671-37AC94B8D3CF', N'Ditta Business File'),
  ('DB067DA9-6B4B-4F30-9175-A1CE7BE4F677', N'Ricerca testuale'),
  ('DB38AB45-BE24-4478-AEE6-1D8220BEC51D', N'Salva'),
  ('DB6D03A3-A10D-41E4-9ABA-E96F9598913E', N'Categoria Manuale'),
  ('DBE0A0DD-37B0-4509-973D-B6158C26D0BB', N'Sovrascrivi dati (i dati esistenti in tabella saranno cancellati)'),
  ('DC041868-9C16-4948-84D4-63CD260BAFC0', N'Utente'),
  ('DC15ED03-AFC4-4309-BAE2-B4FE6D8FE38E', N'Modello Excel dal quale importare'),
  ('DC60EFE1-B35C-4B64-888F-C3FD668B50E4', N'Parametri comuni'),
  ('DC881B6D-465D-404A-8D63-62BF52417A89', N'Elimina riga'),
  ('DC9750C9-22EB-4369-9038-C20A216B2D8C', N'Stato attuale:'),
  ('DD20C7B5-B93B-41BB-9307-8080A5E95582', N'Inserimento connessione'),
  ('DD53C380-C4FD-4F34-9B07-47ECF1E95879', N'Testo da visualizzare'),
  ('DD7971F0-F743-464F-9111-AB776BB18A79', N'Diritti fascicolo (ditte associate a gruppo)'),
  ('DDDEE880-A1E8-4EF1-A6ED-819F39B88A59', N'Max record visibili sulle griglie'),
  ('DE0F601F-350B-4646-8B22-BFF4DCBBCCFC', N'Diritti tabella di base (ditte associate a gruppo)'),
  ('DE6AB37C-F923-46C2-8F16-0A3770169CAB', N'Esporta il file'),
  ('DE73F127-BF16-4383-A659-218024047976', N'Anno'),
  ('DEA00657-1DF1-45E1-A0D9-2BCA78FE0F01', N'Num. min anni di verifica'),
  ('DED8CB08-8C02-4DAE-A6B9-10AC15284698', N'Log'),
  ('DF058B76-366F-4551-824B-FD11CC53D4E7', N'Barcode personalizzato: Crea/Aggiorna vista in Business - Crea barcode in business file'),
  ('DF54638A-19AA-4287-AB16-15A69E26EFA5', N'Tabelle base'),
  ('DF6762E9-95F1-4BEF-BB6B-1E00CB922C3F', N'Categoria'),
  ('DF9C28BD-446C-4455-AD9D-48C0CD5329F8', N'Invia i documenti a Fenberia'),
  ('DFE48B7D-F695-45BA-B706-63F3660E334E', N'Gruppo gestione ricerche'),
  ('DFEED849-F45B-40D5-97FC-CF174AA93177', N'Note'),
  ('E0F06C8E-7A90-4B3E-A6B8-06B4DBCEFBDE', N'Ditta Business File'),
  ('E1177DDF-C310-4D16-B9EF-5D4F78697A7D', N'Stato attuale:'),
  ('E1210624-EBA8-4F5F-A828-78D95C07114D', N'Disabilita controllo categorie'),
  ('E13C4345-77AB-4DD5-8A77-33198BFA4C7B', N'Aggiorna stato fattura'),
  ('E1BEAF95-A9FA-44DF-B272-376902D13C48', N'Ditte'),
  ('E1EDE92F-283D-4D52-A582-0462162D1278', N'Apri cartella destinazione file(s) .zip al termine dell''elaborazione'),
  ('E22ED00D-F4F9-48EA-B2E9-7240B266BFE1', N'Gestione Watermark'),
  ('E2322B2D-14A7-4EAA-896E-FE65C71598EC', N'Fatturazione elettronica'),
  ('E2373F63-A7E9-4C03-BEF3-C3631F89D962', N'Gruppi'),
  ('E2655C9F-2882-4772-BAE9-AF4C90136AD8', N'Sincronizza PEC'),
  ('E26C569D-030E-41BC-9F1E-201BC7A157CB', N'SALVA NUOVA ED ESCI'),
  ('E2BF5CE8-7447-45F2-98F8-B3323656CC3E', N'Nuovo'),
  ('E2D6A097-FD25-4912-A023-5F72CACE2D14', N'Struttura'),
  ('E34F27C1-03D7-4192-A2CC-89946C5B1E99', N'Archivia Fatture Elettroniche Ricevute in Business File'),
  ('E3675C7F-D57F-40C5-8568-CAE574A62053', N'Cartella input (cartella in cui devono risiedere i file da analizzare)'),
  ('E3A0B4C8-DA17-4831-AF79-72EB4BE5F72A', N'Log Privacy e General Data Protection Regulation (GDPR) '),
  ('E4281CD5-AE23-4DAB-B1C7-B5173D971C65', N'Deseleziona lettura'),
  ('E46A40E0-ADA3-4DAE-B273-42DB1BA4AC0C', N'Attività aperte'),
  ('E4F33600-5ADF-4DEF-BF4D-98D05A84DE10', N'Admin Tools'),
  ('E5654D45-A4D4-43B5-906A-9264B5089727', N'Impostazioni archiviazione'),
  ('E584EE24-7E4C-419F-976D-C4CB28976399', N'SALVA NUOVA ED ESCI'),
  ('E58589F7-B53B-4C3C-B661-0E51CC8D33EB', N'Dominio'),
  ('E60E73A8-A43E-4260-BA8C-30E19D8994F0', N'Aggiorna'),
  ('E6290BFC-EE3F-4CE4-B3A1-4ED90F2FC16F', N'Aggiornamenti automatici'),
  ('E649DC79-5A50-461A-BDC5-3693A530BBA4', N'Log GDPR'),
  ('E6575BB5-D723-49ED-9137-39AD74C45D0A', N'Super utente Work Flow'),
  ('E6945E28-70D7-426B-8765-39CADB5752D8', N'Strumenti'),
  ('E73E9AED-C1F2-4A11-8C3B-1E3F0F2FDC16', N'Parametri macchina'),
  ('E7770CFD-1815-4F2D-9E0D-96667FE0FF07', N'Visibilità'),
  ('E7F2FC03-8E53-46EA-9B56-ACDD93C9B9BA', N'Cerca fascicoli'),
  ('E82AF53E-0279-4A1B-B640-FB88C6023A81', N'Abilita creazione anteprime in filtri'),
  ('E8395DA4-7101-465E-A3DD-A90BD1C3B503', N'Associazione database Azienda'),
  ('E84587C6-C3D6-4A7A-974B-C55AAA7130B8', N'Seleziona lettura'),
  ('E93B9149-C6FD-4072-94CF-290558221C8F', N'Install'),
  ('E9923ECF-FEF8-4521-B5C4-C59E98FB7695', N'Stampa file di log'),
  ('E9AE06A5-B712-45D9-92EE-0B04BEAB70FD', N'Modalità operativa'),
  ('E9B36BF5-CE20-4981-97AD-F15FD8661EC2', N'Oggetto'),
  ('EA91A6FB-D78C-47A8-B12B-981E035EE8E1', N'Num. gg per avviso'),
  ('EAF0802E-7DAB-4493-9765-2EE88DFB3E6B', N'Apri nel visualizzatore'),
  ('EB075E3F-7FA2-42CA-BE52-D4A21909E4DA', N'GG. Stima'),
  ('EB1761F1-DC7F-46AE-A098-05188646F89B', N'CANCELLA CAMPO'),
  ('EBDB29A0-0CA6-455D-9D0F-6279E64BAE59', N'Categoria'),
  ('ECB9D6AD-1496-4A36-8EC9-3F3E39A0938E', N'Conferma attività'),
  ('ECD9B3E9-EFD8-4E99-9EE5-BEA89F2A5682', N'Gruppo utenti'),
  ('ECF85E45-E1E1-42D2-9A54-42B120413BD1', N'Riapertura del lotto'),
  ('ECFBB370-F26A-4164-A2D1-271F4E9EBC84', N'Stato attuale:'),
  ('ED45592A-8C2C-4122-AA46-5788C1BE73C4', N'Intervallo in minuti per controllo Aggiornamenti (0=disabilitato)'),
  ('ED6C455E-B1DA-4C5B-83B5-18673A987A6A', N'PIN'),
  ('EDFA5B6C-1AEA-4488-A970-34E62796E80F', N'Ditta corrente'),
  ('EE2CA810-5CDF-4C76-9215-738DEA5F2DA6', N'Controlli su certificati'),
  ('EE316EF1-6A52-4B14-AE96-0783291B1D61', N'Cambio ditta'),
  ('EEB388E0-2A71-4D01-B1ED-1539AD6FE771', N'Elabora Fatture Emesse'),
  ('EED7B18D-5A71-42A9-A22E-F1EDEEA26018', N'Notifiche campi'),
  ('EEDA52DE-BAA9-4DA4-A11E-083CEFBB66A8', N'Integrazione'),
  ('EF1E084E-323F-423B-A760-348E3B9A8631', N'Diritti categoria - Ditta'),
  ('EFD4E8E2-A208-4DEC-A99F-4B3AA548EAD9', N'Elabora'),
  ('F0D9C623-B152-477A-81D7-02B6F50EA93E', N'Fatture elettroniche notifiche'),
  ('F18599EC-A277-455C-8DAF-8B3AEAE58033', N'Doc. Numero'),
  ('F191119C-6D23-4C2D-993A-D4CED8F87E18', N'Abilita Filtri'),
  ('F1F9445C-5F91-4C48-BE29-9E0574607E0D', N'Magic number'),
  ('F243F486-9D44-4333-B123-7222530310AA', N'Scelta campi per categoria'),
  ('F28950E3-7406-4D1F-B4FD-8389C5B565A8', N'Visualizza log'),
  ('F29233C9-5E76-41A5-822D-D06123686609', N'Salva'),
  ('F2C67610-B899-4758-9065-F988F671DBAD', N'Conferma'),
  ('F311E0FE-D73D-4B21-A974-814B9BAF12CA', N'Abilita Active Directory'),
  ('F33D3CCE-1180-4AAB-8869-C8BD537B52E0', N'Cartelle di archiviazione e aggiornamento'),
  ('F33E28C6-8EC8-41CB-94A9-E298BDACCA82', N'Campi utilizzabili'),
  ('F37BF8DD-9C16-45F9-9EA5-5FAFFEAEFD54', N'Controllo validità certificato firma digitale'),
  ('F389C685-0D3D-4420-8F88-40EEA3862BB4', N'Data creazione'),
  ('F41420BC-ED2D-4954-9E51-7ADF85B4A431', N'Descrizione'),
  ('F41A39C2-510E-42B3-AE6E-4545837E62C8', N'Parametri di Business File'),
  ('F4595E02-CD90-4D68-BEF4-2C90185C2995', N'Indice PdD'),
  ('F4807379-9CED-4D71-9B0B-94FD30675752', N'Cartella base lotti firmati'),
  ('F50EBEE4-C93D-43D6-8177-10080C06850F', N'Diritti fascicolo - Ditta'),
  ('F51D7DA7-B042-4433-9439-1E27B11E6BF0', N'Associazione database Archivio Procedure'),
  ('F52C6A34-D4A4-41C5-B2D4-9F1F91E3346B', N'Note 2'),
  ('F5440BD2-5FD3-4264-9604-D636D8B94645', N'Oggetto'),
  ('F5837018-9EAA-4B7D-AC09-2E63A0329152', N'Procedure manuali'),
  ('F5B88550-46D8-41C5-A5B5-2243B35D9696', N'Attiva integrazione'),
  ('F5E1BCCB-E039-4965-8C12-96827F02182A', N'Gestione task workflow'),
  ('F65A8C2B-8408-4B07-AE61-384E204EA24E', N'Inserimento di una copertina nel file .pdf'),
  ('F6F3D3E8-A0F3-405C-9B95-E6BCC2BE635F', N'Modello di partenza'),
  ('F7A937EB-B9A8-4253-AC26-95B50F989C96', N'Edit campi aggiuntivi'),
  ('F7B6B532-C66B-4061-8612-6AAF6E3205D6', N'Percorsi'),
  ('F7C43065-1747-4A02-93B1-662B3EA8CDFA', N'Verifica configurazione Ambiente Locale'),
  ('F840732C-0D93-49C0-B33B-B43D3BDC5D53', N'Data chiusura'),
  ('F8680EF6-A36E-4DBD-943C-02B96726C925', N'Stretch immagine'),
  ('F86E7E2B-2709-4FC3-AF26-4914E3E61309', N'Desktop'),
  ('F9B63793-C1E2-4A31-8498-0BDE27241AB3', N'Importa da fascicoli'),
  ('F9DEE86D-AFA4-48CC-9140-9DBFF04C60F7', N'Codice Categoria'),
  ('FA257F38-74A0-47F9-87D9-B76C2C97D33A', N'OK'),
  ('FA5E011A-5B72-4766-A4A5-90785FF21B84', N'Titolare licenza d''uso'),
  ('FA99BB6E-5A2F-4573-B719-27180DBDECC8', N'Aggiorna attributi da integrazione'),
  ('FAB71264-06E6-4663-92F9-FF7B7AF15F7A', N'Duplica impostazioni'),
  ('FB15886E-C1B1-48EF-8ED9-D631CD2E9F4A', N'Percentuale di tolleranza minima'),
  ('FB4557E5-5031-4803-BEF0-C87ABAD51EFD', N'Notifiche'),
  ('FC1E5EB0-D5E2-40B3-B085-F14706E2FA81', N'Visualizza file firmato'),
  ('FC74DABA-37BC-47E5-BA24-72B69B16C798', N'Seleziona fascicolo - categoria'),
  ('FCC78300-D817-433D-A40D-1C41F10A1D1E', N'Procedure Manuali'),
  ('FD403660-8AD0-44DE-B5B4-BB470DCF4C19', N'Utente'),
  ('FD9D1743-B451-4829-BB8E-C9A0732A8D22', N'Forza chiusura'),
  ('FE20A985-E009-415E-A92C-0633A2C2F068', N'E-mail PEC'),
  ('FE386EFE-566E-4D59-BFCE-13DEDB4DC8DC', N'Campo doc Serie'),
  ('FE5E8060-DBF2-4D01-9B86-E2075B95D5A0', N'Avanzato'),
  ('FE6CAC46-4E8D-462E-A2B6-191A3FB9976F', N'Modifica'),
  ('FEBFB48B-2D81-4A19-97F3-8DBE97F3368B', N'Informazioni'),
  ('FF338475-5C7B-4860-A071-2B6D8FC100ED', N'Guida in linea'),
  ('FF7C7820-EE4C-4240-8D58-0569F2977F09', N'Importa dati'),
  ('FFD4BA18-ED83-4DAF-AAEB-DC5005B1B35C', N'Categoria')
GO
-- The licence refusals the login can show (ClsSecurity.LeggiLicenzaDaDB), by their enumErrore number (IdProgr).
INSERT INTO [dbo].[FW_Messaggi] ([IdMessaggio], [IdProgr], [Testo]) VALUES
  ('A5EBEE89-48F2-4EDC-8E10-F2F2FD82FE29', 564, N'Dati dei moduli acquistati non presenti'),
  ('E26079DF-9684-4843-81CE-0261BD91A4A9', 1993, N'Dati di licenza non corretti'),
  ('D6363F13-3690-41F3-8678-91825B90D08B', 2434, N'Licenza scaduta'),
  ('59E469DF-5228-4F06-B54B-5A859F410E3D', 2529, N'Dati di licenza mancanti nel database')
GO
-- The document search's title and its three kinds of search: frm_RicercaDocumenti writes its caption as
-- "<title> : <kind>" on every search and stops without them; the kinds are named as its tool windows.
INSERT INTO [dbo].[FW_Messaggi] ([IdMessaggio], [Testo]) VALUES
  ('2C28DBE4-C97B-4675-A487-EEF073B69DEB', N'Ricerca documenti'),
  ('427B044F-0B1F-4D33-A558-EEE8655A2149', N'Ricerca testuale'),
  ('65226486-E566-4CAE-A2A9-7A7DC4145E4A', N'Ricerca per categoria'),
  ('D5310055-39D3-4F83-982D-272B2962F0F1', N'Ricerca estesa')
GO
-- Tables of the DocEasy state alignment read and written by ClsFE_Doceasy (050), beside
-- FE_Allineamento_Documenti of the main schema.
CREATE TABLE [dbo].[FE_Allineamento_Elab_Log] (
  [IdElaborazione] INT NOT NULL,
  [DataLog] DATETIME NULL,
  [Messaggio] NVARCHAR(MAX) NULL
)
GO
CREATE TABLE [dbo].[FE_Allineamento_Log] (
  [IdBusinessFile] INT NULL,
  [IdDocEasy] INT NULL,
  [NumeroDocumento] NVARCHAR(50) NULL,
  [DataDocumento] DATETIME NULL,
  [CodiceCategoria] INT NULL,
  [ChiaveRecordCategoria] INT NULL,
  [Piattaforma] NVARCHAR(2) NULL,
  [Log] NVARCHAR(MAX) NULL
)
GO
