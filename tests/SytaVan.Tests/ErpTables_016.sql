-- 016 (NSO order console): the suite's NSO tables as CLEQQCNSO/CLDQQCNSO use them, added to those of ErpTables.sql.
ALTER TABLE LANBERIA_NSO_Order ADD or_id_doc_provider int NOT NULL DEFAULT 0;
ALTER TABLE LANBERIA_NSO_Order ADD or_provider varchar(3) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_utente_import varchar(20) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_data_ricezione datetime NULL;
ALTER TABLE LANBERIA_NSO_Order ADD or_nomefile varchar(255) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_order_type_code varchar(10) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_note varchar(1000) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_deliveryterms_specialterms varchar(255) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_buyer_customer_party_partyname_name varchar(255) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_buyer_customer_party_tax_schema_company_id varchar(50) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_accounting_customer_party_endpoint_id varchar(100) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_accounting_customer_party_partyname_name varchar(255) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_accounting_customer_party_tax_schema_company_id varchar(50) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_seller_supplier_party_endpoint_id varchar(100) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_note_utente varchar(1000) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_utente_assegnazione varchar(20) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_Order ADD or_data_assegnazione datetime NULL;
ALTER TABLE LANBERIA_NSO_Order ADD or_datascarico datetime NULL;
ALTER TABLE LANBERIA_NSO_AdditionalDocumentReference ADD dr_nomefile varchar(255) NOT NULL DEFAULT '';
ALTER TABLE LANBERIA_NSO_AdditionalDocumentReference ADD dr_attachment varbinary(max) NULL;
CREATE TABLE LANBERIA_NSO_SBD (
  codditt varchar(12) NOT NULL,
  sb_id_sbd int NOT NULL,
  sb_sender varchar(100) NOT NULL DEFAULT '',
  sb_receiver varchar(100) NOT NULL DEFAULT '',
  sb_instance_identifier varchar(100) NOT NULL DEFAULT '',
  sb_creation_date datetime NULL,
  PRIMARY KEY (codditt, sb_id_sbd)
);
CREATE TABLE LANBERIA_NSO_Order_Line (
  codditt varchar(12) NOT NULL,
  ol_id_nso int NOT NULL,
  ol_id_sbd int NOT NULL,
  ol_id_line int NOT NULL,
  ol_line_id varchar(50) NOT NULL DEFAULT '',
  ol_item_name varchar(255) NOT NULL DEFAULT '',
  ol_item_code varchar(50) NOT NULL DEFAULT '',
  ol_quantity decimal(18,6) NOT NULL DEFAULT 0,
  ol_unit_code varchar(10) NOT NULL DEFAULT '',
  ol_price_amount decimal(18,6) NOT NULL DEFAULT 0,
  ol_line_extension_amount decimal(18,2) NOT NULL DEFAULT 0,
  ol_delivery_date datetime NULL,
  PRIMARY KEY (codditt, ol_id_nso, ol_id_sbd, ol_id_line)
);
CREATE TABLE LANBERIA_NSO_Stato (
  st_id_stato int NOT NULL PRIMARY KEY,
  st_descrizione varchar(50) NOT NULL DEFAULT ''
);
INSERT INTO LANBERIA_NSO_Stato (st_id_stato, st_descrizione) VALUES (1, 'Inserito'), (2, 'Evaso parzialmente'), (3, 'Evaso'), (4, 'Chiuso a saldo');
CREATE TABLE LANBERIA_NSO_Log (
  lg_nomefile varchar(255) NOT NULL DEFAULT '',
  lg_descrizione_operazione varchar(50) NOT NULL DEFAULT '',
  lg_esito varchar(20) NOT NULL DEFAULT '',
  lg_descrizione varchar(4000) NOT NULL DEFAULT '',
  lg_provider varchar(3) NOT NULL DEFAULT '',
  lg_utente varchar(20) NOT NULL DEFAULT '',
  lg_ditta varchar(12) NOT NULL DEFAULT '',
  lg_azienda varchar(100) NOT NULL DEFAULT '',
  lg_id_sbd int NOT NULL DEFAULT 0,
  lg_id_nso int NOT NULL DEFAULT 0,
  lg_id_adr int NOT NULL DEFAULT 0,
  lg_id_processo int NOT NULL DEFAULT 0,
  lg_data datetime NULL
);
CREATE TABLE LANBERIA_FE_Parametri (
  codditt varchar(12) NOT NULL,
  hh_codice varchar(50) NOT NULL,
  hh_valore varchar(255) NOT NULL DEFAULT '',
  hh_descrizione varchar(255) NOT NULL DEFAULT '',
  hh_gruppo varchar(50) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, hh_codice)
);
-- host ERP tables
ALTER TABLE tabanaz ADD tb_azcodf varchar(255) NOT NULL DEFAULT '';
