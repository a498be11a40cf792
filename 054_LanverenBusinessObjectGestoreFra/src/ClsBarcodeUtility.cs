/*
 * Builds the text strings printed as barcodes for records of the management software, and reads
 * the recognition parameters stored for barcode scanning. Each public CosruisciStringaPerBarcode_
 * method checks the length of its key fields, pads them to fixed widths (zeros for numbers,
 * leading spaces for article and serial codes) and hands the pieces to GetStringaBarcode. That
 * method looks up the object code in Barcode_CodificaOggetti and joins "NTSP", that code and the
 * pieces. Document methods first run tipork and serie through ClsBarcodeTranscodifiche and, when
 * the three-character series parameter is on, shorten the year to two digits and pad the series to
 * three characters. Failures come back as false, with a message in strErrori on the validation
 * paths.
 */
using System;


namespace Lanveren.BusinessObject.GestoreFramework
{
  /// <summary>
  /// Classe per costruire i barcode secondo lo standard codificato in BarcodeCodificaOggetti
  /// </summary>
  /// <remarks></remarks>
  public class ClsBarcodeUtility : Cls_Base
  {

     #region Enumeratori
      /// <summary>
      /// Enumeratore che rappresenta le tipologie di oggetto di gestione per i quali possono essere stampati i barcode
      /// </summary>
      private enum enumOggettiGestionaleBarcode
      {
         /// <summary>
         /// Each member is translated by the switch in GetStringaBarcode into the primary key of a
         /// Barcode_CodificaOggetti record. The key does not always equal the member name:
         /// ANAGRAFE_MAGAZZINO becomes "ANAGRAFE_MAG" and CENTRI becomes "CENTRO_DI_COSTO". A new
         /// member needs a matching case there, or it would look up an empty key.
         /// </summary>
         ANAGRAFE_CLIENTI = 0,
         ANAGRAFE_MAGAZZINO = 1,
         COMMESSE = 2,
         DOCUMENTI_MAGAZZINO = 3,
         ORDINI = 4,
         PRIMA_NOTA = 5,
         ANAGRAFE_AGENTI = 6,
         CENTRI = 7,
         ANAGRAFE_CESPITI = 8,
         VETTORI = 9,
         CRM_OFFERTE = 10,
         CRM_LEADS = 11,
         CRM_OPPORTUNITA = 12,
         CRM_ATTIVITA = 13,
         CS_CONTRATTI = 14,
         COLLAUDO = 15,
         CS_MATRICOLE = 16,
         ORDINI_RIGHE = 17,
         DOCUMENTI_MAGAZZINO_RIGHE = 18,
      }
      #endregion

      private const string NomeClasse = "ClsBarcodeUtility";

      public ClsBarcodeUtility()
       {
       }

     /// <summary>
     /// Passes sender on to Cls_Base. The string builders are static and need no instance; only
     /// GetCodiceOggettoGestionaleDatoCodiceBarcode at the end of the class is called on an object.
     /// </summary>
     public ClsBarcodeUtility(object sender)
       : base(sender)
     {
     }

    /// <summary>
    /// Routine che dato l'oggetto e i dati costruisce la stringa per il barcode
    /// </summary>
    /// <param name="oggetto"></param>
    /// <param name="dati"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    private static bool GetStringaBarcode(enumOggettiGestionaleBarcode oggetto, string[] dati, ref string stringaPerBarcode, ref string strErrori)
    {
      // Clears the error text first, so a successful call leaves strErrori empty even if the
      // caller passed in an old message.
      strErrori = "";
            String strObj = "";

      // Every enumOggettiGestionaleBarcode member has a case, so strObj always holds a non-empty
      // key when the lookup below runs.
      switch (oggetto)
      {
        case enumOggettiGestionaleBarcode.ANAGRAFE_CLIENTI:
          strObj = "ANAGRAFE_CLIENTI";
          break;
        case enumOggettiGestionaleBarcode.ANAGRAFE_MAGAZZINO:
          strObj = "ANAGRAFE_MAG";
          break;
        case enumOggettiGestionaleBarcode.COMMESSE:
          strObj = "COMMESSE";
          break;
        case enumOggettiGestionaleBarcode.DOCUMENTI_MAGAZZINO:
          strObj = "DOC_MAG";
          break;
        case enumOggettiGestionaleBarcode.ORDINI:
          strObj = "ORDINI";
          break;
        case enumOggettiGestionaleBarcode.PRIMA_NOTA:
          strObj = "PRIMA_NOTA";
          break;
        case enumOggettiGestionaleBarcode.ANAGRAFE_AGENTI:
          strObj = "AGENTI";
          break;
        case enumOggettiGestionaleBarcode.CENTRI:
          strObj = "CENTRO_DI_COSTO";
          break;
        case enumOggettiGestionaleBarcode.ANAGRAFE_CESPITI:
          strObj = "ANAGRAFE_CESPITI";
          break;
        case enumOggettiGestionaleBarcode.VETTORI:
          strObj = "VETTORI";
          break;
        case enumOggettiGestionaleBarcode.CRM_OFFERTE:
          strObj = "CRM_OFFERTE";
          break;
        case enumOggettiGestionaleBarcode.CRM_LEADS:
          strObj = "CRM_LEADS";
          break;
        case enumOggettiGestionaleBarcode.CRM_OPPORTUNITA:
          strObj = "CRM_OPPORT";
          break;
        case enumOggettiGestionaleBarcode.CRM_ATTIVITA:
          strObj = "CRM_ATTIVITA";
          break;
        case enumOggettiGestionaleBarcode.CS_CONTRATTI:
          strObj = "CS_CONTRATTI";
          break;
        case enumOggettiGestionaleBarcode.COLLAUDO:
          strObj = "COLLAUDO";
          break;
        case enumOggettiGestionaleBarcode.CS_MATRICOLE:
          strObj = "CS_MATRICOLA";
          break;
        case enumOggettiGestionaleBarcode.ORDINI_RIGHE:
          strObj = "ORDINI_RIGHE";
          break;
        case enumOggettiGestionaleBarcode.DOCUMENTI_MAGAZZINO_RIGHE:
          strObj = "DOC_MAG_RIGHE";
          break;
      }

      String stringaCodiceBarcode = "";
      Lanveren.Model.DB.Barcode_CodificaOggetti myBarcodeCodificaOggetti = new Lanveren.Model.DB.Barcode_CodificaOggetti();
      // The record is fetched by the object key. A null result is handled below by leaving
      // stringaCodiceBarcode empty, which then triggers the error branch.
      myBarcodeCodificaOggetti = Lanveren.Model.DB.Barcode_CodificaOggetti.GetByPk(strObj);
      if (myBarcodeCodificaOggetti != null)
      {
        stringaCodiceBarcode = myBarcodeCodificaOggetti.CodicePerBarcode;

      }

      // An empty or all-space code is treated the same as a missing record. Without this check the
      // result would be "NTSP" followed directly by the data fields, with nothing identifying the
      // object.
      if (stringaCodiceBarcode.Trim() == "")
      {
        strErrori = "Non trovata la stringa barcode che identifica l'oggetto";
        return false;
      }

      //dati
      String strDati = "";
      // The pieces are joined in array order with no separator. The order in which each caller
      // fills dati is therefore the field layout of the barcode. Their fixed widths are the only
      // thing that separates one field from the next.
      for (int i = 0; i < dati.Length; i++)
      {
        strDati += dati[i];
      }

      // For example, customer 123 arrives as the single piece "000000123", so the result is
      // "NTSP", then the stored object code, then "000000123".
      stringaPerBarcode = "NTSP" + stringaCodiceBarcode + strDati;
      return true;
    }

    /// <summary>
    /// routine che estrare il barcode per clie forn
    /// </summary>
    /// <param name="codClienteFornitore"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    public static bool CosruisciStringaPerBarcode_CliForn(int codClienteFornitore, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = codClienteFornitore.ToString();
      // An int can have up to ten digits, since 2147483647 is ten characters long. Any value above
      // 999999999 is rejected here, before the padding below could be asked for a negative count.
      if (strTemp.Length > 9)
      {
        strErrori = "Il codice cliente/fornitore: " + codClienteFornitore.ToString() + " è più lungo di 9 caratteri";
        return false;
      }


      // Left-pads with zeros to exactly 9 characters. For example, 123 has 3 digits, so 6 zeros
      // are added, giving "000000123".
      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };

      // On failure strErrori already holds the message set by GetStringaBarcode. This method only
      // passes the false result on.
      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.ANAGRAFE_CLIENTI, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Estrae il barcode per articoli
    /// </summary>
    /// <param name="codArticolo"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    public static bool CosruisciStringaPerBarcode_Articoli(string codArticolo, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = codArticolo;
      // The limit keeps 18 - Length from going negative in the padding on the next statement.
      if (strTemp.Length > 18)
      {
        strErrori = "Il codice articolo: " + codArticolo + " è più lungo di 18 caratteri";
        return false;
      }

      // Article codes are right-aligned with leading spaces, not zeros, because they are strings
      // that may contain letters. For example, "AB12" gets 14 spaces in front. An empty code
      // becomes 18 spaces.
      string[] dati ={ new string(' ', 18 - strTemp.Length) + strTemp };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.ANAGRAFE_MAGAZZINO, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Estrare il barcode per cs matricole
    /// </summary>
    /// <param name="codArticolo"></param>
    /// <param name="codMatricola"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    public static bool CosruisciStringaPerBarcode_CS_Matricole(string codArticolo, string codMatricola, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      string[] dati = new string[2];

      // The article part is checked and padded exactly as in CosruisciStringaPerBarcode_Articoli,
      // so the first 18 characters of the data match an article barcode.
      strTemp = codArticolo;
      if (strTemp.Length > 18)
      {
        strErrori = "Il codice articolo: " + codArticolo + " è più lungo di 18 caratteri";
        return false;
      }
      dati[0] = new string(' ', 18 - strTemp.Length) + strTemp;

      strTemp = codMatricola;
      // The serial code is checked only after the article part has passed. When both are too long,
      // strErrori reports the article only.
      if (strTemp.Length > 16)
      {
        strErrori = "Il codice matricola: " + codMatricola + " è più lungo di 16 caratteri";
        return false;
      }
      // Same right alignment as the article, to 16 characters. Together the data part is always 34
      // characters: 18 for the article and 16 for the serial code.
      dati[1] = new string(' ', 16 - strTemp.Length) + strTemp;

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.CS_MATRICOLE, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Estrare il barcode per cs contratti
    /// </summary>
    /// <param name="numero"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    public static bool CosruisciStringaPerBarcode_Cs_Contratti(int numero, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = numero.ToString();
      if (strTemp.Length > 9)
      {
        strErrori = "Il numero contatto: " + numero.ToString() + " è più lungo di 9 caratteri";
        return false;
      }

      // For example, number 4567 becomes "000004567". The check above guarantees 9 - Length is not
      // negative.
      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.CS_CONTRATTI, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Estrare il barcode per ordini
    /// </summary>
    /// <param name="tipork"></param>
    /// <param name="anno"></param>
    /// <param name="serie"></param>
    /// <param name="numero"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    public static bool CosruisciStringaPerBarcode_Ordini(string tipork, int anno, string serie, int numero, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      Boolean bSostituzioniEffettuate = false;
      // One translator instance serves both lookups below. It keeps no state between calls, since
      // each call reads its own table type.
      ClsBarcodeTranscodifiche myTranscodTipoRk = new ClsBarcodeTranscodifiche();

      // tipork is passed both as input and as the ref output, so the value is replaced in place by
      // its barcode code ('T' table). When the call fails, strErrori is not written on this path;
      // StringaSostitutivaInBarcode reports the exception through its own handler.
      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK,
                                                      tipork,
                                                      ref bSostituzioniEffettuate,
                                                      ref tipork))
      {
        return false;
      }
      // The series goes through the 'S' table after tipork. Each value is replaced only by the
      // entries of its own table type.
      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE,
                                                      serie,
                                                      ref bSostituzioniEffettuate,
                                                      ref serie))
      {
        return false;
      }
      strTemp = numero.ToString();
      // Only the order number is length-checked here. tipork and serie are used as returned by the
      // translation, so their width depends on the table contents and, for serie, on the padding
      // below.
      if (strTemp.Length > 9)
      {
        strErrori = "Il numero ordine: " + numero.ToString() + " è più lungo di 9 caratteri";
        return false;
      }
      // Year width in the barcode: four digits by default, two when the three-character series
      // layout is on.
      Int16 L_1 = 4;
      // The parameter is read again on every call, so changing it affects the next barcode built.
      if (ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri == true)
      {
        L_1 = 2;  //formattatoi ma dopo i due caratteri se lo prendo dopo
        // Keeps the last two characters of the year. For example, 2024 gives "24", so anno is 24.
        // 2005 gives "05", which converts to 5, and PadLeft(L_1, '0') below turns it back into
        // "05". This is why the year is padded after this step and not before.
        anno = Convert.ToInt16(anno.ToString().Substring(2, 2));
        // Pads a short series with trailing spaces. For example, "A" becomes "A" followed by two
        // spaces. PadRight never shortens, so a series that is already longer than three
        // characters is kept whole.
        serie = serie.PadRight(3, ' ');
      }

      // Layout: transcoded tipork, then the year (4 or 2 digits), then the series, then the
      // 9-digit order number. For example, with the option off, year 2024 and number 15 give
      // "2024" and "000000015" around the series.
      string[] dati ={ tipork.ToString(),
                       anno.ToString().PadLeft(L_1,'0'),
                       serie.ToString(),
                       new string('0', 9 - strTemp.Length) + strTemp};

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.ORDINI, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Restituisce la stringa barcode relativa ad un ordine. 
    /// </summary>
    /// <param name="tipork">tipo ordine</param>
    /// <param name="anno">anno ordine</param>
    /// <param name="serie">serie ordine</param>
    /// <param name="numero">numero ordine</param>
    /// <param name="nriga">numero riga ordine</param>
    /// <param name="stringaPerBarcode">output - stringa barcode</param>
    /// <param name="strErrori">errore</param>
    /// <returns></returns>
    public static bool CosruisciStringaPerBarcode_RigheOrdini(string tipork, int anno, string serie, int numero, int nriga,
                                                              ref string stringaPerBarcode, ref string strErrori)
    {
      // Order rows use a shorter number field than whole orders: 6 digits for the number plus 4
      // for the row. This keeps the number-plus-row part at 10 characters.
      string strTempNumero = "";
      string strTempNRiga = "";
      bool bSostituzioniEffettuate = false;
      ClsBarcodeTranscodifiche myTranscodTipoRk = new ClsBarcodeTranscodifiche();

      //tipork  text2
      //serie   text3

      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK,
                                                      tipork, ref bSostituzioniEffettuate, ref tipork))
      {
        return false;
      }

      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE,
                                                      serie, ref bSostituzioniEffettuate, ref serie))
      {
        return false;
      }

      //Numero //text4
      strTempNumero = numero.ToString();
      // The limit here is 6 digits, not the 9 used for whole orders, so an order number above
      // 999999 can be encoded for the order but not for its rows.
      if (strTempNumero.Length > 6)
      {
        strErrori = "Il numero ordine: " + numero.ToString() + " è più lungo di 6 caratteri";
        return false;
      }

      //n.riga //text5
      strTempNRiga = nriga.ToString();
      // Row numbers above 9999 are rejected, so the fixed 4-character row field below never needs
      // a negative pad count.
      if (strTempNRiga.Length > 4)
      {
        strErrori = "Il numero riga ordine: " + nriga.ToString() + " è più lungo di 4 caratteri";
        return false;
      }

      Int16 L_1 = 4;
      // Year and series are shortened and padded exactly as for whole orders. The two barcodes
      // therefore share the same prefix layout under either parameter setting.
      if (ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri == true)
      {
        L_1 = 2;  //formattatoi ma dopo i due caratteri se lo prendo dopo
        anno = Convert.ToInt16(anno.ToString().Substring(2, 2));
        serie = serie.PadRight(3, ' ');
      }

      // For example, order number 1234 with row 7 gives "001234" followed by "0007".
      string[] dati ={ tipork,
                       anno.ToString().PadLeft(L_1,'0'),
                       serie,
                       new string('0', 6 - strTempNumero.Length) + strTempNumero,
                       new string('0', 4 - strTempNRiga.Length) + strTempNRiga};

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.ORDINI_RIGHE, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }

      return true;
    }

    /// <summary>
    /// Restituisce la stringa barcode relativa ad un riga documento di magazzino
    /// </summary>
    /// <param name="tipork">tipo documento di magazzino</param>
    /// <param name="anno">anno documento di magazzino</param>
    /// <param name="serie">serie documento di magazzino</param>
    /// <param name="numero">numero documento di magazzino</param>
    /// <param name="Riga">numero riga documento di magazzino</param>
    /// <param name="stringaPerBarcode">output - stringa barcode</param>
    /// <param name="strErrori">errore</param>
    /// <returns></returns>
    public static bool CosruisciStringaPerBarcode_DocMagRighe(string tipork, int anno, string serie, int numero, int Riga,
                                                              ref string stringaPerBarcode, ref string strErrori)
    {
      // Follows the same steps and widths as CosruisciStringaPerBarcode_RigheOrdini: 6-digit
      // number, 4-digit row. Only the object key and the error texts differ.
      string strTempNumero = "";
      string strTempRiga = "";
      bool bSostituzioniEffettuate = false;
      ClsBarcodeTranscodifiche myTranscodTipoRk = new ClsBarcodeTranscodifiche();

      //tipork  text2
      //serie   text3

      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK,
                                                      tipork,
                                                      ref bSostituzioniEffettuate,
                                                      ref tipork))
      {
        return false;
      }

      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE,
                                                      serie,
                                                      ref bSostituzioniEffettuate,
                                                      ref serie))
      {
        return false;
      }

      //Numero //text4
      strTempNumero = numero.ToString();
      // A warehouse document number has up to 6 digits in its row barcode but up to 9 in the
      // document barcode built by CosruisciStringaPerBarcode_DocMag.
      if (strTempNumero.Length > 6)
      {
        strErrori = "Il numero documento di magazzino: " + numero.ToString() + " è più lungo di 6 caratteri";
        return false;
      }

      //n.riga //text5
      strTempRiga = Riga.ToString();
      if (strTempRiga.Length > 4)
      {
        strErrori = "la riga del documento di magazzino: " + Riga.ToString() + " è più lungo di 4 caratteri";
        return false;
      }

      Int16 L_1 = 4;
      if (ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri == true)
      {
        L_1 = 2;  //formattatoi ma dopo i due caratteri se lo prendo dopo
        anno = Convert.ToInt16(anno.ToString().Substring(2, 2));
        serie = serie.PadRight(3, ' ');
      }

      // The fields are joined in the same order as order rows: tipork, year, serie, number, row.
      string[] dati ={ tipork,
                       anno.ToString().PadLeft(L_1,'0'),
                       serie,
                       new string('0', 6 - strTempNumero.Length) + strTempNumero,
                       new string('0', 4 - strTempRiga.Length) + strTempRiga};

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.DOCUMENTI_MAGAZZINO_RIGHE, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }

      return true;
    }


    /// <summary>
    /// Restituisce la stringa barcode  per  documenti di magazzino
    /// </summary>
    /// <param name="tipork"></param>
    /// <param name="anno"></param>
    /// <param name="serie"></param>
    /// <param name="numero"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    public static bool CosruisciStringaPerBarcode_DocMag(string tipork, int anno, string serie, int numero, ref string stringaPerBarcode, ref string strErrori)
    {
      // Same structure as CosruisciStringaPerBarcode_Ordini, with a 9-digit number, but the fields
      // are looked up under the DOC_MAG object key.
      String strTemp = "";
      Boolean bSostituzioniEffettuate = false;
      ClsBarcodeTranscodifiche myTranscodTipoRk = new ClsBarcodeTranscodifiche();

      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK,
                                                      tipork,
                                                      ref bSostituzioniEffettuate,
                                                      ref tipork))
      {
        return false;
      }
      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE,
                                                      serie,
                                                      ref bSostituzioniEffettuate,
                                                      ref serie))
      {
        return false;
      }

      strTemp = numero.ToString();
      if (strTemp.Length > 9)
      {
        strErrori = "Il numero documento di magazzino: " + numero.ToString() + " è più lungo di 9 caratteri";
        return false;
      }

      Int16 L_1 = 4;
      // When the option is on, a document year such as 2023 ends up as the two characters "23" in
      // the barcode.
      if (ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri == true)
      {
        L_1 = 2;  //formattatoi ma dopo i due caratteri se lo prendo dopo
        anno = Convert.ToInt16(anno.ToString().Substring(2, 2));
        serie = serie.PadRight(3, ' ');
      }

      // Unlike CosruisciStringaPerBarcode_Ordini, tipork and serie are placed without ToString().
      // For strings both forms give the same text.
      string[] dati ={ tipork,
                       anno.ToString().PadLeft(L_1,'0'),
                       serie,
                       new string('0', 9 - strTemp.Length) + strTemp
                      };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.DOCUMENTI_MAGAZZINO, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Restituisce la stringa barcode per  Prima nota
    /// </summary>
    /// <param name="data"></param>
    /// <param name="numero"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    public static bool CosruisciStringaPerBarcode_PrimaNota(DateTime data, int numero, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = numero.ToString();
      // The registration number follows the same 9-digit zero padding as the other numeric keys.
      if (strTemp.Length > 9)
      {
        strErrori = "Il numero registrazione: " + numero.ToString() + " è più lungo di 9 caratteri";
        return false;
      }

      // The date takes 8 characters: two-digit day, two-digit month and four-digit year. The time
      // part of data is ignored, so any two registrations with the same date and number give the
      // same string.
      string[] dati ={ data.ToString("ddMMyyyy"),
                       new string('0', 9 - strTemp.Length) + strTemp
                       };
      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.PRIMA_NOTA, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }
    /// <summary>
    /// Restituisce la stringa barcode per  commesse
    /// </summary>
    /// <param name="codCommessa"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    /// <remarks></remarks>
    public static bool CosruisciStringaPerBarcode_Commesse(int codCommessa, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = codCommessa.ToString();
      // Job codes use the same 9-digit rule as customers, centres, assets, carriers, leads,
      // opportunities and activities. Only the object key differs.
      if (strTemp.Length > 9)
      {
        strErrori = "Il numero commessa: " + codCommessa.ToString() + " è più lungo di 9 caratteri";
        return false;
      }

      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.COMMESSE, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Rstituisce la stringa barcode per  agenti
    /// </summary>
    /// <param name="codAgente"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    public static bool CosruisciStringaPerBarcode_Agenti(int codAgente, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = codAgente.ToString();

      // Agent codes have the narrowest field: at most 5 digits.
      if (strTemp.Length > 5)
      {
        strErrori = "Il numero agente: " + codAgente.ToString() + " è più lungo di 5 caratteri";
        return false;
      }

      // For example, agent 42 becomes "00042".
      string[] dati ={ new string('0', 5 - strTemp.Length) + strTemp };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.ANAGRAFE_AGENTI, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    /// <summary>
    /// Restituisce la stringa bracode per centri
    /// </summary>
    /// <param name="codCentro"></param>
    /// <param name="stringaPerBarcode"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    public static bool CosruisciStringaPerBarcode_Centri(int codCentro, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = codCentro.ToString();
      // Cost-centre codes go out under the key "CENTRO_DI_COSTO" (see the switch in
      // GetStringaBarcode), padded to 9 digits.
      if (strTemp.Length > 9)
      {
        strErrori = "Il codice centro: " + codCentro.ToString() + " è più lungo di 9 caratteri";
        return false;
      }

      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.CENTRI, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    public static bool CosruisciStringaPerBarcode_Cespiti(int codCespite, ref string stringaPerBarcode, ref string strErrori)
    {

      String strTemp = "";
      strTemp = codCespite.ToString();
      // Same 9-digit check and zero padding as the other numeric registry codes.
      if (strTemp.Length > 9)
      {
        strErrori = "Il codice cespite: " + codCespite.ToString() + " è più lungo di 9 caratteri";
        return false;
      }
      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };
      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.ANAGRAFE_CESPITI, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    public static bool CosruisciStringaPerBarcode_Vettori(int codVettore, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = codVettore.ToString();
      // Same 9-digit check and zero padding. The key is looked up under VETTORI.
      if (strTemp.Length > 9)
      {
        strErrori = "Il codice vettore: " + codVettore.ToString() + " è più lungo di 9 caratteri";
        return false;
      }
      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };
      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.VETTORI, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;

    }

    /// <summary>
    /// Offers use the same tipork/year/serie prefix as orders, followed by a number and a version.
    /// The width split between those two depends on the customisation flag checked below.
    /// </summary>
    public static bool CosruisciStringaPerBarcode_CRM_Offerte(string tipork, Int32 anno, string serie, int numero, Int32 versione, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTempNumero = "";
      String strTempVersione = "";
      Boolean bSostituzioniEffettuate = false;
      ClsBarcodeTranscodifiche myTranscodTipoRk = new ClsBarcodeTranscodifiche();

      //tipork
      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_TIPORK,
                                                      tipork,
                                                      ref bSostituzioniEffettuate,
                                                      ref tipork))
      {
        return false;
      }


      //serie
      if (!myTranscodTipoRk.StringaSostitutivaInBarcode(false, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche.TRANSCODIFICA_SERIE,
                                                      serie,
                                                      ref bSostituzioniEffettuate,
                                                      ref serie))
      {
        return false;
      }


      // The flag chooses between two splits of a 9-character number-plus-version field. The
      // default is a 6-digit number with a 3-digit version; when the flag is set, it is a 7-digit
      // number with a 2-digit version. Both checks use the same flag as the layout choice further
      // down.
      if (!Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia())
      {
        //Numero
        strTempNumero = numero.ToString();
        if (strTempNumero.Length > 6)
        {
          strErrori = "Il numero offerta: " + numero.ToString() + " è più lungo di 6 caratteri";
          return false;
        }
        //versione
        strTempVersione = versione.ToString();
        if (strTempVersione.Length > 3)
        {
          strErrori = "Il numero versione offerta: " + versione.ToString() + " è più lungo di 3 caratteri";
          return false;
        }
      }
      else
      {
        strTempNumero = numero.ToString();
        if (strTempNumero.Length > 7)
        {
          strErrori = "Il numero offerta: " + numero.ToString() + " è più lungo di 7 caratteri";
          return false;
        }
        //versione
        strTempVersione = versione.ToString();
        if (strTempVersione.Length > 2)
        {
          strErrori = "Il numero versione offerta: " + versione.ToString() + " è più lungo di 2 caratteri";
          return false;
        }
      }

      // Year and series get the same shortening and padding as orders, applied after the length
      // checks above.
      Int16 L_1 = 4;
      if (ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri == true)
      {
        L_1 = 2;  //formattatoi ma dopo i due caratteri se lo prendo dopo
        anno = Convert.ToInt16(anno.ToString().Substring(2, 2));
        serie = serie.PadRight(3, ' ');
      }


      // The flag is checked again here. It must give the same answer as at the length checks, or
      // the pad counts below could go negative.
      if (!Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia())
      {
        // For example, number 1234 with version 2 gives "001234" and "002" in this layout.
        string[] dati ={ tipork,
                       anno.ToString().PadLeft(L_1,'0'),
                       serie,
                       new string('0', 6 - strTempNumero.Length) + strTempNumero,
                       new string('0', 3 - strTempVersione.Length) + strTempVersione};

        if (!GetStringaBarcode(enumOggettiGestionaleBarcode.CRM_OFFERTE, dati, ref stringaPerBarcode, ref strErrori))
        {
          return false;
        }
      }
      else
      {
        // For the same number 1234 and version 2, this layout gives "0001234" and "02", so the
        // total length is still 9.
        string[] dati ={ tipork,
                       anno.ToString().PadLeft(L_1,'0'),
                       serie,
                       new string('0', 7 - strTempNumero.Length) + strTempNumero,
                       new string('0', 2 - strTempVersione.Length) + strTempVersione};

        if (!GetStringaBarcode(enumOggettiGestionaleBarcode.CRM_OFFERTE, dati, ref stringaPerBarcode, ref strErrori))
        {
          return false;
        }
      }

      return true;
    }

    public static bool CosruisciStringaPerBarcode_Collaudo(int annocoll, int progrcoll, ref string stringaPerBarcode, ref string strErrori)
    {
      // The year is length-checked but not padded. A year with fewer than 4 digits makes the whole
      // string shorter. Trim has no effect on the text of an int.
      if (annocoll.ToString().Trim().Length > 4)
      {
        strErrori = "L' anno collaudo: '" + annocoll.ToString() + "' è più lungo di 4 caratteri";
        return false;
      }
      // A progressive above 9999999 is rejected, so the 7-character zero padding below always has
      // a non-negative count.
      if (progrcoll.ToString().Length > 7)
      {
        strErrori = "Il codice progr coll: '" + progrcoll.ToString() + "' è più lungo di 7 caratteri";
        return false;
      }

      // For example, year 2022 and progressive 35 give "2022" followed by "0000035".
      string[] dati ={ annocoll.ToString().Trim(), new string('0', 7 - progrcoll.ToString().Trim().Length) + progrcoll.ToString().Trim() };
      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.COLLAUDO, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    public static bool CosruisciStringaPerBarcode_CRM_Leads(int lead, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = lead.ToString();
      // Lead codes use the same 9-digit zero padding as the other numeric registry codes.
      if (strTemp.Length > 9)
      {
        strErrori = "Il codice lead: " + lead.ToString() + " è più lungo di 9 caratteri";
        return false;
      }

      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.CRM_LEADS, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    public static bool CosruisciStringaPerBarcode_CRM_Opportunita(int codOpportunita, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = codOpportunita.ToString();
      // Opportunity codes are stored under the key "CRM_OPPORT", padded to 9 digits.
      if (strTemp.Length > 9)
      {
        strErrori = "Il codice opportunità: " + codOpportunita.ToString() + " è più lungo di 9 caratteri";
        return false;
      }

      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.CRM_OPPORTUNITA, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    public static bool CosruisciStringaPerBarcode_CRM_Attivita(int codAttivita, ref string stringaPerBarcode, ref string strErrori)
    {
      String strTemp = "";
      strTemp = codAttivita.ToString();
      // Activity codes use the same 9-digit check and zero padding, under the CRM_ATTIVITA key.
      if (strTemp.Length > 9)
      {
        strErrori = "Il codice attività: " + codAttivita.ToString() + " è più lungo di 9 caratteri";
        return false;
      }

      string[] dati ={ new string('0', 9 - strTemp.Length) + strTemp };

      if (!GetStringaBarcode(enumOggettiGestionaleBarcode.CRM_ATTIVITA, dati, ref stringaPerBarcode, ref strErrori))
      {
        return false;
      }
      return true;
    }

    #region Barcode Generici

    /// <summary>
    /// Routine che estrare il barcode per un Barcode Generico
    /// </summary>
    /// <param name="stringaPerBarcode">strimga barcode</param>
    /// <param name="strErrori">errore</param>
    /// <returns></returns>
    public static bool CosruisciStringaPerBarcode_Generica(ref string stringaPerBarcode, ref string strErrori)
    {
      //Codice progressivo Barcode Generico
      int codiceBarcodeGenerico = 0;

      // The return value is ignored on purpose, per the comment below. The string is then built
      // from whatever value the call left in codiceBarcodeGenerico, starting from 0.
      if (!Lanveren.Model.DB.Barcode_Parametri.GetProgressivoBarcodeGenerico(ref codiceBarcodeGenerico))
      {
        //Nel caso ci siano errori oon impedisco la stampa del barcode generico
      }

      // Zero-pads the progressive to 9 characters. For example, 57 becomes "000000057".
      string codiceProgressivo = new string('0', 9 - codiceBarcodeGenerico.ToString().Length) + codiceBarcodeGenerico.ToString();
      // Generic barcodes skip GetStringaBarcode and the object-code lookup. The fixed "NTSP#"
      // prefix plus the progressive is the whole string.
      stringaPerBarcode = "NTSP#" + codiceProgressivo;

      return true;
    }
    /// <summary>
    /// Routine che estrare il barcode per ristampare il barcode generico
    /// </summary>
    /// <param name="stringaPerBarcode">stringa barcode</param>
    /// <param name="codiceBarcodeGenericoDaStampare">codice barcode</param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    public static bool CosruisciStringaPerBarcodeRistampa_Generica(ref string stringaPerBarcode, int codiceBarcodeGenericoDaStampare, ref string strErrori)
    {
      // Reprinting uses the number the caller gives, with the same padding and prefix as
      // CosruisciStringaPerBarcode_Generica, and does not touch any stored progressive. strErrori
      // is never written.
      string codiceProgressivo = new string('0', 9 - codiceBarcodeGenericoDaStampare.ToString().Length) + codiceBarcodeGenericoDaStampare.ToString();
      stringaPerBarcode = "NTSP#" + codiceProgressivo;

      return true;
    }

    #endregion

    /// <summary>
    /// Recupera la percentuale di tolleranza
    /// </summary>
    /// <param name="percTolleranza"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    public static bool GetPercentualeTolleranza(ref double percTolleranza, ref string strErrori)
    { 
       // Parameters come from the Barcode_Parametri record with key 1. When that record is
       // missing, percTolleranza keeps the value the caller passed in, and the method still
       // returns true.
       Lanveren.Model.DB.Barcode_Parametri myRecRecognitionParametri = Lanveren.Model.DB.Barcode_Parametri.GetByPk(1);
       if (myRecRecognitionParametri != null)
         percTolleranza = Convert.ToDouble(myRecRecognitionParametri.PercentualeTolleranza);

      return true;
    }

    /// <summary>
    /// Recupera la percentuale di tolleranza della pagina bianca
    /// </summary>
    /// <param name="percTolleranza"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    public static bool GetPercentualeTolleranzaPaginaBianca(ref double percTolleranza, ref string strErrori)
    {
      // Unlike GetPercentualeTolleranza, the output is reset to 0 first, so a missing parameter
      // record yields 0 and not the caller's old value.
      percTolleranza = 0;
      Lanveren.Model.DB.Barcode_Parametri myRecRecognitionParametri = Lanveren.Model.DB.Barcode_Parametri.GetByPk(1);
      if (myRecRecognitionParametri != null)
        percTolleranza = Convert.ToDouble(myRecRecognitionParametri.PercentualeTolleranzaPaginaBianca);

      return true;
    }

    /// <summary>
    /// Recupera il numero massimo di pagine
    /// </summary>
    /// <param name="numeroMaxPagine"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    public static bool GetNumeroMassimoPagine(ref Int16 numeroMaxPagine, ref string strErrori)
    {
       // As with the tolerance, a missing record leaves numeroMaxPagine unchanged, and true is
       // returned anyway.
       Lanveren.Model.DB.Barcode_Parametri myRecRecognitionParametri = Lanveren.Model.DB.Barcode_Parametri.GetByPk(1);
       if (myRecRecognitionParametri != null)
         numeroMaxPagine = Convert.ToInt16(myRecRecognitionParametri.NN_NumeroMassimoPagine);
      
      return true;
    }

    /// <summary>
    /// Recupera il numero masismo barcode previsti
    /// </summary>
    /// <param name="numeroBarcodePrevisti"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    public static bool GetNumeroBarcodePrevisti(out Int16 numeroBarcodePrevisti, ref string strErrori)
    {
      // The out parameter must be assigned before returning, so 5 is the result whenever record 1
      // is missing.
      numeroBarcodePrevisti = 5;
      Lanveren.Model.DB.Barcode_Parametri myRecRecognitionParametri = Lanveren.Model.DB.Barcode_Parametri.GetByPk(1);
      if (myRecRecognitionParametri != null)
        numeroBarcodePrevisti = Convert.ToInt16(myRecRecognitionParametri.NN_NumeroBarcodePrevisti);

      return true;
    }

    /// <summary>
    /// Recupera la intervallo in  mm per la scansione barcode
    /// </summary>
    /// <param name="intervalloScansione"></param>
    /// <param name="strErrori"></param>
    /// <returns></returns>
    public static bool GetIntervalloScansione(out Int16 intervalloScansione, ref string strErrori)
    {
      // Defaults to 3 when the parameter record is missing. Otherwise the stored value is
      // converted to Int16.
      intervalloScansione = 3;
      Lanveren.Model.DB.Barcode_Parametri myRecRecognitionParametri = Lanveren.Model.DB.Barcode_Parametri.GetByPk(1);
      if (myRecRecognitionParametri != null)
        intervalloScansione = Convert.ToInt16(myRecRecognitionParametri.NN_IntervalloScansione);

      return true;
    }
    /// <summary>
    /// routine che preso il codice barcode ne estra il codice dell'oggetto nel gestionale
    /// es codice barcode: 'NTSP6IV 9   000100001' restituisce come codice 'ORDINI' se vale IV, se uno non previsto restituisce ''
    /// </summary>
    /// <param name="codiceBarcode"> codice barcode: 'NTSP6IV 9   000100001'</param>
    /// <param name="codiceOggettoBus"> 'ORDINI' se vale IV nel codice barcode</param>
    /// <param name="bTrovato">cioè il codice stava nella struttura</param>
    /// <returns></returns>
    public bool GetCodiceOggettoGestionaleDatoCodiceBarcode(string codiceBarcode, ref string codiceOggettoBus, ref bool bTrovato)
    {
       // Does the reverse of GetStringaBarcode, going from a scanned string back to the object
       // key. All the work is delegated to the Barcode_CodificaOggetti model method, and its
       // return value and ref outputs are passed back unchanged.
       Lanveren.Model.DB.Barcode_CodificaOggetti myBarcodeCodificaOggetti = new  Lanveren.Model.DB.Barcode_CodificaOggetti();
      return myBarcodeCodificaOggetti.GetCodiceOggettoGestionaleDatoCodiceBarcode(codiceBarcode, ref codiceOggettoBus, ref bTrovato);
    }

  }
}
