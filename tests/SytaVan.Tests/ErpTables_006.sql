-- 006 e-invoice console (FRMQQCOFE / CLEQQCOFE / CLDQQCOFE): the suite's tables, view and functions it reads and writes.
CREATE TABLE LANBERIA_FE_TestMag (
  codditt varchar(12) NOT NULL, hh_prog int, hh_tipork varchar(1), hh_anno int, hh_serie varchar(3), hh_numdoc int,
  hh_tipodoc varchar(1), hh_tipodocpn varchar(4), hh_xxconto int, hh_xxconto_des varchar(80), hh_xxdatdoc datetime,
  hh_xxtotdoc decimal(18,2), hh_Id_DatiGenerali int, hh_Id_BusinessFile int, hh_Obbl_CIG varchar(1), hh_xxbollo decimal(18,2),
  hh_bolloindoc varchar(1), hh_xxtipobf int, hh_xxtipobf_des varchar(80), hh_xxdest int, hh_xxdest_des varchar(80),
  hh_xxpiva varchar(20), hh_xxcodfis varchar(20), hh_note varchar(200), hh_beneficiario varchar(200), hh_causale varchar(200),
  hh_note_descr varchar(200), hh_path_xml_sim varchar(260), hh_di_prot_tel varchar(50), hh_di_prot_tel2 varchar(50),
  hh_dichiarazione_intento int, hh_descrizione_nc varchar(200), hh_contopn int, hh_num_fatt_manuale varchar(20)
);
CREATE TABLE LANBERIA_FE_TabTipork (
  hh_tipork varchar(1) NOT NULL, hh_descr varchar(50)
);
CREATE TABLE LANBERIA_FE_Parametri (
  codditt varchar(12) NOT NULL, hh_anno int, hh_codice varchar(50), hh_valore varchar(255), hh_descrizione varchar(255), hh_gruppo varchar(50)
);
CREATE TABLE LANBERIA_FE_DatiGenerali (
  ID_DatiGenerali int NOT NULL, TipoDocumento varchar(4), mancata_ricezione varchar(1)
);
CREATE TABLE LANBERIA_FE_DatiOrdineAcq (
  Id_DatiGenerali int NOT NULL, Id_DatiOrdineAcquisto int NOT NULL, IdDocumento varchar(20), Data datetime, NumItem varchar(20),
  CodiceCommessaConvenzione varchar(100), CodiceCUP varchar(15), CodiceCIG varchar(15)
);
CREATE TABLE LANBERIA_FE_RifNuLinOrdAcq (
  Id_DatiGenerali int NOT NULL, Id_DatiOrdineAcquisto int NOT NULL, RiferimentoNumeroLinea int
);
CREATE TABLE LANBERIA_FE_DatiFattureColl (
  Id_DatiGenerali int NOT NULL, ID_DatiFattureCollegate int NOT NULL, IdDocumento varchar(20), Data datetime, NumItem varchar(20),
  CodiceCommessaConvenzione varchar(100), CodiceCUP varchar(15), CodiceCIG varchar(15), ElementiRettificati varchar(1000), Manuale varchar(1)
);
CREATE TABLE LANBERIA_FE_Allegati (
  ID_DatiGenerali int NOT NULL, ID_Allegati int NOT NULL, NomeAttachment varchar(260), Manuale varchar(1), DaPrimaNota varchar(1)
);
-- The customers' e-invoicing view of the accounts (state A = active; type A = public administration, P = private).
CREATE VIEW LANBERIA_vw_AnagraExt AS
SELECT codditt, an_conto AS hh_conto, 0 AS hh_destdiv, 'A' AS hh_stato,
  CASE WHEN RTRIM(ISNULL(an_coduffpa, '')) <> '' THEN 'A' ELSE 'P' END AS hh_tipo
FROM anagra;
-- 'S' when the console's document is a self-invoice or an integration (TD16-TD19).
CREATE FUNCTION fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione (@codditt varchar(12), @tipork varchar(1), @anno int, @serie varchar(3), @numdoc int)
RETURNS varchar(1) AS
BEGIN
  RETURN (SELECT CASE WHEN EXISTS (SELECT 1 FROM LANBERIA_FE_TestMag F JOIN LANBERIA_FE_DatiGenerali G ON G.ID_DatiGenerali = F.hh_Id_DatiGenerali
    WHERE F.codditt = @codditt AND F.hh_tipork = @tipork AND F.hh_anno = @anno AND F.hh_serie = @serie AND F.hh_numdoc = @numdoc
    AND G.TipoDocumento IN ('TD16', 'TD17', 'TD18', 'TD19')) THEN 'S' ELSE 'N' END)
END;
-- The account a console document is invoiced to: the invoice account (tm_contfatt) when the ledger module is on and
-- it is set, else the document's account; with its destination.
CREATE FUNCTION Fnc_LANBERIA_FE_Conto (@codditt varchar(12), @tipork varchar(1), @anno int, @serie varchar(3), @numdoc int,
  @modulocoge varchar(1), @autofattura varchar(1), @senzatipobf varchar(1))
RETURNS TABLE AS RETURN
SELECT tm.codditt AS codditt,
  CASE WHEN @modulocoge = 'S' AND ISNULL(tm.tm_contfatt, 0) <> 0 THEN tm.tm_contfatt ELSE tm.tm_conto END AS hh_conto,
  tm.tm_conto AS hh_contotm, ISNULL(tm.tm_coddest, 0) AS hh_destdiv,
  CASE WHEN @modulocoge = 'S' THEN 1 ELSE 0 END AS hh_modulocogeattivo
FROM testmag tm
WHERE tm.codditt = @codditt AND tm.tm_tipork = @tipork AND tm.tm_anno = @anno AND tm.tm_serie = @serie AND tm.tm_numdoc = @numdoc;
-- The actions offered per starting state (FRMAZIONI); its rows come with the suite's integration update.
CREATE TABLE LANBERIA_FE_TabAzioni (
  hh_azione varchar(5) NOT NULL, hh_descr varchar(100), hh_tipo varchar(1), hh_stato varchar(3), hh_order int
);
-- One check run of FRMCHECKFE (cc_instid), its documents and their anomalies.
CREATE TABLE LANBERIA_FE_CheckConsolle (
  cc_instid int NOT NULL, codditt varchar(12), cc_Anomalia varchar(1000), xx_selezionato varchar(1), hh_prog int, hh_xxconto int,
  hh_xxconto_des varchar(80), hh_tipoDoc varchar(1), hh_tipork varchar(1), xx_tipork varchar(50), hh_anno int, hh_serie varchar(3),
  hh_numdoc int, xx_datdoc datetime, hh_xxtotdoc decimal(18,2), hh_Id_DatiGenerali int, hh_Id_BusinessFile int, hh_obbl_CIG varchar(1),
  xx_stato varchar(3), xx_stato_sdi varchar(50), hh_xxdest int, hh_xxdest_des varchar(80), hh_xxpiva varchar(20), hh_xxcodfis varchar(20),
  hh_xxtipobf int, hh_xxtipobf_des varchar(80), hh_bolloindoc varchar(1), hh_xxbollo decimal(18,2), xx_righe_cig int,
  hh_beneficiario varchar(200), hh_causale varchar(200), hh_note varchar(200), xx_stato_pa varchar(50), xx_stato_doceasy varchar(50),
  xx_nome_file_orig varchar(260), xx_id_sdi varchar(50), xx_data_invio_sdi datetime, xx_data_presa_carico_pa datetime,
  xx_u_msg_id_pec varchar(100), xx_data_gen_xml datetime, xx_tipo_arch varchar(1), hh_note_descr varchar(200), xx_tipo varchar(1),
  hh_num_fatt_manuale varchar(20), numeroregistrazione int, dataregistrazione datetime
);
-- The sending states of each provider (SDI, DocEasy), in display order.
CREATE TABLE LANBERIA_FE_StatiProvider (
  hh_provider varchar(20) NOT NULL, hh_codicestato varchar(50) NOT NULL, hh_descrizione varchar(100), hh_ordine int
);
