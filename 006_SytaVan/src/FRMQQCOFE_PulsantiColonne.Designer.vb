Imports DevExpress.XtraBars

Partial Class FRMQQCOFE
    Inherits SytaVan.FRM__CHIL


    Friend WithEvents btnApriFornitore As SytaVan.NTSBarMenuItem
    Friend WithEvents hh_numdocxml As SytaVan.NTSGridColumn
    Friend WithEvents hh_seriexml As SytaVan.NTSGridColumn
    Friend WithEvents hh_xxdatdocxml As SytaVan.NTSGridColumn
    Friend WithEvents btnAllegati As SytaVan.NTSBarMenuItem
    Friend WithEvents xxallegati_obbligatorio As NTSGridColumn
    Friend WithEvents btnDescrizioneNC As NTSBarMenuItem
    Friend WithEvents hh_di_prot_tel2 As NTSGridColumn
    Friend WithEvents hh_contopn As SytaVan.NTSGridColumn
    Friend WithEvents xx_desc_contopn As SytaVan.NTSGridColumn
End Class
