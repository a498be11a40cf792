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
-- Screen texts that the comment beside their GetMsg call gives or the screen's designer text shows (login, password change), and the format texts the screens fill in (program name, version, company code, the viewer's summary line per category), the e-invoice attribute update's captions; the other texts are not known here.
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
