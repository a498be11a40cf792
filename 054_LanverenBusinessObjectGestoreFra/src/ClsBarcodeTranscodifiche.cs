using System;
using System.Collections.Generic;


namespace Lanveren.BusinessObject.GestoreFramework
{
  /// <summary>
  /// Classe che contiene le tabelle di mappatura tra i valori del software e i valori nelle stringhe contenute nel barcode. 
  /// Ex tbTipoRK (ordini, doc magazzino, offerte e fatture ) -> IV
  /// Ex serie (offerte cliente)-> ODV
  /// 
  /// BARCODE_TRANSCODIFICHE.tipo= T transcodifiche tipork, S transcodifiche serie
  /// BARCODE_TRANSCODIFICHE.Stringa_da_Sostituire = Valore nella tabella del software
  /// BARCODE_TRANSCODIFICHE.Stringa_Sostitutiva= Valore nel barcode
  /// 
  /// Nb: I valori in BARCODE_TRANSCODIFICHE.Stringa_Sostitutiva e BARCODE_TRANSCODIFICHE.Stringa_da_Sostituire vengono trimmati a lunghezza fissa perche nel barcode ci sono spazi come terminatori (come prima di loro faceva BE HH)
  /// Ma vengono trimmati anche qui a destra. Credo perhè cosi è se al momento della decodifica tolgo spazi si ritova il valore originale
  /// 
  /// </summary>
  public class ClsBarcodeTranscodifiche : Cls_Base
  {
    private const string NomeClasse = "ClsBarcodeTranscodifiche";

    private int _Id;
    private string _Tipo;
    private string _StringaDaSostituire;
    private string _StringaSostitutiva;

    public ClsBarcodeTranscodifiche()
    {
    }
    public ClsBarcodeTranscodifiche(object sender)
       : base(sender)
    { }
    public int Id
    {
      get
      { return _Id; }
      set
      { _Id = value; }
    }
    public string Tipo
    {
      get
      { return _Tipo; }
      set
      { _Tipo = value; }
    }
    public string StringaDaSostituire
    {
      get
      { return _StringaDaSostituire; }
      set
      { _StringaDaSostituire = value; }
    }
    public string StringaSostitutiva
    {
      get
      { return _StringaSostitutiva; }
      set
      { _StringaSostitutiva = value; }
    }


    /// <summary>
    /// Funzione per effettuare le sostituzioni tra valori del software 
    /// e stringe contenute in barcode
    /// </summary>
    /// <param name="bDecodifica">parametro valorizzato se si esegue la decodifica del barcode</param>
    /// <param name="tipoTranscodifica">valori in ClsBarcodeTranscodifiche.enumTipologieTranscodifiche</param>
    /// <param name="partialStringBarcode_Input">input</param>
    /// <param name="bSostituzioniEffettuate">dice se c'erasostituzioni da fare</param>
    /// <param name="partialStringBarcode_Output">input con le sostituzioni</param>
    /// <returns></returns>
    public bool StringaSostitutivaInBarcode(bool bDecodifica,
                                            enumTipologieTranscodifiche tipoTranscodifica,
                                            string partialStringBarcode_Input,
                                            ref bool bSostituzioniEffettuate,
                                            ref string partialStringBarcode_Output)
    {
      // Stays empty when tipoTranscodifica matches no case, so GetByTipo is then called with "" as
      // the type.
      string strTipo = "";
      try
      {
        // The output starts as a copy of the input, so on an empty table or an exception the
        // caller gets back its own value unchanged, or the input at the point of failure.
        partialStringBarcode_Output = partialStringBarcode_Input;
        bSostituzioniEffettuate = false;
        switch (tipoTranscodifica)
        {
          case ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK:
            strTipo = "T";
            break;
          case ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE:
            strTipo = "S";
            break;
          default:
            break;
        }
        Lanveren.Model.DB.Barcode_Transcodifiche_Collection myColl = Lanveren.Model.DB.Barcode_Transcodifiche.GetByTipo(strTipo);
        if (myColl != null)
        {
          // Replacements are applied one after another on the running result, so a later row can
          // rewrite text an earlier row produced, and row order decides the outcome. Example: rows
          // "A"->"B" then "B"->"C" turn "A" into "C".
          foreach (Lanveren.Model.DB.Barcode_Transcodifiche item in myColl)
          {
            // Encoding maps software value to barcode value; decoding applies the same rows in the
            // same order with the two columns swapped.
            if (bDecodifica == false)
            {
              // Replace matches substrings anywhere, not whole fields, so a short value such as
              // "I" also changes every "I" inside a longer value.
              partialStringBarcode_Output = partialStringBarcode_Output.Replace(item.StringaDaSostituire, item.StringaSostitutiva);
            }
            else
            {
              partialStringBarcode_Output = partialStringBarcode_Output.Replace(item.StringaSostitutiva, item.StringaDaSostituire);

            }
          }

          // The flag reports that the table had rows, not that any Replace actually changed the
          // string.
          if (myColl.Count > 0)
          {
            // Set only for a non-empty collection; a null collection leaves it false as well.
            bSostituzioniEffettuate = true; ; //dai valori assoluti alla codifica per il barcode
          }

        }
        return true;
      }
      catch (Exception ex)
      {
        // Errors are logged here and not rethrown; callers only see false, with the output
        // possibly half replaced.
        Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE, "StringaSostitutivaInBarcode");
        return false;
      }
    }


    #region Enumeratori

    /// <summary>
    /// Maps to the Tipo column filter: TRANSCODIFICA_TIPORK reads rows with "T",
    /// TRANSCODIFICA_SERIE rows with "S".
    /// </summary>
    public enum enumTipologieTranscodifiche
    {
      TRANSCODIFICA_TIPORK,
      TRANSCODIFICA_SERIE,
    }

    #endregion

    #region Collection

      /// <summary>
      /// List of transcoding rows; TotaleRighePerPaginazione carries a total row count for paging
      /// and is independent of Count.
      /// </summary>
      [Serializable()]
      public class Barcode_Transcodifiche_Collection : System.Collections.Generic.List<ClsBarcodeTranscodifiche>
      {

         int _totaleRighePerPaginazione;


         public Barcode_Transcodifiche_Collection()
         { 
         }

         public int TotaleRighePerPaginazione
         {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
         }
      }
    #endregion
    
  }



}
