-- 021 FRMQQMRFP: the journal-entry models of received invoices (header, counter-accounts, suppliers,
-- VAT lines) and the e-invoice VAT natures they refer to.
CREATE TABLE LANBERIA_FEPA_ModelliRegistrazione (
  codditt varchar(12) NOT NULL,
  tb_codmodello int NOT NULL,
  tb_descrmodello varchar(50) NOT NULL DEFAULT '',
  tb_nota varchar(50) NOT NULL DEFAULT '',
  tb_causale int NOT NULL DEFAULT 0,
  tb_tipodocumento varchar(1) NOT NULL DEFAULT ' ',
  tb_regauto varchar(1) NOT NULL DEFAULT 'N',
  tb_operat varchar(20) NOT NULL DEFAULT '',
  tb_ultagg datetime NULL,
  tb_dtinival datetime NULL,
  tb_dtfinval datetime NULL,
  tb_tipocontrop int NOT NULL DEFAULT 1,
  tb_periodocomp varchar(1) NOT NULL DEFAULT ' ',
  tb_periodocomp_default_xml varchar(1) NOT NULL DEFAULT 'A',
  PRIMARY KEY (codditt, tb_codmodello)
);
CREATE TABLE LANBERIA_FEPA_MODELLI_CONTROP (
  codditt varchar(12) NOT NULL,
  mc_codmodello int NOT NULL,
  mc_riga int NOT NULL,
  mc_codcontocontr int NOT NULL DEFAULT 0,
  mc_percentuale decimal(18,6) NOT NULL DEFAULT 0,
  mc_codcena int NOT NULL DEFAULT 0,
  mc_codcfam varchar(20) NOT NULL DEFAULT '',
  mc_contoana int NOT NULL DEFAULT 0,
  mc_commessa int NOT NULL DEFAULT 0,
  mc_cacodcaca int NOT NULL DEFAULT 0,
  mc_cacoddivi int NOT NULL DEFAULT 0,
  mc_cacodstab int NOT NULL DEFAULT 0,
  mc_cacodart varchar(50) NOT NULL DEFAULT '',
  mc_cacodcli int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, mc_codmodello, mc_riga)
);
CREATE TABLE LANBERIA_FEPA_ModelliFornitori (
  codditt varchar(12) NOT NULL,
  mf_codmodello int NOT NULL,
  mf_riga int NOT NULL,
  mf_codconto int NOT NULL DEFAULT 0,
  mf_dtinival datetime NULL,
  mf_dtfinval datetime NULL,
  mf_default varchar(1) NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, mf_codmodello, mf_riga)
);
CREATE TABLE LANBERIA_FEPA_MODELLI_IVA (
  codditt varchar(12) NOT NULL,
  mi_codmodello int NOT NULL,
  mi_riga int NOT NULL,
  mi_codiva int NOT NULL DEFAULT 0,
  mi_aliqiva decimal(18,6) NOT NULL DEFAULT 0,
  mi_tipacq varchar(1) NOT NULL DEFAULT 'N',
  mi_flcee varchar(1) NOT NULL DEFAULT '',
  mi_natura varchar(4) NOT NULL DEFAULT ' ',
  mi_rifnormativo varchar(100) NOT NULL DEFAULT ' ',
  PRIMARY KEY (codditt, mi_codmodello, mi_riga)
);
CREATE TABLE LANBERIA_FE_Map_D_Natura (
  Natura varchar(4) NOT NULL PRIMARY KEY,
  Descrizione varchar(255) NOT NULL DEFAULT ''
);
-- host ERP tables
ALTER TABLE anagra ADD an_partite varchar(1) NOT NULL DEFAULT 'N';
ALTER TABLE tabciva ADD tb_tipacq varchar(1) NOT NULL DEFAULT ' ';
ALTER TABLE tabciva ADD tb_rilanacq varchar(1) NOT NULL DEFAULT ' ';
ALTER TABLE tabcauc ADD tb_flriten varchar(1) NOT NULL DEFAULT 'N';
