-- 019 FRMQQFAEP (received e-invoice console): the suite's tables it reads and writes, only the columns the code uses.
CREATE TABLE LANBERIA_FEPA_Fatture (
  codditt varchar(12) NOT NULL, ie_nome_fattura varchar(100) NOT NULL, ie_id_sdi varchar(50) NOT NULL DEFAULT '',
  ie_codfisc varchar(30) NULL, ie_piva varchar(30) NULL, ie_ragSoc varchar(200) NULL, ie_nome varchar(100) NULL, ie_cognome varchar(100) NULL,
  ie_contoBus int NOT NULL DEFAULT 0, ie_tipoDoc varchar(10) NULL, ie_tipoDocBus varchar(1) NULL, ie_numDoc varchar(20) NULL,
  ie_numDocBus int NOT NULL DEFAULT 0, ie_serieBus varchar(3) NULL, ie_dataDoc datetime NULL, ie_numPar varchar(20) NULL,
  ie_numParBus int NOT NULL DEFAULT 0, ie_serieParBus varchar(3) NULL, ie_dataPar datetime NULL, ie_totale decimal(18,4) NOT NULL DEFAULT 0,
  ie_dataScarico datetime NULL, ie_stato varchar(1) NOT NULL DEFAULT ' ', ie_accettatoDaSdi varchar(1) NULL, ie_versTracciato varchar(20) NULL,
  ie_file_name varchar(200) NULL, ie_motivo_rif varchar(255) NULL, ie_note varchar(max) NULL, ie_notificaInviata varchar(1) NOT NULL DEFAULT 'N',
  ie_msgIdComm varchar(100) NULL, ie_uMsgIdPec varchar(200) NULL, ie_legataMano varchar(1) NOT NULL DEFAULT 'N', ie_noteManuali varchar(max) NULL,
  ie_lotto_numFatt varchar(20) NULL, ie_lotto_annoFatt int NOT NULL DEFAULT 0, ie_lotto_posizFatt int NOT NULL DEFAULT 0,
  ie_id_provider varchar(20) NULL, ie_id_doc_provider varchar(50) NULL, ie_anno_protocollo int NOT NULL DEFAULT 0, ie_progr_protocollo int NOT NULL DEFAULT 0,
  ie_nome_lotto_rif varchar(100) NULL, ie_numAllegati int NOT NULL DEFAULT 0, ie_esenzioneN6 int NOT NULL DEFAULT 0,
  ie_numreg int NOT NULL DEFAULT 0, ie_datreg datetime NULL, ie_tiporkDocMag varchar(1) NOT NULL DEFAULT ' ', ie_annoDocMag int NOT NULL DEFAULT 0,
  ie_serieDocMag varchar(3) NOT NULL DEFAULT ' ', ie_numDocDocMag int NOT NULL DEFAULT 0, ie_Id_DatiGenerali int NOT NULL DEFAULT 0,
  ie_statoContabile int NULL, ie_operatoreAssegnato varchar(50) NULL, ie_codModelloContabile int NULL DEFAULT 0,
  ie_modelloAutomatico varchar(1) NOT NULL DEFAULT 'N', ie_docStampato varchar(1) NOT NULL DEFAULT 'N', ie_selezionaSftp int NULL, ie_Prog int NULL,
  ie_tregiva varchar(1) NULL, ie_nregiva int NULL, ie_numpro int NULL, ie_alfpro varchar(10) NULL, ie_dtcomiva datetime NULL, ie_escomp int NULL,
  ie_idproces int NOT NULL DEFAULT 0, ie_pn_descr varchar(100) NULL,
  PRIMARY KEY (codditt, ie_nome_fattura, ie_id_sdi));
CREATE TABLE LANBERIA_FEPA_Lotti (
  lo_nome_fattura varchar(100) NOT NULL, lo_idSdi varchar(50) NOT NULL, lo_versTracciato varchar(20) NULL, lo_file_name varchar(200) NULL,
  lo_accettatoDaSdi varchar(1) NULL, lo_fatt_firm varbinary(max) NULL, lo_id_provider varchar(20) NULL, lo_id_doc_provider varchar(50) NULL,
  PRIMARY KEY (lo_nome_fattura, lo_idSdi));
CREATE TABLE LANBERIA_FEPA_Notifiche (
  fnp_idNotifica int IDENTITY(1,1) PRIMARY KEY, fnp_nome_fattura varchar(100) NULL, fnp_idSdi varchar(50) NULL, fnp_tipo varchar(1) NULL,
  fnp_dataArrivoMail datetime NULL, fnp_xml varchar(max) NULL, fnp_tipoPec int NULL, fnp_oggetto varchar(500) NULL, fnp_tipoSDI int NULL,
  fnp_errori varchar(max) NULL, fnp_descrizione varchar(max) NULL, fnp_uIdNotifica varchar(200) NULL);
CREATE TABLE LANBERIA_FEPA_Notifiche_Numeratori (
  fnn_nome_fattura varchar(100) NOT NULL, fnn_idsdi varchar(50) NOT NULL, fnn_numeratore varchar(10) NULL, PRIMARY KEY (fnn_nome_fattura, fnn_idsdi));
CREATE TABLE LANBERIA_FEPA_ModelliRegistrazione (
  codditt varchar(12) NOT NULL, tb_codmodello int NOT NULL, tb_descrmodello varchar(100) NULL, tb_regauto varchar(1) NULL, tb_tipodocumento varchar(1) NULL,
  tb_causale int NULL, tb_dtinival datetime NULL, tb_dtfinval datetime NULL, PRIMARY KEY (codditt, tb_codmodello));
CREATE TABLE LANBERIA_FEPA_ModelliFornitori (
  codditt varchar(12) NOT NULL, mf_codmodello int NOT NULL, mf_codconto int NOT NULL, mf_default varchar(1) NULL, mf_dtinival datetime NULL, mf_dtfinval datetime NULL,
  PRIMARY KEY (codditt, mf_codmodello, mf_codconto));
CREATE TABLE LANBERIA_FE_StatiContabili_Visibilita (ditta varchar(12) NOT NULL, utente varchar(50) NOT NULL, Id_StatoContabile int NOT NULL, PRIMARY KEY (ditta, utente, Id_StatoContabile));
CREATE TABLE LANBERIA_FE_Header (ID_DatiGenerali int NOT NULL PRIMARY KEY, SistemaEmittente varchar(10) NULL);
CREATE TABLE LANBERIA_FE_DatiRiepilogo (ID_DatiRiepilogo int IDENTITY(1,1) PRIMARY KEY, ID_DatiGenerali int NOT NULL, Natura varchar(10) NULL);
CREATE TABLE LANBERIA_FE_AnagraExt (codditt varchar(12) NOT NULL, hh_conto int NOT NULL, hh_parivalternativa varchar(30) NULL, PRIMARY KEY (codditt, hh_conto));
CREATE TABLE LANBERIA_FE_Parametri (
  codditt varchar(12) NOT NULL, hh_codice varchar(50) NOT NULL, hh_valore varchar(max) NULL, hh_descrizione varchar(max) NULL, hh_gruppo varchar(100) NULL,
  PRIMARY KEY (codditt, hh_codice));
CREATE TABLE LANBERIA_FEPA_Log (lg_id int IDENTITY(1,1) PRIMARY KEY, lg_nome_fattura varchar(100) NULL, lg_idsdi varchar(50) NULL, lg_descrizione varchar(max) NULL, lg_data datetime NULL);
