-- 008 FRMQQMAPX (XML mapping of the e-invoices): the rules and their parameters, and the lists they are
-- built from (XML sections and their fields, operation types, business tables; the document types,
-- LANBERIA_FE_TabTipork, come with the integration update).
IF OBJECT_ID('LANBERIA_FE_Map_Xml_Regole') IS NULL CREATE TABLE LANBERIA_FE_Map_Xml_Regole (
  rg_idregola int IDENTITY(1,1) PRIMARY KEY,
  codditt varchar(12) NOT NULL,
  rg_idsezxml int NOT NULL DEFAULT 0,
  rg_idtipoopz varchar(1) NOT NULL DEFAULT '',
  rg_ordineapp int NOT NULL DEFAULT 0,
  rg_dtiniziovalidita datetime NULL,
  rg_dtfinevalidita datetime NULL,
  rg_note varchar(4000) NULL,
  rg_conto int NOT NULL DEFAULT 0,
  rg_tipork varchar(1) NOT NULL DEFAULT '',
  rg_codtpbf int NOT NULL DEFAULT 0,
  rg_serie varchar(3) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_Xml_RegoleDett') IS NULL CREATE TABLE LANBERIA_FE_Map_Xml_RegoleDett (
  dr_idregola int NOT NULL,
  dr_riga int NOT NULL,
  dr_idsezdett int NOT NULL DEFAULT 0,
  dr_tipovalore varchar(1) NOT NULL DEFAULT 'F',
  dr_valore varchar(5000) NULL,
  dr_idtabellabus int NOT NULL DEFAULT 0,
  dr_campo varchar(128) NULL,
  dr_ordineapp int NOT NULL DEFAULT 0,
  PRIMARY KEY (dr_idregola, dr_riga)
);
IF OBJECT_ID('LANBERIA_FE_Map_Xml_Sezioni') IS NULL CREATE TABLE LANBERIA_FE_Map_Xml_Sezioni (
  sz_idsezxml int NOT NULL PRIMARY KEY,
  sz_descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_Xml_SezioniDett') IS NULL CREATE TABLE LANBERIA_FE_Map_Xml_SezioniDett (
  sf_idsezdett int NOT NULL PRIMARY KEY,
  sf_idsezxml int NOT NULL,
  sf_descrizione varchar(255) NOT NULL DEFAULT '',
  sf_tipodato varchar(20) NOT NULL DEFAULT 'varchar',
  sf_lunghezza int NOT NULL DEFAULT 0
);
IF OBJECT_ID('LANBERIA_FE_Map_Xml_TabelleBus') IS NULL CREATE TABLE LANBERIA_FE_Map_Xml_TabelleBus (
  tx_idtabellabus int NOT NULL PRIMARY KEY,
  tx_idsezxml int NOT NULL,
  tx_descrizione varchar(128) NOT NULL
);
IF OBJECT_ID('LANBERIA_FE_Map_Xml_TipiOperazioni') IS NULL CREATE TABLE LANBERIA_FE_Map_Xml_TipiOperazioni (
  to_idtipoopz varchar(1) NOT NULL PRIMARY KEY,
  to_descrizione varchar(255) NOT NULL DEFAULT ''
);
IF OBJECT_ID('LANBERIA_FE_Map_Xml_SezioniTipiOperazioni') IS NULL CREATE TABLE LANBERIA_FE_Map_Xml_SezioniTipiOperazioni (
  so_idsezxml int NOT NULL,
  so_idtipoopz varchar(1) NOT NULL
);
