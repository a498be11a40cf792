-- 015 FRMQQMAPT (e-invoice code mappings): the mapping tables the form edits and the FatturaPA code lists
-- (LANBERIA_FE_Map_D_*) its combos and checks read (the natures, LANBERIA_FE_Map_D_Natura, are 021's; the
-- company parameters, LANBERIA_FE_Parametri, come with the integration update).
IF OBJECT_ID('LANBERIA_FE_Map_ModalitaPagamento') IS NULL CREATE TABLE LANBERIA_FE_Map_ModalitaPagamento (
  ID_TipoPagamento smallint NOT NULL DEFAULT 0,
  ID_CodicePagamento smallint NOT NULL DEFAULT 0,
  ID_CodiceSottotipoPagamento smallint NOT NULL DEFAULT 0,
  ModalitaPagamento varchar(4) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FEPA_Map_ModalitaPagamento') IS NULL CREATE TABLE LANBERIA_FEPA_Map_ModalitaPagamento (
  ModalitaPagamentoFP varchar(4) NOT NULL,
  ID_TipoPagamentoFP smallint NOT NULL DEFAULT 0,
  ID_SottotipoPagamentoFP smallint NOT NULL DEFAULT 0
);
IF OBJECT_ID('LANBERIA_FE_Map_Natura') IS NULL CREATE TABLE LANBERIA_FE_Map_Natura (
  ID_CodiceIva smallint NOT NULL,
  Natura varchar(10) NOT NULL DEFAULT '',
  dt_ini_val datetime NULL,
  dt_fine_val datetime NULL,
  TipoDato varchar(10) NULL,
  RifNormativo varchar(60) NULL
);
IF OBJECT_ID('LANBERIA_FE_Map_CausaliPagamento') IS NULL CREATE TABLE LANBERIA_FE_Map_CausaliPagamento (
  Codice varchar(50) NOT NULL,
  CausalePagamento varchar(10) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_CondizioniPagamento') IS NULL CREATE TABLE LANBERIA_FE_Map_CondizioniPagamento (
  Codice varchar(50) NOT NULL,
  CondizionePagamento varchar(10) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_TipiCassa') IS NULL CREATE TABLE LANBERIA_FE_Map_TipiCassa (
  Codice varchar(50) NOT NULL,
  TipoCassa varchar(10) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_TipiRitenuta') IS NULL CREATE TABLE LANBERIA_FE_Map_TipiRitenuta (
  Codice varchar(50) NOT NULL,
  TipoRitenuta varchar(10) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_TipiDocumento') IS NULL CREATE TABLE LANBERIA_FE_Map_TipiDocumento (
  codditt varchar(12) NOT NULL,
  hh_tipork varchar(1) NOT NULL,
  hh_tipobf int NOT NULL DEFAULT 0,
  hh_tipo_doc_fe varchar(4) NOT NULL,
  hh_dt_ini_val datetime NOT NULL,
  hh_dt_fine_val datetime NOT NULL,
  hh_note varchar(255) NULL
);
IF OBJECT_ID('LANBERIA_FE_Map_Caratteri') IS NULL CREATE TABLE LANBERIA_FE_Map_Caratteri (
  ID_Char int NOT NULL,
  Carattere varchar(1) NOT NULL,
  Sostituzione varchar(1) NULL
);
IF OBJECT_ID('LANBERIA_FE_Map_TipiDocumento_Causali') IS NULL CREATE TABLE LANBERIA_FE_Map_TipiDocumento_Causali (
  Causale int NOT NULL,
  TipoDocumento varchar(4) NOT NULL,
  Fatt_NC varchar(1) NOT NULL DEFAULT 'F'
);
IF OBJECT_ID('LANBERIA_FE_Map_ContatoriPrimaNota') IS NULL CREATE TABLE LANBERIA_FE_Map_ContatoriPrimaNota (
  codditt varchar(12) NOT NULL,
  anno int NOT NULL,
  serie varchar(3) NOT NULL,
  TipoDocumento varchar(4) NOT NULL,
  numeratore int NOT NULL DEFAULT 0
);
IF OBJECT_ID('LANBERIA_FE_Map_D_ModalitaPagamento') IS NULL CREATE TABLE LANBERIA_FE_Map_D_ModalitaPagamento (
  ModalitaPagamento varchar(4) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_D_CausaliPagamento') IS NULL CREATE TABLE LANBERIA_FE_Map_D_CausaliPagamento (
  CausalePagamento varchar(10) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_D_CondizioniPagamento') IS NULL CREATE TABLE LANBERIA_FE_Map_D_CondizioniPagamento (
  CondizionePagamento varchar(10) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_D_TipiCassa') IS NULL CREATE TABLE LANBERIA_FE_Map_D_TipiCassa (
  TipoCassa varchar(10) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_D_TipiRitenuta') IS NULL CREATE TABLE LANBERIA_FE_Map_D_TipiRitenuta (
  TipoRitenuta varchar(10) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_D_TipiDocumento') IS NULL CREATE TABLE LANBERIA_FE_Map_D_TipiDocumento (
  TipoDocumento varchar(4) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT '',
  tipork_ammessi varchar(100) NOT NULL DEFAULT '',
  fl_acconto varchar(1) NOT NULL DEFAULT 'N'
);
