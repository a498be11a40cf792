-- The suite's own ERP tables that these plug-ins read and write (the columns they use). In an installed
-- ERP they come with the integration update (issue 11); the tests create them beside the host's tables.
CREATE TABLE LANBERIA_FE_StatoContabile (
  tb_IdStatoContabile int NOT NULL PRIMARY KEY,
  tb_Descrizione varchar(100) NOT NULL DEFAULT '',
  tb_FatturaRegistrabile varchar(1) NOT NULL DEFAULT 'N',
  tb_OrdineVisualizzazione int NOT NULL DEFAULT 0,
  tb_backcolor int NOT NULL DEFAULT 0
);
CREATE TABLE LANBERIA_FEPA_SchemiFattureDifferite (
  codditt varchar(12) NOT NULL,
  tb_codschema int NOT NULL,
  tb_desschema varchar(100) NOT NULL DEFAULT '',
  tb_note varchar(200) NOT NULL DEFAULT '',
  tb_codicecommessa varchar(1) NOT NULL DEFAULT 'N',
  tb_numerodocumento varchar(50) NOT NULL DEFAULT '',
  tb_prezzounitario varchar(1) NOT NULL DEFAULT 'N',
  tb_prezzocalcolato varchar(1) NOT NULL DEFAULT 'N',
  tb_periodo_di_competenza varchar(1) NOT NULL DEFAULT 'N',
  tb_aliquota_iva varchar(1) NOT NULL DEFAULT 'N',
  tb_codice_articolo_barcode varchar(1) NOT NULL DEFAULT 'N',
  tb_codice_articolo_fornitore varchar(1) NOT NULL DEFAULT 'N',
  tb_codice_articolo_nostro varchar(1) NOT NULL DEFAULT 'N',
  tb_altridati_codart_barcode varchar(1) NOT NULL DEFAULT 'N',
  tb_altridati_codart_fornitore varchar(1) NOT NULL DEFAULT 'N',
  tb_altridati_codart_nostro varchar(1) NOT NULL DEFAULT 'N',
  tb_contabilizzazione_automatica varchar(1) NOT NULL DEFAULT 'N',
  tb_articolo_codice_tipo varchar(50) NOT NULL DEFAULT '',
  tb_ultagg datetime NULL,
  tb_operat varchar(20) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codschema)
);
CREATE TABLE LANBERIA_FE_MAP_DecodNumSerie (
  hh_coddecod varchar(50) NOT NULL PRIMARY KEY,
  hh_separatore varchar(5) NOT NULL DEFAULT ''
);
CREATE TABLE LANBERIA_NSO_Order (
  codditt varchar(12) NOT NULL,
  or_id_nso int NOT NULL,
  or_id_sbd int NOT NULL,
  or_id varchar(100) NOT NULL DEFAULT '',
  or_id_stato int NOT NULL DEFAULT 1,
  or_issue_date datetime NULL,
  or_originator_document_reference_id varchar(100) NOT NULL DEFAULT '',
  or_buyer_customer_party_endpoint_id varchar(100) NOT NULL DEFAULT '',
  or_conto_bus_cliente int NOT NULL DEFAULT 0,
  or_conto_bus_intestatario_fattura int NOT NULL DEFAULT 0,
  or_tax_amount decimal(18,2) NOT NULL DEFAULT 0,
  or_tax_exclusive_amountt decimal(18,2) NOT NULL DEFAULT 0,
  or_tax_inclusive_amount decimal(18,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, or_id_nso, or_id_sbd)
);
CREATE TABLE LANBERIA_NSO_AdditionalDocumentReference (
  codditt varchar(12) NOT NULL,
  dr_id_nso int NOT NULL,
  dr_id_sbd int NOT NULL,
  dr_id_adr int NOT NULL,
  dr_document_type varchar(50) NOT NULL DEFAULT '',
  dr_id varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, dr_id_nso, dr_id_sbd, dr_id_adr)
);
CREATE TABLE LANBERIA_NSO_OrderMovord (
  codditt varchar(12) NOT NULL,
  ot_id_nso int NOT NULL,
  ot_id_sbd int NOT NULL,
  ot_tipork varchar(1) NOT NULL,
  ot_anno int NOT NULL,
  ot_serie varchar(3) NOT NULL,
  ot_numord int NOT NULL,
  ot_riga int NOT NULL
);
