-- 009 FRMQQREMF: the run log of the mass registration of received invoices.
CREATE TABLE LANBERIA_FEPA_RegLog (
  codditt varchar(12) NOT NULL,
  lg_data datetime NOT NULL,
  lg_ora varchar(8) NOT NULL DEFAULT '',
  lg_utente varchar(20) NOT NULL DEFAULT '',
  lg_record varchar(50) NOT NULL DEFAULT '',
  lg_operazione varchar(50) NOT NULL DEFAULT '',
  lg_tipo varchar(3) NOT NULL DEFAULT '',
  lg_descrizione varchar(4000) NOT NULL DEFAULT ''
);
-- host ERP tables
CREATE TABLE CAUCSET (
  cs_codcauc int NOT NULL,
  cs_riga int NOT NULL,
  cs_darave varchar(1) NOT NULL DEFAULT '',
  cs_conto int NOT NULL DEFAULT 0,
  cs_autdescau int NOT NULL DEFAULT 0,
  PRIMARY KEY (cs_codcauc, cs_riga)
);
