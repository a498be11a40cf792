-- Stands in for the host ERP's own database tables that the Visual Basic plug-ins read and write,
-- with the columns they use (plain T-SQL for the SQL Server stand-in). Generated from the columns
-- named in the plug-ins' SQL; types follow the host's column naming (dates, counters, amounts, text).

CREATE TABLE anagra (
  codditt varchar(12) NOT NULL,
  an_partite varchar(1) NOT NULL DEFAULT 'N',
  an_abi varchar(255) NOT NULL DEFAULT '',
  an_accperidett varchar(255) NOT NULL DEFAULT '',
  an_banc1 varchar(255) NOT NULL DEFAULT '',
  an_banc2 varchar(255) NOT NULL DEFAULT '',
  an_blocco varchar(255) NOT NULL DEFAULT '',
  an_cab varchar(255) NOT NULL DEFAULT '',
  an_cap varchar(255) NOT NULL DEFAULT '',
  an_cin varchar(255) NOT NULL DEFAULT '',
  an_citta varchar(255) NOT NULL DEFAULT '',
  an_codanag int NOT NULL DEFAULT 0,
  an_codbanc int NOT NULL DEFAULT 0,
  an_codeori varchar(255) NOT NULL DEFAULT '',
  an_codfis varchar(255) NOT NULL DEFAULT '',
  an_codmast int NOT NULL DEFAULT 0,
  an_codpag int NOT NULL DEFAULT 0,
  an_codpcon int NOT NULL DEFAULT 0,
  an_codtpbf int NOT NULL DEFAULT 0,
  an_coduffpa varchar(255) NOT NULL DEFAULT '',
  an_cognome varchar(255) NOT NULL DEFAULT '',
  an_conto int NOT NULL,
  an_controp int NOT NULL DEFAULT 0,
  an_datfin datetime NULL,
  an_datini datetime NULL,
  an_descr1 varchar(255) NOT NULL DEFAULT '',
  an_descr2 varchar(255) NOT NULL DEFAULT '',
  an_destdomf int NOT NULL DEFAULT 0,
  an_destresan int NOT NULL DEFAULT 0,
  an_email varchar(255) NOT NULL DEFAULT '',
  an_emailpec varchar(255) NOT NULL DEFAULT '',
  an_estcodiso varchar(255) NOT NULL DEFAULT '',
  an_estpariva varchar(255) NOT NULL DEFAULT '',
  an_faxtlx varchar(255) NOT NULL DEFAULT '',
  an_flci varchar(255) NOT NULL DEFAULT '',
  an_giofiss int NOT NULL DEFAULT 0,
  an_indir varchar(255) NOT NULL DEFAULT '',
  an_mesees1 int NOT NULL DEFAULT 0,
  an_mesees2 int NOT NULL DEFAULT 0,
  an_nome varchar(255) NOT NULL DEFAULT '',
  an_pariva varchar(255) NOT NULL DEFAULT '',
  an_parivagi varchar(255) NOT NULL DEFAULT '',
  an_persfg varchar(255) NOT NULL DEFAULT '',
  an_prefiban varchar(255) NOT NULL DEFAULT '',
  an_profes varchar(255) NOT NULL DEFAULT '',
  an_prov varchar(255) NOT NULL DEFAULT '',
  an_rifriba varchar(255) NOT NULL DEFAULT '',
  an_stato varchar(255) NOT NULL DEFAULT '',
  an_status varchar(255) NOT NULL DEFAULT '',
  an_telef varchar(255) NOT NULL DEFAULT '',
  an_tipo varchar(255) NOT NULL DEFAULT '',
  an_titolo varchar(255) NOT NULL DEFAULT '',
  an_tpsogiva varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, an_conto)
);

CREATE TABLE anagca (
  codditt varchar(12) NOT NULL,
  ac_accperi varchar(255) NOT NULL DEFAULT '',
  ac_codpcca varchar(255) NOT NULL DEFAULT '',
  ac_contabft varchar(255) NOT NULL DEFAULT '',
  ac_conto int NOT NULL,
  ac_descr1 varchar(255) NOT NULL DEFAULT '',
  ac_di2dich varchar(255) NOT NULL DEFAULT '',
  ac_flci varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, ac_conto)
);

CREATE TABLE destdiv (
  codditt varchar(12) NOT NULL,
  dd_capdest varchar(255) NOT NULL DEFAULT '',
  dd_coddest int NOT NULL,
  dd_codfis varchar(255) NOT NULL DEFAULT '',
  dd_conto int NOT NULL,
  dd_estcodiso varchar(255) NOT NULL DEFAULT '',
  dd_estpariva varchar(255) NOT NULL DEFAULT '',
  dd_inddest varchar(255) NOT NULL DEFAULT '',
  dd_locdest varchar(255) NOT NULL DEFAULT '',
  dd_nomdest varchar(255) NOT NULL DEFAULT '',
  dd_pariva varchar(255) NOT NULL DEFAULT '',
  dd_prodest varchar(255) NOT NULL DEFAULT '',
  dd_stato varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, dd_conto, dd_coddest)
);

CREATE TABLE artico (
  codditt varchar(12) NOT NULL,
  ar_codalt varchar(255) NOT NULL DEFAULT '',
  ar_codappr varchar(255) NOT NULL DEFAULT '',
  ar_codart varchar(50) NOT NULL,
  ar_codtagl varchar(255) NOT NULL DEFAULT '',
  ar_descr varchar(255) NOT NULL DEFAULT '',
  ar_hhdoccompleta varchar(255) NOT NULL DEFAULT '',
  ar_proc varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, ar_codart)
);

CREATE TABLE analotti (
  codditt varchar(12) NOT NULL,
  alo_codalf varchar(255) NOT NULL DEFAULT '',
  alo_codart varchar(50) NOT NULL,
  alo_lotto int NOT NULL,
  PRIMARY KEY (codditt, alo_codart, alo_lotto)
);

CREATE TABLE commess (
  codditt varchar(12) NOT NULL,
  co_comme varchar(50) NOT NULL,
  co_descr1 varchar(255) NOT NULL DEFAULT '',
  co_fine_pagina varchar(255) NOT NULL DEFAULT '',
  co_inizio_pagina varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, co_comme)
);

CREATE TABLE leads (
  codditt varchar(12) NOT NULL,
  le_abi varchar(255) NOT NULL DEFAULT '',
  le_agente int NOT NULL DEFAULT 0,
  le_agente2 int NOT NULL DEFAULT 0,
  le_banc1 varchar(255) NOT NULL DEFAULT '',
  le_banc2 varchar(255) NOT NULL DEFAULT '',
  le_cab varchar(255) NOT NULL DEFAULT '',
  le_cap varchar(255) NOT NULL DEFAULT '',
  le_categ int NOT NULL DEFAULT 0,
  le_cell varchar(255) NOT NULL DEFAULT '',
  le_citta varchar(255) NOT NULL DEFAULT '',
  le_clascon varchar(255) NOT NULL DEFAULT '',
  le_clircodlprov varchar(255) NOT NULL DEFAULT '',
  le_clirdeleted varchar(255) NOT NULL DEFAULT '',
  le_clirdtua datetime NULL,
  le_clirupdated datetime NULL,
  le_codcana varchar(255) NOT NULL DEFAULT '',
  le_codcptr varchar(255) NOT NULL DEFAULT '',
  le_coddest int NOT NULL DEFAULT 0,
  le_codditt varchar(255) NOT NULL DEFAULT '',
  le_codfis varchar(255) NOT NULL DEFAULT '',
  le_codlead int NOT NULL,
  le_codling int NOT NULL DEFAULT 0,
  le_codpartn varchar(255) NOT NULL DEFAULT '',
  le_codperv varchar(255) NOT NULL DEFAULT '',
  le_contatt varchar(255) NOT NULL DEFAULT '',
  le_contattato varchar(255) NOT NULL DEFAULT '',
  le_conto int NOT NULL DEFAULT 0,
  le_descr1 varchar(255) NOT NULL DEFAULT '',
  le_descr2 varchar(255) NOT NULL DEFAULT '',
  le_email varchar(255) NOT NULL DEFAULT '',
  le_faxtlx varchar(255) NOT NULL DEFAULT '',
  le_idoutlo varchar(255) NOT NULL DEFAULT '',
  le_indir varchar(255) NOT NULL DEFAULT '',
  le_libint1 varchar(255) NOT NULL DEFAULT '',
  le_libstr1 varchar(255) NOT NULL DEFAULT '',
  le_listino int NOT NULL DEFAULT 0,
  le_nonint varchar(255) NOT NULL DEFAULT '',
  le_note varchar(255) NOT NULL DEFAULT '',
  le_note2 varchar(255) NOT NULL DEFAULT '',
  le_opinc varchar(255) NOT NULL DEFAULT '',
  le_opnome varchar(255) NOT NULL DEFAULT '',
  le_pariva varchar(255) NOT NULL DEFAULT '',
  le_privacy varchar(255) NOT NULL DEFAULT '',
  le_prov varchar(255) NOT NULL DEFAULT '',
  le_servdeleted varchar(255) NOT NULL DEFAULT '',
  le_servdtua datetime NULL,
  le_siglaric varchar(255) NOT NULL DEFAULT '',
  le_stato varchar(255) NOT NULL DEFAULT '',
  le_status varchar(255) NOT NULL DEFAULT '',
  le_telef varchar(255) NOT NULL DEFAULT '',
  le_titolo varchar(255) NOT NULL DEFAULT '',
  le_ultagg datetime NULL,
  le_usaem varchar(255) NOT NULL DEFAULT '',
  le_webpwd varchar(255) NOT NULL DEFAULT '',
  le_website varchar(255) NOT NULL DEFAULT '',
  le_webuid varchar(255) NOT NULL DEFAULT '',
  le_zona int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, le_codlead)
);

CREATE TABLE testmag (
  codditt varchar(12) NOT NULL,
  tm_abbuono decimal(18,6) NOT NULL DEFAULT 0,
  tm_alffat varchar(255) NOT NULL DEFAULT '',
  tm_alfpar varchar(255) NOT NULL DEFAULT '',
  tm_alfpro varchar(255) NOT NULL DEFAULT '',
  tm_annfat int NOT NULL DEFAULT 0,
  tm_anno int NOT NULL,
  tm_annpar int NOT NULL DEFAULT 0,
  tm_bolli decimal(18,6) NOT NULL DEFAULT 0,
  tm_bolliv decimal(18,6) NOT NULL DEFAULT 0,
  tm_cecodfis varchar(255) NOT NULL DEFAULT '',
  tm_ceidcodice varchar(255) NOT NULL DEFAULT '',
  tm_cocodfis varchar(255) NOT NULL DEFAULT '',
  tm_codbanc int NOT NULL DEFAULT 0,
  tm_codcena int NOT NULL DEFAULT 0,
  tm_coddest int NOT NULL DEFAULT 0,
  tm_codiva_1 int NOT NULL DEFAULT 0,
  tm_codntra varchar(255) NOT NULL DEFAULT '',
  tm_codpaga int NOT NULL DEFAULT 0,
  tm_codvalu int NOT NULL DEFAULT 0,
  tm_coidcodice varchar(255) NOT NULL DEFAULT '',
  tm_commeca int NOT NULL DEFAULT 0,
  tm_contfatt int NOT NULL DEFAULT 0,
  tm_conto int NOT NULL DEFAULT 0,
  tm_datapag datetime NULL,
  tm_datdoc datetime NULL,
  tm_datpar datetime NULL,
  tm_datreg datetime NULL,
  tm_datregef datetime NULL,
  tm_datsca_1 datetime NULL,
  tm_datsca_2 datetime NULL,
  tm_datsca_3 datetime NULL,
  tm_datsca_4 datetime NULL,
  tm_datsca_5 datetime NULL,
  tm_datsca_6 datetime NULL,
  tm_datsca_7 datetime NULL,
  tm_datsca_8 datetime NULL,
  tm_diffda decimal(18,6) NOT NULL DEFAULT 0,
  tm_diffiva decimal(18,6) NOT NULL DEFAULT 0,
  tm_dtcom_iva datetime NULL,
  tm_dtcomiva datetime NULL,
  tm_escomp int NOT NULL DEFAULT 0,
  tm_flcont varchar(255) NOT NULL DEFAULT '',
  tm_flscdb varchar(255) NOT NULL DEFAULT '',
  tm_imponib_1 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impsca_1 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impsca_2 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impsca_3 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impsca_4 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impsca_5 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impsca_6 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impsca_7 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impsca_8 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impscav_1 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impscav_2 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impscav_3 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impscav_4 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impscav_5 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impscav_6 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impscav_7 decimal(18,6) NOT NULL DEFAULT 0,
  tm_impscav_8 decimal(18,6) NOT NULL DEFAULT 0,
  tm_note varchar(255) NOT NULL DEFAULT '',
  tm_nregiva int NOT NULL DEFAULT 0,
  tm_numdoc int NOT NULL,
  tm_numdocex int NOT NULL DEFAULT 0,
  tm_numfat int NOT NULL DEFAULT 0,
  tm_numpar int NOT NULL DEFAULT 0,
  tm_numprot int NOT NULL DEFAULT 0,
  tm_numregef int NOT NULL DEFAULT 0,
  tm_pagato decimal(18,6) NOT NULL DEFAULT 0,
  tm_pagato2 decimal(18,6) NOT NULL DEFAULT 0,
  tm_proforma varchar(255) NOT NULL DEFAULT '',
  tm_resto decimal(18,6) NOT NULL DEFAULT 0,
  tm_riferim varchar(255) NOT NULL DEFAULT '',
  tm_scorpo varchar(255) NOT NULL DEFAULT '',
  tm_serie varchar(50) NOT NULL,
  tm_speacc decimal(18,6) NOT NULL DEFAULT 0,
  tm_speimb decimal(18,6) NOT NULL DEFAULT 0,
  tm_speinc decimal(18,6) NOT NULL DEFAULT 0,
  tm_speincv decimal(18,6) NOT NULL DEFAULT 0,
  tm_statocod varchar(255) NOT NULL DEFAULT '',
  tm_tipo varchar(255) NOT NULL DEFAULT '',
  tm_tipobf int NOT NULL DEFAULT 0,
  tm_tipork varchar(50) NOT NULL,
  tm_tiporkfat varchar(255) NOT NULL DEFAULT '',
  tm_tippaga_1 int NOT NULL DEFAULT 0,
  tm_tippaga_2 int NOT NULL DEFAULT 0,
  tm_tippaga_3 int NOT NULL DEFAULT 0,
  tm_tippaga_4 int NOT NULL DEFAULT 0,
  tm_tippaga_5 int NOT NULL DEFAULT 0,
  tm_tippaga_6 int NOT NULL DEFAULT 0,
  tm_tippaga_7 int NOT NULL DEFAULT 0,
  tm_tippaga_8 int NOT NULL DEFAULT 0,
  tm_totdoc decimal(18,6) NOT NULL DEFAULT 0,
  tm_totomag decimal(18,6) NOT NULL DEFAULT 0,
  tm_totomagv decimal(18,6) NOT NULL DEFAULT 0,
  tm_ultagg datetime NULL,
  tm_valuta int NOT NULL DEFAULT 0,
  tm_codiva_2 int NOT NULL DEFAULT 0,
  tm_codiva_3 int NOT NULL DEFAULT 0,
  tm_codiva_4 int NOT NULL DEFAULT 0,
  tm_codiva_5 int NOT NULL DEFAULT 0,
  tm_codiva_6 int NOT NULL DEFAULT 0,
  tm_codiva_7 int NOT NULL DEFAULT 0,
  tm_codiva_8 int NOT NULL DEFAULT 0,
  tm_imponib_2 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imponib_3 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imponib_4 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imponib_5 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imponib_6 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imponib_7 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imponib_8 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imposta_1 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imposta_2 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imposta_3 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imposta_4 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imposta_5 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imposta_6 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imposta_7 decimal(18,6) NOT NULL DEFAULT 0,
  tm_imposta_8 decimal(18,6) NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc)
);

CREATE TABLE movmag (
  codditt varchar(12) NOT NULL,
  mm_anno int NOT NULL,
  mm_codart varchar(255) NOT NULL DEFAULT '',
  mm_codcena int NOT NULL DEFAULT 0,
  mm_codiva int NOT NULL DEFAULT 0,
  mm_commeca int NOT NULL DEFAULT 0,
  mm_flstat varchar(255) NOT NULL DEFAULT '',
  mm_lotto int NOT NULL DEFAULT 0,
  mm_magaz int NOT NULL DEFAULT 0,
  mm_numdoc int NOT NULL,
  mm_numord int NOT NULL DEFAULT 0,
  mm_oranno int NOT NULL DEFAULT 0,
  mm_ornum int NOT NULL DEFAULT 0,
  mm_orriga int NOT NULL DEFAULT 0,
  mm_orserie varchar(255) NOT NULL DEFAULT '',
  mm_ortipo varchar(255) NOT NULL DEFAULT '',
  mm_riga int NOT NULL,
  mm_serie varchar(50) NOT NULL,
  mm_stasino varchar(255) NOT NULL DEFAULT '',
  mm_tipork varchar(50) NOT NULL,
  mm_quant decimal(18,6) NOT NULL DEFAULT 0,
  mm_prezzo decimal(18,6) NOT NULL DEFAULT 0,
  mm_descr varchar(255) NOT NULL DEFAULT '',
  mm_valore decimal(18,6) NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga)
);

CREATE TABLE testord (
  codditt varchar(12) NOT NULL,
  td_abband varchar(255) NOT NULL DEFAULT '',
  td_abbuono decimal(18,6) NOT NULL DEFAULT 0,
  td_abbuonov decimal(18,6) NOT NULL DEFAULT 0,
  td_abi varchar(255) NOT NULL DEFAULT '',
  td_alfpar varchar(255) NOT NULL DEFAULT '',
  td_anno int NOT NULL,
  td_annpar int NOT NULL DEFAULT 0,
  td_annull varchar(255) NOT NULL DEFAULT '',
  td_banc1 varchar(255) NOT NULL DEFAULT '',
  td_banc2 varchar(255) NOT NULL DEFAULT '',
  td_bolli decimal(18,6) NOT NULL DEFAULT 0,
  td_bolliv decimal(18,6) NOT NULL DEFAULT 0,
  td_ca varchar(255) NOT NULL DEFAULT '',
  td_cab varchar(255) NOT NULL DEFAULT '',
  td_cambio decimal(18,6) NOT NULL DEFAULT 0,
  td_ccambiati varchar(255) NOT NULL DEFAULT '',
  td_chiuso varchar(255) NOT NULL DEFAULT '',
  td_cig varchar(255) NOT NULL DEFAULT '',
  td_clidatrasf datetime NULL,
  td_codagen int NOT NULL DEFAULT 0,
  td_codagen2 int NOT NULL DEFAULT 0,
  td_codattp datetime NULL,
  td_codcfam varchar(255) NOT NULL DEFAULT '',
  td_codchia varchar(255) NOT NULL DEFAULT '',
  td_codcrac varchar(255) NOT NULL DEFAULT '',
  td_coddest int NOT NULL DEFAULT 0,
  td_coddest2 int NOT NULL DEFAULT 0,
  td_codditt varchar(255) NOT NULL DEFAULT '',
  td_codese int NOT NULL DEFAULT 0,
  td_codlead int NOT NULL DEFAULT 0,
  td_codoppo int NOT NULL DEFAULT 0,
  td_codpaga int NOT NULL DEFAULT 0,
  td_commeca int NOT NULL DEFAULT 0,
  td_confermato varchar(255) NOT NULL DEFAULT '',
  td_consggconf varchar(255) NOT NULL DEFAULT '',
  td_contfatt varchar(255) NOT NULL DEFAULT '',
  td_conto int NOT NULL DEFAULT 0,
  td_cup varchar(255) NOT NULL DEFAULT '',
  td_datconf datetime NULL,
  td_datcons datetime NULL,
  td_datevas datetime NULL,
  td_datord datetime NULL,
  td_datpar datetime NULL,
  td_datrila datetime NULL,
  td_desconsx varchar(255) NOT NULL DEFAULT '',
  td_desconto int NOT NULL DEFAULT 0,
  td_despagax varchar(255) NOT NULL DEFAULT '',
  td_flboll varchar(255) NOT NULL DEFAULT '',
  td_flevas varchar(255) NOT NULL DEFAULT '',
  td_flspinc varchar(255) NOT NULL DEFAULT '',
  td_flstam varchar(255) NOT NULL DEFAULT '',
  td_listino int NOT NULL DEFAULT 0,
  td_magaz2 int NOT NULL DEFAULT 0,
  td_modalt1 varchar(255) NOT NULL DEFAULT '',
  td_modalt2 varchar(255) NOT NULL DEFAULT '',
  td_modfatt varchar(255) NOT NULL DEFAULT '',
  td_modinst varchar(255) NOT NULL DEFAULT '',
  td_modresa varchar(255) NOT NULL DEFAULT '',
  td_modsped decimal(18,6) NOT NULL DEFAULT 0,
  td_note varchar(255) NOT NULL DEFAULT '',
  td_numdoc int NOT NULL DEFAULT 0,
  td_numord int NOT NULL,
  td_numordweb int NOT NULL DEFAULT 0,
  td_numpar int NOT NULL DEFAULT 0,
  td_numrda int NOT NULL DEFAULT 0,
  td_oggetto varchar(255) NOT NULL DEFAULT '',
  td_opevas varchar(255) NOT NULL DEFAULT '',
  td_opinc varchar(255) NOT NULL DEFAULT '',
  td_opnome varchar(255) NOT NULL DEFAULT '',
  td_opnomeinc varchar(255) NOT NULL DEFAULT '',
  td_oprila varchar(255) NOT NULL DEFAULT '',
  td_pathfile1 varchar(255) NOT NULL DEFAULT '',
  td_pathfile2 varchar(255) NOT NULL DEFAULT '',
  td_pathfilefin varchar(255) NOT NULL DEFAULT '',
  td_porto varchar(255) NOT NULL DEFAULT '',
  td_riferim varchar(255) NOT NULL DEFAULT '',
  td_rilasciato varchar(255) NOT NULL DEFAULT '',
  td_scont1 decimal(18,6) NOT NULL DEFAULT 0,
  td_scont2 decimal(18,6) NOT NULL DEFAULT 0,
  td_scopag varchar(255) NOT NULL DEFAULT '',
  td_scorpo varchar(255) NOT NULL DEFAULT '',
  td_serie varchar(50) NOT NULL,
  td_speacc decimal(18,6) NOT NULL DEFAULT 0,
  td_speaccv decimal(18,6) NOT NULL DEFAULT 0,
  td_speimb decimal(18,6) NOT NULL DEFAULT 0,
  td_speimbv decimal(18,6) NOT NULL DEFAULT 0,
  td_speinc decimal(18,6) NOT NULL DEFAULT 0,
  td_speincv decimal(18,6) NOT NULL DEFAULT 0,
  td_testonotacons varchar(255) NOT NULL DEFAULT '',
  td_testonotafat varchar(255) NOT NULL DEFAULT '',
  td_tipobf int NOT NULL DEFAULT 0,
  td_tipork varchar(50) NOT NULL,
  td_totdoc decimal(18,6) NOT NULL DEFAULT 0,
  td_totdocv decimal(18,6) NOT NULL DEFAULT 0,
  td_totlordo decimal(18,6) NOT NULL DEFAULT 0,
  td_totlordov decimal(18,6) NOT NULL DEFAULT 0,
  td_totmerce decimal(18,6) NOT NULL DEFAULT 0,
  td_totmercev decimal(18,6) NOT NULL DEFAULT 0,
  td_totomag decimal(18,6) NOT NULL DEFAULT 0,
  td_totomagv decimal(18,6) NOT NULL DEFAULT 0,
  td_ultagg datetime NULL,
  td_validgg varchar(255) NOT NULL DEFAULT '',
  td_valuta int NOT NULL DEFAULT 0,
  td_vers int NOT NULL DEFAULT 0,
  td_versweb int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord)
);

CREATE TABLE movord (
  codditt varchar(12) NOT NULL,
  mo_anno int NOT NULL,
  mo_codart varchar(255) NOT NULL DEFAULT '',
  mo_codcena int NOT NULL DEFAULT 0,
  mo_codcfam varchar(255) NOT NULL DEFAULT '',
  mo_codiva int NOT NULL DEFAULT 0,
  mo_commeca int NOT NULL DEFAULT 0,
  mo_commeca2 int NOT NULL DEFAULT 0,
  mo_confermato varchar(255) NOT NULL DEFAULT '',
  mo_datcons datetime NULL,
  mo_datfin datetime NULL,
  mo_datini datetime NULL,
  mo_descr varchar(255) NOT NULL DEFAULT '',
  mo_desint varchar(255) NOT NULL DEFAULT '',
  mo_fase int NOT NULL DEFAULT 0,
  mo_flevas varchar(255) NOT NULL DEFAULT '',
  mo_ktriga varchar(255) NOT NULL DEFAULT '',
  mo_magaz int NOT NULL DEFAULT 0,
  mo_magaz2 int NOT NULL DEFAULT 0,
  mo_matric varchar(255) NOT NULL DEFAULT '',
  mo_note varchar(255) NOT NULL DEFAULT '',
  mo_numdoc int NOT NULL DEFAULT 0,
  mo_numord int NOT NULL,
  mo_oqanno int NOT NULL DEFAULT 0,
  mo_oqnum int NOT NULL DEFAULT 0,
  mo_oqriga int NOT NULL DEFAULT 0,
  mo_oqserie varchar(255) NOT NULL DEFAULT '',
  mo_oqtipo varchar(255) NOT NULL DEFAULT '',
  mo_oqvers varchar(255) NOT NULL DEFAULT '',
  mo_prezzo decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva01 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva02 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva03 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva04 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva05 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva06 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva07 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva08 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva09 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva10 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva11 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva12 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva13 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva14 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva15 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva16 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva17 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva18 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva19 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva20 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva21 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva22 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva23 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quaeva24 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant01 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant02 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant03 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant04 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant05 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant06 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant07 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant08 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant09 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant10 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant11 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant12 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant13 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant14 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant15 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant16 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant17 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant18 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant19 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant20 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant21 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant22 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant23 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quant24 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre01 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre02 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre03 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre04 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre05 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre06 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre07 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre08 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre09 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre10 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre11 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre12 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre13 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre14 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre15 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre16 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre17 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre18 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre19 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre20 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre21 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre22 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre23 decimal(18,6) NOT NULL DEFAULT 0,
  mo_quapre24 decimal(18,6) NOT NULL DEFAULT 0,
  mo_riga int NOT NULL,
  mo_scont1 decimal(18,6) NOT NULL DEFAULT 0,
  mo_scont2 decimal(18,6) NOT NULL DEFAULT 0,
  mo_scont3 decimal(18,6) NOT NULL DEFAULT 0,
  mo_scont4 decimal(18,6) NOT NULL DEFAULT 0,
  mo_scont5 decimal(18,6) NOT NULL DEFAULT 0,
  mo_scont6 decimal(18,6) NOT NULL DEFAULT 0,
  mo_serie varchar(50) NOT NULL,
  mo_stasino varchar(255) NOT NULL DEFAULT '',
  mo_subcommeca varchar(255) NOT NULL DEFAULT '',
  mo_subcommeca2 varchar(255) NOT NULL DEFAULT '',
  mo_tipork varchar(50) NOT NULL,
  mo_valore decimal(18,6) NOT NULL DEFAULT 0,
  mo_valoremm decimal(18,6) NOT NULL DEFAULT 0,
  mo_vers int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga)
);

CREATE TABLE prinot (
  codditt varchar(12) NOT NULL,
  pn_alfdoc varchar(255) NOT NULL DEFAULT '',
  pn_alfpar varchar(255) NOT NULL DEFAULT '',
  pn_alfpro varchar(255) NOT NULL DEFAULT '',
  pn_annpar int NOT NULL DEFAULT 0,
  pn_avere decimal(18,6) NOT NULL DEFAULT 0,
  pn_avereval decimal(18,6) NOT NULL DEFAULT 0,
  pn_causale int NOT NULL DEFAULT 0,
  pn_codiva int NOT NULL DEFAULT 0,
  pn_conto int NOT NULL DEFAULT 0,
  pn_contocf int NOT NULL DEFAULT 0,
  pn_controp int NOT NULL DEFAULT 0,
  pn_csriga int NOT NULL DEFAULT 0,
  pn_darave varchar(255) NOT NULL DEFAULT '',
  pn_dare decimal(18,6) NOT NULL DEFAULT 0,
  pn_dareval decimal(18,6) NOT NULL DEFAULT 0,
  pn_datdoc datetime NULL,
  pn_datdocu datetime NULL,
  pn_datfin datetime NULL,
  pn_datini datetime NULL,
  pn_datpart datetime NULL,
  pn_datreg datetime NOT NULL,
  pn_descr varchar(255) NOT NULL DEFAULT '',
  pn_escomp int NOT NULL DEFAULT 0,
  pn_ieddatregr datetime NULL,
  pn_imponib decimal(18,6) NOT NULL DEFAULT 0,
  pn_importo decimal(18,6) NOT NULL DEFAULT 0,
  pn_nregiva int NOT NULL DEFAULT 0,
  pn_numdoc int NOT NULL DEFAULT 0,
  pn_numpar int NOT NULL DEFAULT 0,
  pn_numpart int NOT NULL DEFAULT 0,
  pn_numpro int NOT NULL DEFAULT 0,
  pn_numreg int NOT NULL,
  pn_riga int NOT NULL,
  pn_serieum varchar(255) NOT NULL DEFAULT '',
  pn_tmanno int NOT NULL DEFAULT 0,
  pn_tmnumdoc int NOT NULL DEFAULT 0,
  pn_tmserie varchar(255) NOT NULL DEFAULT '',
  pn_tmtipork varchar(255) NOT NULL DEFAULT '',
  pn_tregiva int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, pn_datreg, pn_numreg, pn_riga)
);

CREATE TABLE moviva (
  codditt varchar(12) NOT NULL,
  mi_alfpro varchar(255) NOT NULL DEFAULT '',
  mi_aliqiva decimal(18,6) NOT NULL DEFAULT 0,
  mi_causale int NOT NULL DEFAULT 0,
  mi_codiva int NOT NULL DEFAULT 0,
  mi_codmodello int NOT NULL DEFAULT 0,
  mi_datreg datetime NOT NULL,
  mi_dtcomiva datetime NULL,
  mi_escomp int NOT NULL DEFAULT 0,
  mi_flcee varchar(255) NOT NULL DEFAULT '',
  mi_idriga int NOT NULL DEFAULT 0,
  mi_imponib decimal(18,6) NOT NULL DEFAULT 0,
  mi_importo decimal(18,6) NOT NULL DEFAULT 0,
  mi_natura varchar(255) NOT NULL DEFAULT '',
  mi_nregiva int NOT NULL DEFAULT 0,
  mi_numpro int NOT NULL DEFAULT 0,
  mi_numreg int NOT NULL,
  mi_rifnormativo varchar(255) NOT NULL DEFAULT '',
  mi_riga int NOT NULL,
  mi_tipacq varchar(255) NOT NULL DEFAULT '',
  mi_tregiva int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, mi_datreg, mi_numreg, mi_riga)
);

CREATE TABLE scaden (
  codditt varchar(12) NOT NULL,
  sc_abi varchar(255) NOT NULL DEFAULT '',
  sc_alfdoc varchar(255) NOT NULL DEFAULT '',
  sc_alfpar varchar(255) NOT NULL DEFAULT '',
  sc_annpar int NOT NULL DEFAULT 0,
  sc_banc1 varchar(255) NOT NULL DEFAULT '',
  sc_banc2 varchar(255) NOT NULL DEFAULT '',
  sc_cab varchar(255) NOT NULL DEFAULT '',
  sc_causale int NOT NULL DEFAULT 0,
  sc_cin varchar(255) NOT NULL DEFAULT '',
  sc_codpaga int NOT NULL DEFAULT 0,
  sc_codstpg int NOT NULL DEFAULT 0,
  sc_conto int NOT NULL DEFAULT 0,
  sc_darave varchar(255) NOT NULL DEFAULT '',
  sc_datdoc datetime NULL,
  sc_datreg datetime NULL,
  sc_datsca datetime NULL,
  sc_datscadorig datetime NULL,
  sc_dtprevip datetime NULL,
  sc_fldis varchar(255) NOT NULL DEFAULT '',
  sc_flsaldato datetime NULL,
  sc_flsta varchar(255) NOT NULL DEFAULT '',
  sc_iban varchar(255) NOT NULL DEFAULT '',
  sc_impfat decimal(18,6) NOT NULL DEFAULT 0,
  sc_importo decimal(18,6) NOT NULL DEFAULT 0,
  sc_importoda decimal(18,6) NOT NULL DEFAULT 0,
  sc_insolu varchar(255) NOT NULL DEFAULT '',
  sc_integr varchar(255) NOT NULL DEFAULT '',
  sc_mg varchar(255) NOT NULL DEFAULT '',
  sc_numcc int NOT NULL DEFAULT 0,
  sc_numdoc int NOT NULL DEFAULT 0,
  sc_numpar int NOT NULL DEFAULT 0,
  sc_numprot int NOT NULL DEFAULT 0,
  sc_numreg int NOT NULL DEFAULT 0,
  sc_prefiban varchar(255) NOT NULL DEFAULT '',
  sc_salcon varchar(255) NOT NULL DEFAULT '',
  sc_tippaga int NOT NULL DEFAULT 0,
  sc_ultagg datetime NULL,
  sc_tipork varchar(255) NOT NULL DEFAULT '',
  sc_anno int NOT NULL DEFAULT 0,
  sc_serie varchar(255) NOT NULL DEFAULT '',
  sc_riga int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt)
);

CREATE TABLE tabanaz (
  codditt varchar(12) NOT NULL,
  tb_azrags varchar(255) NOT NULL DEFAULT '',
  tb_azrags1 varchar(255) NOT NULL DEFAULT '',
  tb_azpiva varchar(255) NOT NULL DEFAULT '',
  tb_azcodf varchar(255) NOT NULL DEFAULT '',
  tb_azcodpcon varchar(255) NOT NULL DEFAULT '',
  tb_azcodpcca varchar(255) NOT NULL DEFAULT '',
  tb_aznazion1 varchar(255) NOT NULL DEFAULT '',
  tb_codesco varchar(255) NOT NULL DEFAULT '',
  tb_escomp int NOT NULL DEFAULT 0,
  tb_escompp int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt)
);

-- The company the launcher opens (its setting Ditta).
IF NOT EXISTS (SELECT 1 FROM tabanaz WHERE codditt = 'DEMO') INSERT INTO tabanaz (codditt, tb_azrags) VALUES ('DEMO', 'DEMO');

-- The company's further settings (024 reads ac_contabft, 006 ac_di2dich).
CREATE TABLE anaditac (
  codditt varchar(12) NOT NULL,
  ac_contabft varchar(1) NOT NULL DEFAULT 'S',
  ac_di2dich varchar(1) NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt)
);

CREATE TABLE tabciva (
  codditt varchar(12) NOT NULL,
  tb_tipacq varchar(1) NOT NULL DEFAULT ' ',
  tb_rilanacq varchar(1) NOT NULL DEFAULT ' ',
  tb_codciva int NOT NULL,
  tb_desciva varchar(255) NOT NULL DEFAULT '',
  tb_aliq decimal(18,6) NOT NULL DEFAULT 0,
  tb_desmaga varchar(255) NOT NULL DEFAULT '',
  tb_revcharge varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codciva)
);

CREATE TABLE tabpaga (
  codditt varchar(12) NOT NULL,
  tb_codpaga int NOT NULL,
  tb_despaga varchar(255) NOT NULL DEFAULT '',
  tb_codstpg int NOT NULL DEFAULT 0,
  tb_codtpbf int NOT NULL DEFAULT 0,
  tb_tippaga int NOT NULL DEFAULT 0,
  tb_numrate int NOT NULL DEFAULT 1,
  tb_ggprima int NOT NULL DEFAULT 0,
  tb_ggrate int NOT NULL DEFAULT 30,
  tb_finemese char(1) NOT NULL DEFAULT 'N',
  tb_ivaprima char(1) NOT NULL DEFAULT 'N',
  tb_decpaga int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, tb_codpaga)
);

CREATE TABLE tabstpg (
  codditt varchar(12) NOT NULL,
  tb_codstpg int NOT NULL,
  tb_desstpg varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codstpg)
);

CREATE TABLE tabcauc (
  codditt varchar(12) NOT NULL,
  tb_flriten varchar(1) NOT NULL DEFAULT 'N',
  tb_codcauc int NOT NULL,
  tb_descauc varchar(255) NOT NULL DEFAULT '',
  tb_caucaca int NOT NULL DEFAULT 0,
  tb_numregi int NOT NULL DEFAULT 0,
  tb_numregi2 int NOT NULL DEFAULT 0,
  tb_segnoiva varchar(255) NOT NULL DEFAULT '',
  tb_segnoiva2 varchar(255) NOT NULL DEFAULT '',
  tb_tipmov varchar(255) NOT NULL DEFAULT '',
  tb_tipreg varchar(255) NOT NULL DEFAULT '',
  tb_seqobb varchar(1) NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, tb_codcauc)
);

CREATE TABLE tabesco (
  codditt varchar(12) NOT NULL,
  tb_codesco int NOT NULL,
  tb_desesco varchar(255) NOT NULL DEFAULT '',
  tb_dtfieser datetime NULL,
  tb_dtineser datetime NULL,
  tb_escomp int NOT NULL DEFAULT 0,
  tb_escompp int NOT NULL DEFAULT 0,
  tb_gestcadp varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codesco)
);

CREATE TABLE tabtpbf (
  codditt varchar(12) NOT NULL,
  tb_codtpbf int NOT NULL,
  tb_destpbf varchar(255) NOT NULL DEFAULT '',
  tb_flacconto int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, tb_codtpbf)
);

CREATE TABLE tabcena (
  codditt varchar(12) NOT NULL,
  tb_codcena int NOT NULL,
  tb_descena varchar(255) NOT NULL DEFAULT '',
  tb_artfam varchar(255) NOT NULL DEFAULT '',
  tb_codcfam varchar(255) NOT NULL DEFAULT '',
  tb_coddica varchar(255) NOT NULL DEFAULT '',
  tb_coddicv varchar(255) NOT NULL DEFAULT '',
  tb_coddivi varchar(255) NOT NULL DEFAULT '',
  tb_codmaga varchar(255) NOT NULL DEFAULT '',
  tb_codsett varchar(255) NOT NULL DEFAULT '',
  tb_codstab varchar(255) NOT NULL DEFAULT '',
  tb_codtcdc varchar(255) NOT NULL DEFAULT '',
  tb_contoripa int NOT NULL DEFAULT 0,
  tb_descfam varchar(255) NOT NULL DEFAULT '',
  tb_desmaga varchar(255) NOT NULL DEFAULT '',
  tb_mastroripa varchar(255) NOT NULL DEFAULT '',
  tb_naltro varchar(255) NOT NULL DEFAULT '',
  tb_nmq varchar(255) NOT NULL DEFAULT '',
  tb_nomresp varchar(255) NOT NULL DEFAULT '',
  tb_nteste varchar(255) NOT NULL DEFAULT '',
  tb_origripa varchar(255) NOT NULL DEFAULT '',
  tb_tipcena varchar(255) NOT NULL DEFAULT '',
  tb_tipripa varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codcena)
);

CREATE TABLE tabcfam (
  codditt varchar(12) NOT NULL,
  tb_codcfam varchar(20) NOT NULL,
  tb_descfam varchar(255) NOT NULL DEFAULT '',
  tb_codcena int NOT NULL DEFAULT 0,
  tb_codmaga varchar(255) NOT NULL DEFAULT '',
  tb_descena varchar(255) NOT NULL DEFAULT '',
  tb_desmaga varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codcfam)
);

CREATE TABLE tabdivi (
  codditt varchar(12) NOT NULL,
  tb_coddivi int NOT NULL,
  tb_desdivi varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_coddivi)
);

CREATE TABLE tabstab (
  codditt varchar(12) NOT NULL,
  tb_codstab varchar(20) NOT NULL,
  tb_desstab varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codstab)
);

CREATE TABLE tabmaga (
  codditt varchar(12) NOT NULL,
  tb_codmaga int NOT NULL,
  tb_desmaga varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codmaga)
);

CREATE TABLE tabvett (
  codditt varchar(12) NOT NULL,
  tb_codvett int NOT NULL,
  tb_desvett varchar(255) NOT NULL DEFAULT '',
  tb_codforn varchar(255) NOT NULL DEFAULT '',
  tb_desvet2 varchar(255) NOT NULL DEFAULT '',
  tb_iscralb varchar(255) NOT NULL DEFAULT '',
  tb_nfax varchar(255) NOT NULL DEFAULT '',
  tb_ntelef varchar(255) NOT NULL DEFAULT '',
  tb_vettemail varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codvett)
);

CREATE TABLE tabappr (
  codditt varchar(12) NOT NULL,
  tb_codappr int NOT NULL,
  tb_desappr varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codappr)
);

CREATE TABLE tabcage (
  codditt varchar(12) NOT NULL,
  tb_codcage int NOT NULL,
  tb_descage varchar(255) NOT NULL DEFAULT '',
  tb_codmaga varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codcage)
);

CREATE TABLE tabcaca (
  codditt varchar(12) NOT NULL,
  tb_codcaca varchar(20) NOT NULL,
  tb_descaca varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codcaca)
);

CREATE TABLE tabbanc (
  codditt varchar(12) NOT NULL,
  tb_codbanc int NOT NULL,
  tb_desbanc varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codbanc)
);

CREATE TABLE tabstat (
  codditt varchar(12) NOT NULL,
  tb_codstat int NOT NULL,
  tb_desstat varchar(255) NOT NULL DEFAULT '',
  tb_ue varchar(255) NOT NULL DEFAULT '',
  tb_siglaiso varchar(3) NOT NULL DEFAULT '',
  tb_isstato varchar(1) NOT NULL DEFAULT 'S',
  PRIMARY KEY (codditt, tb_codstat)
);

CREATE TABLE ANAGEN (
  ag_codanag int NOT NULL,
  ag_descr1 varchar(255) NOT NULL DEFAULT '',
  ag_pariva varchar(255) NOT NULL DEFAULT '',
  ag_codfis varchar(255) NOT NULL DEFAULT '',
  ag_estpariva varchar(255) NULL,
  PRIMARY KEY (ag_codanag)
);

CREATE TABLE tabtacq (
  codditt varchar(12) NOT NULL,
  tb_codtacq int NOT NULL,
  tb_destacq varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codtacq)
);

CREATE TABLE tabinsg (
  tb_codinsg int NOT NULL,
  tb_desinsg varchar(255) NOT NULL DEFAULT '',
  tb_mod_1 varchar(1) NOT NULL DEFAULT 'N',
  tb_mod_12 varchar(1) NOT NULL DEFAULT 'N',
  tb_mod3_10 varchar(1) NOT NULL DEFAULT 'N',
  tb_mod3_11 varchar(1) NOT NULL DEFAULT 'N',
  tb_seriemaxlen int NOT NULL DEFAULT 1,
  PRIMARY KEY (tb_codinsg)
);

CREATE TABLE tabmast (
  codditt varchar(12) NOT NULL,
  tb_codmast int NOT NULL,
  tb_desmast varchar(255) NOT NULL DEFAULT '',
  tb_tipomast char(1) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codmast)
);

CREATE TABLE tabnuma (
  codditt varchar(12) NOT NULL,
  tb_numtipo varchar(4) NOT NULL,
  tb_numserie varchar(3) NOT NULL,
  tb_numcodl int NOT NULL,
  tb_numprog int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, tb_numtipo, tb_numserie, tb_numcodl)
);

CREATE TABLE tabnumg (
  tb_numtipo varchar(4) NOT NULL,
  tb_numserie varchar(3) NOT NULL,
  tb_numcodl int NOT NULL,
  tb_numprog int NOT NULL DEFAULT 0,
  PRIMARY KEY (tb_numtipo, tb_numserie, tb_numcodl)
);

CREATE TABLE OPERAT (
  opnome varchar(20) NOT NULL,
  opdescr varchar(255) NOT NULL DEFAULT '',
  opinuso char(1) NOT NULL DEFAULT 'S',
  PRIMARY KEY (opnome)
);

CREATE TABLE REGEDIT (
  re_nomprog varchar(200) NOT NULL,
  re_nomprop varchar(100) NOT NULL,
  re_opnome varchar(20) NOT NULL,
  re_codditt varchar(12) NOT NULL,
  re_valprop varchar(4000) NOT NULL DEFAULT '',
  PRIMARY KEY (re_nomprog, re_nomprop, re_opnome, re_codditt)
);

CREATE TABLE MENUPOP (
  MnLivello varchar(2) NOT NULL,
  MnLiv1 varchar(4) NOT NULL,
  MnLiv2 varchar(4) NOT NULL,
  MnLiv3 varchar(4) NOT NULL,
  MnDescr varchar(255) NOT NULL DEFAULT '',
  MnProgr varchar(50) NOT NULL DEFAULT '',
  MnLungcodice int NOT NULL DEFAULT 0,
  MnLungdescr int NOT NULL DEFAULT 0,
  MnCodstringa char(1) NOT NULL DEFAULT '',
  MnSw varchar(50) NOT NULL DEFAULT '',
  MnChlocdit char(1) NOT NULL DEFAULT ''
);

INSERT INTO tabinsg (tb_codinsg, tb_desinsg) VALUES (1, '');
CREATE TABLE pnnote (
  codditt varchar(12) NOT NULL,
  py_datreg datetime NOT NULL,
  py_numreg int NOT NULL,
  py_note_1 varchar(255) NOT NULL DEFAULT '',
  py_note_2 varchar(255) NOT NULL DEFAULT '',
  py_note_3 varchar(255) NOT NULL DEFAULT '',
  py_note_4 varchar(255) NOT NULL DEFAULT '',
  py_note_5 varchar(255) NOT NULL DEFAULT '',
  py_note_6 varchar(255) NOT NULL DEFAULT '',
  py_note_7 varchar(255) NOT NULL DEFAULT '',
  py_note_8 varchar(255) NOT NULL DEFAULT '',
  py_numdocex varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, py_datreg, py_numreg)
);

CREATE TABLE CAUCSET (
  cs_codcauc int NOT NULL,
  cs_riga int NOT NULL,
  cs_darave varchar(1) NOT NULL DEFAULT '',
  cs_conto int NOT NULL DEFAULT 0,
  cs_autdescau int NOT NULL DEFAULT 0,
  PRIMARY KEY (cs_codcauc, cs_riga)
);

-- The chart of accounts that CLDHHBUSF.PrimaNota_GetModelloRegistrazione joins for the counter-accounts' accruals and
-- purchase types.
CREATE TABLE anagpc (
  pc_codpcon varchar(255) NOT NULL DEFAULT '',
  pc_conto int NOT NULL,
  pc_accperi varchar(1) NOT NULL DEFAULT '',
  pc_tipacq varchar(1) NOT NULL DEFAULT '',
  pc_flci varchar(1) NOT NULL DEFAULT ''
);

-- Received e-invoices (019, 024): article barcodes and supplier codes, withholding-tax payees, workflow processes.
CREATE TABLE barcode (
  codditt varchar(12) NOT NULL,
  bc_code varchar(255) NOT NULL,
  bc_codart varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, bc_code)
);

CREATE TABLE codarfo (
  codditt varchar(12) NOT NULL,
  caf_codart varchar(255) NOT NULL,
  caf_conto int NOT NULL,
  caf_codarfo varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, caf_codart, caf_conto)
);

CREATE TABLE d7percip (
  codditt varchar(12) NOT NULL,
  pe_7conto int NOT NULL,
  pe_7codanag int NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, pe_7conto)
);

CREATE TABLE wfmproces (
  mpr_idproces int NOT NULL,
  mpr_stato varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (mpr_idproces)
);

CREATE TABLE wfiproces (
  ipr_idproces int NOT NULL,
  ipr_note varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (ipr_idproces)
);

-- 006's Importa search and console opening: the host release, the documents' further data, the customers' history, the stamp-duty table.
CREATE TABLE release (
  rel_maior int NOT NULL
);
IF NOT EXISTS (SELECT 1 FROM release) INSERT INTO release (rel_maior) VALUES (23);
CREATE TABLE testmagc (
  codditt varchar(12) NOT NULL,
  tm_tipork varchar(50) NOT NULL,
  tm_anno int NOT NULL,
  tm_serie varchar(50) NOT NULL,
  tm_numdoc int NOT NULL,
  tm_numdocex varchar(50) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc)
);
CREATE TABLE anasto (
  as_codanag int NOT NULL,
  as_datini datetime NOT NULL,
  as_datfin datetime NULL,
  as_persfg varchar(1) NOT NULL DEFAULT '',
  as_codfis varchar(255) NOT NULL DEFAULT '',
  as_pariva varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (as_codanag, as_datini)
);
CREATE TABLE tabbotr (
  tb_codbotr int NOT NULL PRIMARY KEY,
  tb_impftes decimal(18,6) NOT NULL DEFAULT 0
);
-- The host's settings (CLE__MENU GetSettingBus/SaveSettingBus): branches (REGDIR) and their values (REGPROP), per user and company where set.
CREATE TABLE REGDIR (
  rd_liv1 varchar(100) NOT NULL,
  rd_liv2 varchar(100) NOT NULL,
  rd_liv3 varchar(100) NOT NULL,
  rd_diput varchar(1) NOT NULL DEFAULT 'N',
  rd_dipaz varchar(1) NOT NULL DEFAULT 'N',
  rd_diptdoc varchar(1) NOT NULL DEFAULT 'N',
  PRIMARY KEY (rd_liv1, rd_liv2, rd_liv3)
);
CREATE TABLE REGPROP (
  rp_liv1 varchar(100) NOT NULL,
  rp_liv2 varchar(100) NOT NULL,
  rp_liv3 varchar(100) NOT NULL,
  rp_idut varchar(20) NOT NULL DEFAULT '',
  rp_idaz varchar(12) NOT NULL DEFAULT '',
  rp_idtdoc varchar(1) NOT NULL DEFAULT '',
  rp_nomprop varchar(100) NOT NULL,
  rp_valprop varchar(4000) NOT NULL DEFAULT '',
  PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop)
);
