Partial Class FRMQQCOFE
    Inherits SytaVan.FRM__CHIL

    Public WithEvents edASerie As SytaVan.NTSTextBoxStr

    Public WithEvents edAnno As SytaVan.NTSTextBoxNum

    Public WithEvents lbSerie As SytaVan.NTSLabel

    Public WithEvents cmbTipoDoc As SytaVan.NTSComboBox

    Public WithEvents edDaSerie As SytaVan.NTSTextBoxStr

    Public WithEvents edDaData As SytaVan.NTSTextBoxData

    Public WithEvents cmdRicerca As SytaVan.NTSButton

    Public WithEvents cmdCheck As SytaVan.NTSButton

    Public WithEvents pnGriglia As SytaVan.NTSPanel

    Public WithEvents grCofa As SytaVan.NTSGrid

    Public WithEvents grvCofa As SytaVan.NTSGridView

    Public WithEvents xx_selezionato As SytaVan.NTSGridColumn

    Public WithEvents xx_tipork As SytaVan.NTSGridColumn

    Public WithEvents hh_anno As SytaVan.NTSGridColumn

    Public WithEvents hh_serie As SytaVan.NTSGridColumn

    Public WithEvents hh_numdoc As SytaVan.NTSGridColumn

    Public WithEvents hh_xxconto As SytaVan.NTSGridColumn

    Public WithEvents hh_xxconto_des As SytaVan.NTSGridColumn

    Public WithEvents hh_xxpiva As SytaVan.NTSGridColumn

    Public WithEvents hh_xxcodfis As SytaVan.NTSGridColumn

    Public WithEvents hh_xxtipobf_des As SytaVan.NTSGridColumn

    Public WithEvents hh_xxtotdoc As SytaVan.NTSGridColumn

    Public WithEvents hh_xxtipobf As SytaVan.NTSGridColumn

    Public WithEvents hh_id_datigenerali As SytaVan.NTSGridColumn

    Public WithEvents hh_obbl_Cig As SytaVan.NTSGridColumn

    Public WithEvents xx_righe_Cig As SytaVan.NTSGridColumn

    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem

    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem

    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem

    Public WithEvents hh_note As SytaVan.NTSGridColumn

    Public WithEvents hh_id_BusinessFile As SytaVan.NTSGridColumn

    Public WithEvents tlbInfo As SytaVan.NTSBarButtonItem

    Public WithEvents tlbMenuRecord As SytaVan.NTSBarButtonItem

    Public WithEvents tlbDatiCig As SytaVan.NTSBarMenuItem

    Public WithEvents hh_xxbollo As SytaVan.NTSGridColumn

    Public WithEvents hh_xxdest As SytaVan.NTSGridColumn

    Public WithEvents hh_xxdest_des As SytaVan.NTSGridColumn

    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem

    Public WithEvents hh_beneficiario As SytaVan.NTSGridColumn

    Public WithEvents hh_causale As SytaVan.NTSGridColumn

    Public WithEvents tlbNavigazioneDoc As SytaVan.NTSBarMenuItem

    Public WithEvents tlbApriDoc As SytaVan.NTSBarMenuItem

    Public WithEvents tlbApriAnagraficaCli As SytaVan.NTSBarMenuItem

    Public WithEvents xx_stato As SytaVan.NTSGridColumn

    Public WithEvents xx_stato_sdi As SytaVan.NTSGridColumn

    Public WithEvents xx_stato_pa As SytaVan.NTSGridColumn

    Public WithEvents xx_stato_doceasy As SytaVan.NTSGridColumn

    Public WithEvents xx_nome_file_orig As SytaVan.NTSGridColumn

    Public WithEvents xx_id_sdi As SytaVan.NTSGridColumn

    Public WithEvents xx_data_invio_sdi As SytaVan.NTSGridColumn

    Public WithEvents xx_data_presa_carico_pa As SytaVan.NTSGridColumn

    Public WithEvents xx_u_msg_id_pec As SytaVan.NTSGridColumn

    Public WithEvents xx_data_gen_xml As SytaVan.NTSGridColumn

    Public WithEvents xx_tipo_arch As SytaVan.NTSGridColumn

    Public WithEvents hh_note_descr As SytaVan.NTSGridColumn

    Public WithEvents xx_tipo As SytaVan.NTSGridColumn

    Public WithEvents hh_tipoDoc As SytaVan.NTSGridColumn

    Public WithEvents gbFiltri As SytaVan.NTSGroupBox

    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem

End Class
