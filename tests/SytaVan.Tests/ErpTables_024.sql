-- 024 FRMQQFEIM / 007 FRMQQFDIN: the received e-invoices as the integration imports them (LANBERIA_FEPA_Fatture and
-- the LANBERIA_FE_* tables of one invoice), only the columns the two forms and their entities read and write.
IF OBJECT_ID('LANBERIA_FEPA_Fatture') IS NULL CREATE TABLE LANBERIA_FEPA_Fatture (
  codditt varchar(12) NOT NULL DEFAULT '',
  ie_nome_fattura varchar(255) NOT NULL,
  ie_id_sdi varchar(50) NOT NULL,
  ie_Id_DatiGenerali int NOT NULL DEFAULT 0,
  ie_dataScarico datetime NULL,
  ie_ragSoc varchar(255) NOT NULL DEFAULT '',
  ie_contoBus int NOT NULL DEFAULT 0,
  ie_tipoDoc varchar(10) NOT NULL DEFAULT '',
  ie_numDoc varchar(50) NOT NULL DEFAULT '',
  ie_dataDoc datetime NULL,
  ie_datReg datetime NULL,
  ie_dtcomiva datetime NULL,
  ie_escomp int NOT NULL DEFAULT 0,
  ie_SerieBus varchar(10) NOT NULL DEFAULT '',
  ie_NumDocBus int NOT NULL DEFAULT 0,
  ie_totale decimal(18,6) NOT NULL DEFAULT 0,
  ie_tiporkDocMag varchar(1) NOT NULL DEFAULT '',
  ie_annoDocMag int NOT NULL DEFAULT 0,
  ie_serieDocMag varchar(10) NOT NULL DEFAULT '',
  ie_numDocDocMag int NOT NULL DEFAULT 0,
  PRIMARY KEY (ie_nome_fattura, ie_id_sdi)
);
IF OBJECT_ID('LANBERIA_FE_Header') IS NULL CREATE TABLE LANBERIA_FE_Header (
  ID_DatiGenerali int NOT NULL PRIMARY KEY
);
IF OBJECT_ID('LANBERIA_FE_DatiGenerali') IS NULL CREATE TABLE LANBERIA_FE_DatiGenerali (
  ID_DatiGenerali int NOT NULL PRIMARY KEY,
  TipoDocumento varchar(10) NOT NULL DEFAULT '',
  Numero varchar(50) NOT NULL DEFAULT '',
  Data datetime NULL,
  ImportoBollo decimal(18,6) NOT NULL DEFAULT 0,
  ImportoTotaleDocumento decimal(18,6) NOT NULL DEFAULT 0
);
IF OBJECT_ID('LANBERIA_FE_DatiRiepilogo') IS NULL CREATE TABLE LANBERIA_FE_DatiRiepilogo (
  ID_DatiGenerali int NOT NULL,
  ID_DatiRiepilogo int NOT NULL,
  AliquotaIVA decimal(18,6) NOT NULL DEFAULT 0,
  Natura varchar(10) NULL,
  ImponibileImporto decimal(18,6) NOT NULL DEFAULT 0,
  Imposta decimal(18,6) NOT NULL DEFAULT 0,
  RiferimentoNormativo varchar(255) NULL,
  PRIMARY KEY (ID_DatiGenerali, ID_DatiRiepilogo)
);
IF OBJECT_ID('LANBERIA_FE_DatiPagamento') IS NULL CREATE TABLE LANBERIA_FE_DatiPagamento (
  ID_DatiGenerali int NOT NULL,
  ID_DatiPagamento int NOT NULL,
  CondizioniPagamento varchar(10) NOT NULL DEFAULT '',
  PRIMARY KEY (ID_DatiGenerali, ID_DatiPagamento)
);
IF OBJECT_ID('LANBERIA_FE_DettPagamento') IS NULL CREATE TABLE LANBERIA_FE_DettPagamento (
  ID_DatiGenerali int NOT NULL,
  ID_DatiPagamento int NOT NULL,
  ID_DettPagamento int NOT NULL DEFAULT 1,
  ModalitaPagamento varchar(10) NOT NULL DEFAULT '',
  CodicePagamento varchar(60) NULL,
  DataScadenzaPagamento datetime NULL,
  ImportoPagamento decimal(18,6) NOT NULL DEFAULT 0,
  Beneficiario varchar(200) NULL,
  IstitutoFinanziario varchar(80) NULL,
  IBAN varchar(34) NULL
);
IF OBJECT_ID('LANBERIA_FE_Map_D_TipiDocumento') IS NULL CREATE TABLE LANBERIA_FE_Map_D_TipiDocumento (
  TipoDocumento varchar(10) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_D_Natura') IS NULL CREATE TABLE LANBERIA_FE_Map_D_Natura (
  Natura varchar(10) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_D_CondizioniPagamento') IS NULL CREATE TABLE LANBERIA_FE_Map_D_CondizioniPagamento (
  CondizionePagamento varchar(10) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_D_ModalitaPagamento') IS NULL CREATE TABLE LANBERIA_FE_Map_D_ModalitaPagamento (
  ModalitaPagamento varchar(10) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_AnagraExt') IS NULL CREATE TABLE LANBERIA_FE_AnagraExt (
  codditt varchar(12) NOT NULL,
  hh_conto int NOT NULL,
  hh_codschema int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, hh_conto)
);
IF OBJECT_ID('LANBERIA_FE_DettLinee') IS NULL CREATE TABLE LANBERIA_FE_DettLinee (
  ID_DatiGenerali int NOT NULL,
  ID_DettaglioLinee int NOT NULL,
  NumeroLinea int NOT NULL DEFAULT 0,
  Descrizione varchar(1000) NOT NULL DEFAULT '',
  Quantita decimal(18,6) NOT NULL DEFAULT 0,
  UnitaMisura varchar(10) NOT NULL DEFAULT '',
  PrezzoUnitario decimal(18,6) NOT NULL DEFAULT 0,
  PrezzoTotale decimal(18,6) NOT NULL DEFAULT 0,
  AliquotaIVA decimal(18,6) NOT NULL DEFAULT 0,
  Natura varchar(10) NULL,
  PRIMARY KEY (ID_DatiGenerali, ID_DettaglioLinee)
);
IF OBJECT_ID('LANBERIA_FE_DatiOrdineAcq') IS NULL CREATE TABLE LANBERIA_FE_DatiOrdineAcq (
  ID_DatiGenerali int NOT NULL,
  ID_DatiOrdineAcquisto int NOT NULL,
  IdDocumento varchar(20) NULL,
  Data datetime NULL,
  PRIMARY KEY (ID_DatiGenerali, ID_DatiOrdineAcquisto)
);
IF OBJECT_ID('LANBERIA_FE_RifNuLinOrdAcq') IS NULL CREATE TABLE LANBERIA_FE_RifNuLinOrdAcq (
  ID_DatiGenerali int NOT NULL,
  ID_DatiOrdineAcquisto int NOT NULL,
  RiferimentoNumeroLinea int NOT NULL
);
IF OBJECT_ID('LANBERIA_FE_ScontoMaggRighe') IS NULL CREATE TABLE LANBERIA_FE_ScontoMaggRighe (
  ID_DatiGenerali int NOT NULL,
  ID_DettaglioLinee int NOT NULL,
  tipo varchar(2) NOT NULL DEFAULT '',
  Percentuale decimal(18,6) NOT NULL DEFAULT 0
);
