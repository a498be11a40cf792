-- 007 FRMQQFDIN: the delivery notes a received e-invoice names (with the invoice tables of ErpTables_024.sql).
IF OBJECT_ID('LANBERIA_FE_DatiDDT') IS NULL CREATE TABLE LANBERIA_FE_DatiDDT (
  ID_DatiGenerali int NOT NULL,
  ID_DatiDDT int NOT NULL,
  NumeroDDT varchar(20) NOT NULL DEFAULT '',
  DataDDT datetime NULL,
  PRIMARY KEY (ID_DatiGenerali, ID_DatiDDT)
);
IF OBJECT_ID('LANBERIA_FE_DatiDDT_Dett') IS NULL CREATE TABLE LANBERIA_FE_DatiDDT_Dett (
  ID_DatiGenerali int NOT NULL,
  ID_DatiDDT int NOT NULL DEFAULT 0,
  ID_DatiDDT_Dett int NOT NULL DEFAULT 0,
  RiferimentoNumeroLinea int NOT NULL
);
