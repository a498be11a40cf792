/*
 * Builds the fixed set of system metadata fields for a document, covering the linked file and its
 * display, signature and encryption flags, the creating and last-modifying user and date, the
 * revision chain, object and mail ids, extraction data, history flags, backup code, protocol data,
 * certificate expiry and page count. GetElencoCampisistema is static and reads no shared state. It
 * fills each CorpoCategoria property by property and appends it to the list. Every field gets a
 * Nome, a Descrizione, a Lunghezza, a one-letter Tipo ("A", "N" or "D"), a text ValDefault and the
 * visibility and required flags.
 */
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsCategoria : Cls_Base
    {
        /// <summary>
        /// Carico elenco campi di sistema
        /// </summary>
        /// <remarks></remarks>
        public static List<CorpoCategoria> GetElencoCampisistema()
        {
            // A new list and new CorpoCategoria objects are built on every call, so a caller can
            // change or bind the returned fields without affecting other callers. The order of the
            // Add calls is the order of the returned list; every entry has Posizione 0, so the
            // list order is the only ordering these fields carry here.
            List<CorpoCategoria> ElencoCampi = new List<CorpoCategoria>();
            {
                // The constructor receives null for every entry, and all the other properties are
                // assigned explicitly afterwards.
                var elcam_PathFile = new CorpoCategoria(null);
                // Each block assigns the same set of properties in the same order. To add another
                // system field, copy a whole block, change Nome, Descrizione, Lunghezza, Tipo,
                // ValDefault and the flags, and finish with ElencoCampi.Add. A block that is built
                // but never added does not reach the result.
                elcam_PathFile.CampoAggiuntivo = false;
                // CampoDiSistema = true and CampoAggiuntivo = false are set on every entry in this
                // method; this pair is what marks these fields as built-in rather than user-added.
                elcam_PathFile.CampoDiSistema = true;
                elcam_PathFile.NascondiAdUtente = false;
                // ChiavePrimaria and Univoco are false on every entry in this list, so none of
                // these system fields is marked as a key or as unique, not even IdCampo or the
                // revision and protocol numbers.
                elcam_PathFile.ChiavePrimaria = false;
                // All four codes start null and NumCampo stays unset: the field is not yet tied to
                // a category, group or table. Whoever adds it to a category has to fill these in.
                elcam_PathFile.CodCampo = default(int?);
                elcam_PathFile.CodCategoria = default(int?);
                elcam_PathFile.CodGruppo = default(int?);
                elcam_PathFile.CodTabella = default(int?);
                // Each entry carries two names. Descrizione is the label text and Nome identifies
                // the field. For PathFile they differ completely: the label is "File Collegato"
                // and the Nome is "PathFile".
                elcam_PathFile.Descrizione = "File Collegato";
                // The linked file path is capped at 255 characters. Any stored path longer than
                // that exceeds the declared length of this field.
                elcam_PathFile.Lunghezza = 255;
                // Metadato is null on every entry, so no system field comes with metadata attached
                // when the list is built.
                elcam_PathFile.Metadato = null;
                elcam_PathFile.Nome = "PathFile";
                elcam_PathFile.NumCampo = default(int?);
                // Only five entries set Obbligatorio to true: IdCampo, CodiceDitta, Ultima
                // Revisione, Numero Revisione and Padre Revisione. Every other system field, this
                // one included, is optional.
                elcam_PathFile.Obbligatorio = false;
                elcam_PathFile.Posizione = 0;
                // Three Tipo codes appear in this list. "A" is used for text and flag fields, "N"
                // for numeric fields with defaults like "0", and "D" for date fields with
                // day/month/year defaults.
                elcam_PathFile.Tipo = "A";
                elcam_PathFile.Univoco = false;
                // Both string.Empty and "" appear as empty defaults across this list; they hold
                // the same value.
                elcam_PathFile.ValDefault = string.Empty;
                // PathFile is neither required nor shown (Visibile = false), yet NascondiAdUtente
                // stays false. Visibile and NascondiAdUtente are set independently of each other.
                elcam_PathFile.Visibile = false;
                ElencoCampi.Add(elcam_PathFile);

                // ModalitaVisualizzazione is the first numeric entry. Its Nome and Descrizione
                // differ only by the accent and the space in the label.
                var elcam_ModalitaVisualizzazione = new CorpoCategoria(null);
                elcam_ModalitaVisualizzazione.CampoAggiuntivo = false;
                elcam_ModalitaVisualizzazione.CampoDiSistema = true;
                elcam_ModalitaVisualizzazione.NascondiAdUtente = false;
                elcam_ModalitaVisualizzazione.ChiavePrimaria = false;
                elcam_ModalitaVisualizzazione.CodCampo = default(int?);
                elcam_ModalitaVisualizzazione.CodCategoria = default(int?);
                elcam_ModalitaVisualizzazione.CodGruppo = default(int?);
                elcam_ModalitaVisualizzazione.CodTabella = default(int?);
                elcam_ModalitaVisualizzazione.Descrizione = "Modalità Visualizzazione";
                // Nine characters is the length given to every Tipo "N" entry here, which leaves
                // room for values up to nine digits.
                elcam_ModalitaVisualizzazione.Lunghezza = 9;
                elcam_ModalitaVisualizzazione.Metadato = null;
                elcam_ModalitaVisualizzazione.Nome = "ModalitaVisualizzazione";
                elcam_ModalitaVisualizzazione.NumCampo = default(int?);
                elcam_ModalitaVisualizzazione.Obbligatorio = false;
                elcam_ModalitaVisualizzazione.Posizione = 0;
                elcam_ModalitaVisualizzazione.Tipo = "N";
                elcam_ModalitaVisualizzazione.Univoco = false;
                // The default is the text "3", not a number. ValDefault is always a string here,
                // even for Tipo "N" fields.
                elcam_ModalitaVisualizzazione.ValDefault = "3";
                // Neither of the first two entries is visible, although both keep NascondiAdUtente
                // false.
                elcam_ModalitaVisualizzazione.Visibile = false;
                ElencoCampi.Add(elcam_ModalitaVisualizzazione);

                // For this field the Nome is "FirmaDigitale" and the label is "File Firmato". The
                // pair is a yes/no flag on the stored file, defaulting to "N".
                var elcam_FirmaDigitale = new CorpoCategoria(null);
                elcam_FirmaDigitale.CampoAggiuntivo = false;
                elcam_FirmaDigitale.CampoDiSistema = true;
                elcam_FirmaDigitale.NascondiAdUtente = false;
                elcam_FirmaDigitale.ChiavePrimaria = false;
                elcam_FirmaDigitale.CodCampo = default(int?);
                elcam_FirmaDigitale.CodCategoria = default(int?);
                elcam_FirmaDigitale.CodGruppo = default(int?);
                elcam_FirmaDigitale.CodTabella = default(int?);
                elcam_FirmaDigitale.Descrizione = "File Firmato";
                // A length of 1 with default "N" matches a single-character flag. The same shape
                // (length 1, "S" or "N") is used for Ultima Revisione, Storicizzato,
                // Storicizzabile and Documento Criptato.
                elcam_FirmaDigitale.Lunghezza = 1;
                elcam_FirmaDigitale.Metadato = null;
                elcam_FirmaDigitale.Nome = "FirmaDigitale";
                elcam_FirmaDigitale.NumCampo = default(int?);
                elcam_FirmaDigitale.Obbligatorio = false;
                elcam_FirmaDigitale.Posizione = 0;
                elcam_FirmaDigitale.Tipo = "A";
                elcam_FirmaDigitale.Univoco = false;
                elcam_FirmaDigitale.ValDefault = "N";
                // The signature flag is not visible. The encryption flag further down, which has
                // the same shape, is visible. That makes visibility a per-field choice even among
                // the single-character flags.
                elcam_FirmaDigitale.Visibile = false;
                ElencoCampi.Add(elcam_FirmaDigitale);

                // The creator field is visible text with an empty default, so a new entry shows a
                // blank creator until a value is written into it.
                var elcam_OperatoreCreatore = new CorpoCategoria(null);
                elcam_OperatoreCreatore.CampoAggiuntivo = false;
                elcam_OperatoreCreatore.CampoDiSistema = true;
                elcam_OperatoreCreatore.NascondiAdUtente = false;
                elcam_OperatoreCreatore.ChiavePrimaria = false;
                elcam_OperatoreCreatore.CodCampo = default(int?);
                elcam_OperatoreCreatore.CodCategoria = default(int?);
                elcam_OperatoreCreatore.CodGruppo = default(int?);
                elcam_OperatoreCreatore.CodTabella = default(int?);
                elcam_OperatoreCreatore.Descrizione = "Utente Creatore";
                // Creator and last-editor user fields both allow 40 characters. The extracting
                // user (UtenteFileEstratto) allows 50.
                elcam_OperatoreCreatore.Lunghezza = 40;
                elcam_OperatoreCreatore.Metadato = null;
                elcam_OperatoreCreatore.Nome = "OperatoreCreatore";
                elcam_OperatoreCreatore.NumCampo = default(int?);
                elcam_OperatoreCreatore.Obbligatorio = false;
                elcam_OperatoreCreatore.Posizione = 0;
                elcam_OperatoreCreatore.Tipo = "A";
                elcam_OperatoreCreatore.Univoco = false;
                elcam_OperatoreCreatore.ValDefault = "";
                // The four audit fields (creating user, creation date, last user, last date) are
                // all visible and all optional.
                elcam_OperatoreCreatore.Visibile = true;
                ElencoCampi.Add(elcam_OperatoreCreatore);

                // DataCreazione is the first Tipo "D" entry. Only three entries use "D": this one,
                // DataUltimaModifica and the certificate expiry date.
                var elcam_DataCreazione = new CorpoCategoria(null);
                elcam_DataCreazione.CampoAggiuntivo = false;
                elcam_DataCreazione.CampoDiSistema = true;
                elcam_DataCreazione.NascondiAdUtente = false;
                elcam_DataCreazione.ChiavePrimaria = false;
                elcam_DataCreazione.CodCampo = default(int?);
                elcam_DataCreazione.CodCategoria = default(int?);
                elcam_DataCreazione.CodGruppo = default(int?);
                elcam_DataCreazione.CodTabella = default(int?);
                elcam_DataCreazione.Descrizione = "Data Creazione";
                elcam_DataCreazione.Lunghezza = 10;
                elcam_DataCreazione.Metadato = null;
                elcam_DataCreazione.Nome = "DataCreazione";
                elcam_DataCreazione.NumCampo = default(int?);
                elcam_DataCreazione.Obbligatorio = false;
                elcam_DataCreazione.Posizione = 0;
                // With Tipo "D" the value is treated as a date field, but ValDefault still carries
                // the date as text.
                elcam_DataCreazione.Tipo = "D";
                elcam_DataCreazione.Univoco = false;
                // Date defaults are text in day/month/year form. "01/01/1900" is 10 characters,
                // matching Lunghezza 10 on every "D" field in this list. A longer format would not
                // fit that length.
                elcam_DataCreazione.ValDefault = "01/01/1900";
                elcam_DataCreazione.Visibile = true;
                ElencoCampi.Add(elcam_DataCreazione);

                // The last-modification user repeats every setting of the creator field (Tipo "A",
                // 40 characters, empty default, visible) and differs only in Nome and Descrizione.
                var elcam_OperatoreUltimaModifica = new CorpoCategoria(null);
                elcam_OperatoreUltimaModifica.CampoAggiuntivo = false;
                elcam_OperatoreUltimaModifica.CampoDiSistema = true;
                elcam_OperatoreUltimaModifica.NascondiAdUtente = false;
                elcam_OperatoreUltimaModifica.ChiavePrimaria = false;
                elcam_OperatoreUltimaModifica.CodCampo = default(int?);
                elcam_OperatoreUltimaModifica.CodCategoria = default(int?);
                elcam_OperatoreUltimaModifica.CodGruppo = default(int?);
                elcam_OperatoreUltimaModifica.CodTabella = default(int?);
                elcam_OperatoreUltimaModifica.Descrizione = "Utente Ultima Modifica";
                elcam_OperatoreUltimaModifica.Lunghezza = 40;
                elcam_OperatoreUltimaModifica.Metadato = null;
                elcam_OperatoreUltimaModifica.Nome = "OperatoreUltimaModifica";
                elcam_OperatoreUltimaModifica.NumCampo = default(int?);
                elcam_OperatoreUltimaModifica.Obbligatorio = false;
                elcam_OperatoreUltimaModifica.Posizione = 0;
                elcam_OperatoreUltimaModifica.Tipo = "A";
                elcam_OperatoreUltimaModifica.Univoco = false;
                elcam_OperatoreUltimaModifica.ValDefault = "";
                elcam_OperatoreUltimaModifica.Visibile = true;
                ElencoCampi.Add(elcam_OperatoreUltimaModifica);

                // DataUltimaModifica has the same default as DataCreazione, so on a newly built
                // entry both dates read the same text.
                var elcam_DataUltimaModifica = new CorpoCategoria(null);
                elcam_DataUltimaModifica.CampoAggiuntivo = false;
                elcam_DataUltimaModifica.CampoDiSistema = true;
                elcam_DataUltimaModifica.NascondiAdUtente = false;
                elcam_DataUltimaModifica.ChiavePrimaria = false;
                elcam_DataUltimaModifica.CodCampo = default(int?);
                elcam_DataUltimaModifica.CodCategoria = default(int?);
                elcam_DataUltimaModifica.CodGruppo = default(int?);
                elcam_DataUltimaModifica.CodTabella = default(int?);
                elcam_DataUltimaModifica.Descrizione = "Data Ultima Modifica";
                elcam_DataUltimaModifica.Lunghezza = 10;
                elcam_DataUltimaModifica.Metadato = null;
                elcam_DataUltimaModifica.Nome = "DataUltimaModifica";
                elcam_DataUltimaModifica.NumCampo = default(int?);
                elcam_DataUltimaModifica.Obbligatorio = false;
                elcam_DataUltimaModifica.Posizione = 0;
                elcam_DataUltimaModifica.Tipo = "D";
                elcam_DataUltimaModifica.Univoco = false;
                // Changing the default of one audit date without the other would break that match
                // between them.
                elcam_DataUltimaModifica.ValDefault = "01/01/1900";
                elcam_DataUltimaModifica.Visibile = true;
                ElencoCampi.Add(elcam_DataUltimaModifica);

                // The barcode field is visible text up to 100 characters with an empty default.
                // Its Nome keeps the upper-case suffix exactly as written.
                var elcam_BarcodePRIRITOR = new CorpoCategoria(null);
                elcam_BarcodePRIRITOR.CampoAggiuntivo = false;
                elcam_BarcodePRIRITOR.CampoDiSistema = true;
                elcam_BarcodePRIRITOR.NascondiAdUtente = false;
                elcam_BarcodePRIRITOR.ChiavePrimaria = false;
                elcam_BarcodePRIRITOR.CodCampo = default(int?);
                elcam_BarcodePRIRITOR.CodCategoria = default(int?);
                elcam_BarcodePRIRITOR.CodGruppo = default(int?);
                elcam_BarcodePRIRITOR.CodTabella = default(int?);
                elcam_BarcodePRIRITOR.Descrizione = "Barcode PRIRITOR";
                elcam_BarcodePRIRITOR.Lunghezza = 100;
                elcam_BarcodePRIRITOR.Metadato = null;
                elcam_BarcodePRIRITOR.Nome = "BarcodePRIRITOR";
                elcam_BarcodePRIRITOR.NumCampo = default(int?);
                elcam_BarcodePRIRITOR.Obbligatorio = false;
                elcam_BarcodePRIRITOR.Posizione = 0;
                elcam_BarcodePRIRITOR.Tipo = "A";
                elcam_BarcodePRIRITOR.Univoco = false;
                elcam_BarcodePRIRITOR.ValDefault = "";
                elcam_BarcodePRIRITOR.Visibile = true;
                ElencoCampi.Add(elcam_BarcodePRIRITOR);

                // The original file name allows 200 characters, which is shorter than the 255
                // allowed for PathFile.
                var elcam_NomeFileOriginale = new CorpoCategoria(null);
                elcam_NomeFileOriginale.CampoAggiuntivo = false;
                elcam_NomeFileOriginale.CampoDiSistema = true;
                elcam_NomeFileOriginale.NascondiAdUtente = false;
                elcam_NomeFileOriginale.ChiavePrimaria = false;
                elcam_NomeFileOriginale.CodCampo = default(int?);
                elcam_NomeFileOriginale.CodCategoria = default(int?);
                elcam_NomeFileOriginale.CodGruppo = default(int?);
                elcam_NomeFileOriginale.CodTabella = default(int?);
                elcam_NomeFileOriginale.Descrizione = "Nome File Originale";
                elcam_NomeFileOriginale.Lunghezza = 200;
                elcam_NomeFileOriginale.Metadato = null;
                elcam_NomeFileOriginale.Nome = "NomeFileOriginale";
                elcam_NomeFileOriginale.NumCampo = default(int?);
                elcam_NomeFileOriginale.Obbligatorio = false;
                elcam_NomeFileOriginale.Posizione = 0;
                elcam_NomeFileOriginale.Tipo = "A";
                elcam_NomeFileOriginale.Univoco = false;
                elcam_NomeFileOriginale.ValDefault = string.Empty;
                elcam_NomeFileOriginale.Visibile = true;
                ElencoCampi.Add(elcam_NomeFileOriginale);

                // IdCampo is numeric, required and visible, with Nome and Descrizione both
                // "IdCampo". Its CodCampo, like every other entry's, stays null here.
                var elcam_IdCampo = new CorpoCategoria(null);
                elcam_IdCampo.CampoAggiuntivo = false;
                elcam_IdCampo.CampoDiSistema = true;
                elcam_IdCampo.NascondiAdUtente = false;
                elcam_IdCampo.ChiavePrimaria = false;
                elcam_IdCampo.CodCampo = default(int?);
                elcam_IdCampo.CodCategoria = default(int?);
                elcam_IdCampo.CodGruppo = default(int?);
                elcam_IdCampo.CodTabella = default(int?);
                elcam_IdCampo.Descrizione = "IdCampo";
                elcam_IdCampo.Lunghezza = 9;
                elcam_IdCampo.Metadato = null;
                elcam_IdCampo.Nome = "IdCampo";
                elcam_IdCampo.NumCampo = default(int?);
                elcam_IdCampo.Obbligatorio = true;
                elcam_IdCampo.Posizione = 0;
                elcam_IdCampo.Tipo = "N";
                // Univoco is false on IdCampo as well, so this list sets no uniqueness rule for
                // the id.
                elcam_IdCampo.Univoco = false;
                // IdCampo is required but defaults to "0", so a value is always present even
                // before a real id is assigned.
                elcam_IdCampo.ValDefault = "0";
                elcam_IdCampo.Visibile = true;
                ElencoCampi.Add(elcam_IdCampo);

                //metadato CodiceDitta    obbligatorio
                var elcam_CodiceDitta = new CorpoCategoria(null);
                elcam_CodiceDitta.CampoAggiuntivo = false;
                elcam_CodiceDitta.CampoDiSistema = true;
                elcam_CodiceDitta.NascondiAdUtente = false;
                elcam_CodiceDitta.ChiavePrimaria = false;
                elcam_CodiceDitta.CodCampo = default(int?);
                elcam_CodiceDitta.CodCategoria = default(int?);
                elcam_CodiceDitta.CodGruppo = default(int?);
                elcam_CodiceDitta.CodTabella = default(int?);
                elcam_CodiceDitta.Descrizione = "CodiceDitta";
                // Fifteen characters is the room given to the firm code. A longer code would
                // exceed the declared length.
                elcam_CodiceDitta.Lunghezza = 15;
                elcam_CodiceDitta.Metadato = null;
                elcam_CodiceDitta.Nome = "CodiceDitta";
                elcam_CodiceDitta.NumCampo = default(int?);
                elcam_CodiceDitta.Obbligatorio = true;
                elcam_CodiceDitta.Posizione = 0;
                // Because the firm code is Tipo "A", it is kept as text and keeps its exact
                // characters rather than being read as a number.
                elcam_CodiceDitta.Tipo = "A";
                elcam_CodiceDitta.Univoco = false;
                elcam_CodiceDitta.ValDefault = "";
                elcam_CodiceDitta.Visibile = false;
                // This second assignment overrides the false set a few lines above, so CodiceDitta
                // ends up with NascondiAdUtente = true. Together with Visibile = false and
                // Obbligatorio = true, this makes it a required field hidden from the user.
                // Removing this line would expose it to users.
                elcam_CodiceDitta.NascondiAdUtente = true;
                // By the time the object is added, the second NascondiAdUtente assignment has
                // already replaced the first, so the listed entry carries the later value.
                ElencoCampi.Add(elcam_CodiceDitta);

                //metadato Ultima Revisione           obbligatorio
                var elcam_UltimaRevisione = new CorpoCategoria(null);
                elcam_UltimaRevisione.CampoAggiuntivo = false;
                elcam_UltimaRevisione.CampoDiSistema = true;
                elcam_UltimaRevisione.NascondiAdUtente = false;
                elcam_UltimaRevisione.ChiavePrimaria = false;
                elcam_UltimaRevisione.CodCampo = default(int?);
                elcam_UltimaRevisione.CodCategoria = default(int?);
                elcam_UltimaRevisione.CodGruppo = default(int?);
                elcam_UltimaRevisione.CodTabella = default(int?);
                elcam_UltimaRevisione.Descrizione = "Ultima Revisione";
                elcam_UltimaRevisione.Lunghezza = 1;
                elcam_UltimaRevisione.Metadato = null;
                // The Nome here contains a space ("Ultima Revisione") and differs from the
                // variable name. Nome is the value stored with the field, so keep the exact text,
                // space included, when renaming the variable.
                elcam_UltimaRevisione.Nome = "Ultima Revisione";
                elcam_UltimaRevisione.NumCampo = default(int?);
                // Ultima Revisione is required and defaults to "S", so a newly built entry has a
                // value for it even when nothing else is set.
                elcam_UltimaRevisione.Obbligatorio = true;
                elcam_UltimaRevisione.Posizione = 0;
                elcam_UltimaRevisione.Tipo = "A";
                elcam_UltimaRevisione.Univoco = false;
                // Default "S" means a newly added document starts as the latest revision.
                elcam_UltimaRevisione.ValDefault = "S";
                elcam_UltimaRevisione.Visibile = true;
                ElencoCampi.Add(elcam_UltimaRevisione);

                //metadato Revisione          obbligatorio
                var elcam_NumeroRevisione = new CorpoCategoria(null);
                elcam_NumeroRevisione.CampoAggiuntivo = false;
                elcam_NumeroRevisione.CampoDiSistema = true;
                elcam_NumeroRevisione.NascondiAdUtente = false;
                elcam_NumeroRevisione.ChiavePrimaria = false;
                elcam_NumeroRevisione.CodCampo = default(int?);
                elcam_NumeroRevisione.CodCategoria = default(int?);
                elcam_NumeroRevisione.CodGruppo = default(int?);
                elcam_NumeroRevisione.CodTabella = default(int?);
                elcam_NumeroRevisione.Descrizione = "Revisione";
                elcam_NumeroRevisione.Lunghezza = 9;
                elcam_NumeroRevisione.Metadato = null;
                // Nome is "Numero Revisione" with a space, while Descrizione is only "Revisione".
                // Code that looks the field up must use the Nome text, not the label.
                elcam_NumeroRevisione.Nome = "Numero Revisione";
                elcam_NumeroRevisione.NumCampo = default(int?);
                // All three revision fields are required. Together with their non-empty defaults,
                // this means each of them starts with a value.
                elcam_NumeroRevisione.Obbligatorio = true;
                elcam_NumeroRevisione.Posizione = 0;
                elcam_NumeroRevisione.Tipo = "N";
                elcam_NumeroRevisione.Univoco = false;
                // Numeric fields in this list use length 9, and for the revision number the
                // default "0" is the starting revision.
                elcam_NumeroRevisione.ValDefault = "0";
                elcam_NumeroRevisione.Visibile = true;
                ElencoCampi.Add(elcam_NumeroRevisione);

                //metadato IdPadreRevisione   obbligatorio
                var elcam_PadreRevisione = new CorpoCategoria(null);
                elcam_PadreRevisione.CampoAggiuntivo = false;
                elcam_PadreRevisione.CampoDiSistema = true;
                elcam_PadreRevisione.NascondiAdUtente = false;
                elcam_PadreRevisione.ChiavePrimaria = false;
                elcam_PadreRevisione.CodCampo = default(int?);
                elcam_PadreRevisione.CodCategoria = default(int?);
                elcam_PadreRevisione.CodGruppo = default(int?);
                elcam_PadreRevisione.CodTabella = default(int?);
                // The label "Id Doc Revisione 0" differs from the Nome "Padre Revisione". The
                // label can be changed on its own without affecting the Nome.
                elcam_PadreRevisione.Descrizione = "Id Doc Revisione 0";
                elcam_PadreRevisione.Lunghezza = 9;
                elcam_PadreRevisione.Metadato = null;
                // Nome is "Padre Revisione", but the label calls it the id of the revision-0
                // document. It is numeric with default "0", so a document without a revision
                // parent reads as 0, not as an empty value.
                elcam_PadreRevisione.Nome = "Padre Revisione";
                elcam_PadreRevisione.NumCampo = default(int?);
                elcam_PadreRevisione.Obbligatorio = true;
                elcam_PadreRevisione.Posizione = 0;
                elcam_PadreRevisione.Tipo = "N";
                elcam_PadreRevisione.Univoco = false;
                elcam_PadreRevisione.ValDefault = "0";
                elcam_PadreRevisione.Visibile = true;
                ElencoCampi.Add(elcam_PadreRevisione);

                //Id dell’oggetto 
                var elcam_IDoggettoDocEasy = new CorpoCategoria(null);
                elcam_IDoggettoDocEasy.CampoAggiuntivo = false;
                elcam_IDoggettoDocEasy.CampoDiSistema = true;
                // This is one of the few entries with NascondiAdUtente = true. The others are
                // CodiceDitta, CodiceBackup and Modo_Formazione_BF.
                elcam_IDoggettoDocEasy.NascondiAdUtente = true;
                elcam_IDoggettoDocEasy.ChiavePrimaria = false;
                elcam_IDoggettoDocEasy.CodCampo = default(int?);
                elcam_IDoggettoDocEasy.CodCategoria = default(int?);
                elcam_IDoggettoDocEasy.CodGruppo = default(int?);
                elcam_IDoggettoDocEasy.CodTabella = default(int?);
                elcam_IDoggettoDocEasy.Descrizione = "Id Oggetto DocEasy";
                // The object id, mail ids and backup code are stored as text up to 500 characters,
                // not as numbers.
                elcam_IDoggettoDocEasy.Lunghezza = 500;
                elcam_IDoggettoDocEasy.Metadato = null;
                // The Nome is all lower case after "ID" ("ID oggetto doceasy"), while the label
                // capitalises each word. The Nome must be kept letter for letter, case included.
                elcam_IDoggettoDocEasy.Nome = "ID oggetto doceasy";
                elcam_IDoggettoDocEasy.NumCampo = default(int?);
                elcam_IDoggettoDocEasy.Obbligatorio = false;
                elcam_IDoggettoDocEasy.Posizione = 0;
                elcam_IDoggettoDocEasy.Tipo = "A";
                elcam_IDoggettoDocEasy.Univoco = false;
                elcam_IDoggettoDocEasy.ValDefault = string.Empty;
                // This field is both hidden from the user and not visible, the same combination
                // that CodiceBackup uses.
                elcam_IDoggettoDocEasy.Visibile = false;
                ElencoCampi.Add(elcam_IDoggettoDocEasy);

                //Stato dell’oggetto 
                var elcam_IDstatoDocEasy = new CorpoCategoria(null);
                elcam_IDstatoDocEasy.CampoAggiuntivo = false;
                elcam_IDstatoDocEasy.CampoDiSistema = true;
                elcam_IDstatoDocEasy.NascondiAdUtente = false;
                elcam_IDstatoDocEasy.ChiavePrimaria = false;
                elcam_IDstatoDocEasy.CodCampo = default(int?);
                elcam_IDstatoDocEasy.CodCategoria = default(int?);
                elcam_IDstatoDocEasy.CodGruppo = default(int?);
                elcam_IDstatoDocEasy.CodTabella = default(int?);
                elcam_IDstatoDocEasy.Descrizione = "Stato DocEasy";
                elcam_IDstatoDocEasy.Lunghezza = 100;
                elcam_IDstatoDocEasy.Metadato = null;
                elcam_IDstatoDocEasy.Nome = "ID stato doceasy";
                elcam_IDstatoDocEasy.NumCampo = default(int?);
                elcam_IDstatoDocEasy.Obbligatorio = false;
                elcam_IDstatoDocEasy.Posizione = 0;
                elcam_IDstatoDocEasy.Tipo = "A";
                elcam_IDstatoDocEasy.Univoco = false;
                elcam_IDstatoDocEasy.ValDefault = string.Empty;
                // The state is not visible, yet NascondiAdUtente stays false, unlike the object id
                // just above it.
                elcam_IDstatoDocEasy.Visibile = false;
                ElencoCampi.Add(elcam_IDstatoDocEasy);


                //Id mail 
                var elcam_ID_email = new CorpoCategoria(null);
                elcam_ID_email.CampoAggiuntivo = false;
                elcam_ID_email.CampoDiSistema = true;
                elcam_ID_email.NascondiAdUtente = false;
                elcam_ID_email.ChiavePrimaria = false;
                elcam_ID_email.CodCampo = default(int?);
                elcam_ID_email.CodCategoria = default(int?);
                elcam_ID_email.CodGruppo = default(int?);
                elcam_ID_email.CodTabella = default(int?);
                // The label "Id e mail " has a space inside "e mail" and a trailing space. The
                // Nome "ID email" has neither, so the two strings are not interchangeable.
                elcam_ID_email.Descrizione = "Id e mail ";
                elcam_ID_email.Lunghezza = 500;
                elcam_ID_email.Metadato = null;
                elcam_ID_email.Nome = "ID email";
                elcam_ID_email.NumCampo = default(int?);
                elcam_ID_email.Obbligatorio = false;
                elcam_ID_email.Posizione = 0;
                elcam_ID_email.Tipo = "A";
                elcam_ID_email.Univoco = false;
                elcam_ID_email.ValDefault = string.Empty;
                elcam_ID_email.Visibile = true;
                ElencoCampi.Add(elcam_ID_email);

                //Utente file estratto
                var elcam_UtenteFileEstratto = new CorpoCategoria(null);
                elcam_UtenteFileEstratto.CampoAggiuntivo = false;
                elcam_UtenteFileEstratto.CampoDiSistema = true;
                elcam_UtenteFileEstratto.NascondiAdUtente = false;
                elcam_UtenteFileEstratto.ChiavePrimaria = false;
                elcam_UtenteFileEstratto.CodCampo = default(int?);
                elcam_UtenteFileEstratto.CodCategoria = default(int?);
                elcam_UtenteFileEstratto.CodGruppo = default(int?);
                elcam_UtenteFileEstratto.CodTabella = default(int?);
                elcam_UtenteFileEstratto.Descrizione = "Utente file estratto";
                elcam_UtenteFileEstratto.Lunghezza = 50;
                elcam_UtenteFileEstratto.Metadato = null;
                elcam_UtenteFileEstratto.Nome = "UtenteFileEstratto";
                elcam_UtenteFileEstratto.NumCampo = default(int?);
                elcam_UtenteFileEstratto.Obbligatorio = false;
                elcam_UtenteFileEstratto.Posizione = 0;
                elcam_UtenteFileEstratto.Tipo = "A";
                elcam_UtenteFileEstratto.Univoco = false;
                elcam_UtenteFileEstratto.ValDefault = "";
                // The extracting user is visible text with an empty default, like the creator and
                // last-editor fields, but it allows 50 characters instead of 40.
                elcam_UtenteFileEstratto.Visibile = true;
                ElencoCampi.Add(elcam_UtenteFileEstratto);

                //Data estrazione file
                var elcam_DataFileEstratto = new CorpoCategoria(null);
                elcam_DataFileEstratto.CampoAggiuntivo = false;
                elcam_DataFileEstratto.CampoDiSistema = true;
                elcam_DataFileEstratto.NascondiAdUtente = false;
                elcam_DataFileEstratto.ChiavePrimaria = false;
                elcam_DataFileEstratto.CodCampo = default(int?);
                elcam_DataFileEstratto.CodCategoria = default(int?);
                elcam_DataFileEstratto.CodGruppo = default(int?);
                elcam_DataFileEstratto.CodTabella = default(int?);
                elcam_DataFileEstratto.Descrizione = "Data estrazione file";
                elcam_DataFileEstratto.Lunghezza = 19;
                elcam_DataFileEstratto.Metadato = null;
                elcam_DataFileEstratto.Nome = "DataFileEstratto";
                elcam_DataFileEstratto.NumCampo = default(int?);
                elcam_DataFileEstratto.Obbligatorio = false;
                elcam_DataFileEstratto.Posizione = 0;
                elcam_DataFileEstratto.Tipo = "A";
                elcam_DataFileEstratto.Univoco = false;
                // The default is a date and time held as text: "01/01/1900 00:00:00" is 10
                // characters of date, 1 space and 8 of time, which gives 19 and matches Lunghezza.
                // This field is Tipo "A", not "D", so its value is kept as a string rather than as
                // a date.
                elcam_DataFileEstratto.ValDefault = "01/01/1900 00:00:00";
                // The extraction date is visible, matching the creation and last-modification
                // dates.
                elcam_DataFileEstratto.Visibile = true;
                ElencoCampi.Add(elcam_DataFileEstratto);

                //Percorso estrazione file
                var elcam_PathFileEstratto = new CorpoCategoria(null);
                elcam_PathFileEstratto.CampoAggiuntivo = false;
                elcam_PathFileEstratto.CampoDiSistema = true;
                elcam_PathFileEstratto.NascondiAdUtente = false;
                elcam_PathFileEstratto.ChiavePrimaria = false;
                elcam_PathFileEstratto.CodCampo = default(int?);
                elcam_PathFileEstratto.CodCategoria = default(int?);
                elcam_PathFileEstratto.CodGruppo = default(int?);
                elcam_PathFileEstratto.CodTabella = default(int?);
                elcam_PathFileEstratto.Descrizione = "Percorso estrazione file";
                // The extraction path allows 4000 characters, far more than PathFile's 255.
                elcam_PathFileEstratto.Lunghezza = 4000;
                elcam_PathFileEstratto.Metadato = null;
                elcam_PathFileEstratto.Nome = "PathFileEstratto";
                elcam_PathFileEstratto.NumCampo = default(int?);
                elcam_PathFileEstratto.Obbligatorio = false;
                elcam_PathFileEstratto.Posizione = 0;
                elcam_PathFileEstratto.Tipo = "A";
                elcam_PathFileEstratto.Univoco = false;
                elcam_PathFileEstratto.ValDefault = "";
                // PathFile and PathFileEstratto are both not visible, so neither file path is
                // shown through the visibility flag.
                elcam_PathFileEstratto.Visibile = false;
                ElencoCampi.Add(elcam_PathFileEstratto);

                //Archiviato
                var elcam_Archiviato = new CorpoCategoria(null);
                elcam_Archiviato.CampoAggiuntivo = false;
                elcam_Archiviato.CampoDiSistema = true;
                elcam_Archiviato.NascondiAdUtente = false;
                elcam_Archiviato.ChiavePrimaria = false;
                elcam_Archiviato.CodCampo = default(int?);
                elcam_Archiviato.CodCategoria = default(int?);
                elcam_Archiviato.CodGruppo = default(int?);
                elcam_Archiviato.CodTabella = default(int?);
                elcam_Archiviato.Descrizione = "Storicizzato";
                elcam_Archiviato.Lunghezza = 1;
                elcam_Archiviato.Metadato = null;
                // The variable is called Archiviato, but the stored Nome and label are both
                // "Storicizzato". Any lookup goes by that text.
                elcam_Archiviato.Nome = "Storicizzato";
                elcam_Archiviato.NumCampo = default(int?);
                elcam_Archiviato.Obbligatorio = false;
                elcam_Archiviato.Posizione = 0;
                elcam_Archiviato.Tipo = "A";
                elcam_Archiviato.Univoco = false;
                elcam_Archiviato.ValDefault = "N";
                // Storicizzato is not visible, and neither is the Storicizzabile flag that follows
                // it.
                elcam_Archiviato.Visibile = false;
                ElencoCampi.Add(elcam_Archiviato);

                //Storicizzabile
                var elcam_Storicizzabile = new CorpoCategoria(null);
                elcam_Storicizzabile.CampoAggiuntivo = false;
                elcam_Storicizzabile.CampoDiSistema = true;
                elcam_Storicizzabile.NascondiAdUtente = false;
                elcam_Storicizzabile.ChiavePrimaria = false;
                elcam_Storicizzabile.CodCampo = default(int?);
                elcam_Storicizzabile.CodCategoria = default(int?);
                elcam_Storicizzabile.CodGruppo = default(int?);
                elcam_Storicizzabile.CodTabella = default(int?);
                elcam_Storicizzabile.Descrizione = "Storicizzabile";
                elcam_Storicizzabile.Lunghezza = 1;
                elcam_Storicizzabile.Metadato = null;
                elcam_Storicizzabile.Nome = "Storicizzabile";
                elcam_Storicizzabile.NumCampo = default(int?);
                elcam_Storicizzabile.Obbligatorio = false;
                elcam_Storicizzabile.Posizione = 0;
                elcam_Storicizzabile.Tipo = "A";
                elcam_Storicizzabile.Univoco = false;
                // Storicizzabile defaults to "S" while Storicizzato defaults to "N": a new
                // document can be moved to history but has not been yet.
                elcam_Storicizzabile.ValDefault = "S";
                elcam_Storicizzabile.Visibile = false;
                ElencoCampi.Add(elcam_Storicizzabile);

                //CodiceBackup
                var elcam_CodiceBackup = new CorpoCategoria(null);
                elcam_CodiceBackup.CampoAggiuntivo = false;
                elcam_CodiceBackup.CampoDiSistema = true;
                // CodiceBackup is both hidden from the user and not visible.
                elcam_CodiceBackup.NascondiAdUtente = true;
                elcam_CodiceBackup.ChiavePrimaria = false;
                elcam_CodiceBackup.CodCampo = default(int?);
                elcam_CodiceBackup.CodCategoria = default(int?);
                elcam_CodiceBackup.CodGruppo = default(int?);
                elcam_CodiceBackup.CodTabella = default(int?);
                elcam_CodiceBackup.Descrizione = "Codice backup";
                elcam_CodiceBackup.Lunghezza = 500;
                elcam_CodiceBackup.Metadato = null;
                elcam_CodiceBackup.Nome = "Codice backup";
                elcam_CodiceBackup.NumCampo = default(int?);
                elcam_CodiceBackup.Obbligatorio = false;
                elcam_CodiceBackup.Posizione = 0;
                elcam_CodiceBackup.Tipo = "A";
                elcam_CodiceBackup.Univoco = false;
                // An empty default means a newly built entry has no backup code until one is
                // written into it.
                elcam_CodiceBackup.ValDefault = string.Empty;
                elcam_CodiceBackup.Visibile = false;
                ElencoCampi.Add(elcam_CodiceBackup);

                //Tipo Protocollo
                var elcam_TipoProtocollo = new CorpoCategoria(null);
                elcam_TipoProtocollo.CampoAggiuntivo = false;
                elcam_TipoProtocollo.CampoDiSistema = true;
                elcam_TipoProtocollo.NascondiAdUtente = false;
                elcam_TipoProtocollo.ChiavePrimaria = false;
                elcam_TipoProtocollo.CodCampo = default(int?);
                elcam_TipoProtocollo.CodCategoria = default(int?);
                elcam_TipoProtocollo.CodGruppo = default(int?);
                elcam_TipoProtocollo.CodTabella = default(int?);
                elcam_TipoProtocollo.Descrizione = "Tipo Protocollo";
                // The protocol type and series share the same 50-character text shape and the same
                // empty default.
                elcam_TipoProtocollo.Lunghezza = 50;
                elcam_TipoProtocollo.Metadato = null;
                elcam_TipoProtocollo.Nome = "Tipo Protocollo";
                elcam_TipoProtocollo.NumCampo = default(int?);
                elcam_TipoProtocollo.Obbligatorio = false;
                elcam_TipoProtocollo.Posizione = 0;
                elcam_TipoProtocollo.Tipo = "A";
                elcam_TipoProtocollo.Univoco = false;
                elcam_TipoProtocollo.ValDefault = string.Empty;
                elcam_TipoProtocollo.Visibile = true;
                ElencoCampi.Add(elcam_TipoProtocollo);

                //Series Protocollo
                var elcam_SeriesProtocollo = new CorpoCategoria(null);
                elcam_SeriesProtocollo.CampoAggiuntivo = false;
                elcam_SeriesProtocollo.CampoDiSistema = true;
                elcam_SeriesProtocollo.NascondiAdUtente = false;
                elcam_SeriesProtocollo.ChiavePrimaria = false;
                elcam_SeriesProtocollo.CodCampo = default(int?);
                elcam_SeriesProtocollo.CodCategoria = default(int?);
                elcam_SeriesProtocollo.CodGruppo = default(int?);
                elcam_SeriesProtocollo.CodTabella = default(int?);
                elcam_SeriesProtocollo.Descrizione = "Serie Protocollo";
                elcam_SeriesProtocollo.Lunghezza = 50;
                elcam_SeriesProtocollo.Metadato = null;
                elcam_SeriesProtocollo.Nome = "Serie Protocollo";
                elcam_SeriesProtocollo.NumCampo = default(int?);
                elcam_SeriesProtocollo.Obbligatorio = false;
                elcam_SeriesProtocollo.Posizione = 0;
                elcam_SeriesProtocollo.Tipo = "A";
                elcam_SeriesProtocollo.Univoco = false;
                elcam_SeriesProtocollo.ValDefault = string.Empty;
                elcam_SeriesProtocollo.Visibile = true;
                ElencoCampi.Add(elcam_SeriesProtocollo);

                //Numero Protocollo
                var elcam_NumeroProtocollo = new CorpoCategoria(null);
                elcam_NumeroProtocollo.CampoAggiuntivo = false;
                elcam_NumeroProtocollo.CampoDiSistema = true;
                elcam_NumeroProtocollo.NascondiAdUtente = false;
                elcam_NumeroProtocollo.ChiavePrimaria = false;
                elcam_NumeroProtocollo.CodCampo = default(int?);
                elcam_NumeroProtocollo.CodCategoria = default(int?);
                elcam_NumeroProtocollo.CodGruppo = default(int?);
                elcam_NumeroProtocollo.CodTabella = default(int?);
                elcam_NumeroProtocollo.Descrizione = "Numero Protocollo";
                elcam_NumeroProtocollo.Lunghezza = 9;
                elcam_NumeroProtocollo.Metadato = null;
                elcam_NumeroProtocollo.Nome = "Numero Protocollo";
                elcam_NumeroProtocollo.NumCampo = default(int?);
                elcam_NumeroProtocollo.Obbligatorio = false;
                elcam_NumeroProtocollo.Posizione = 0;
                elcam_NumeroProtocollo.Tipo = "N";
                elcam_NumeroProtocollo.Univoco = false;
                // Protocol type and series are text up to 50 characters; only the protocol number
                // is numeric, defaulting to "0".
                elcam_NumeroProtocollo.ValDefault = "0";
                elcam_NumeroProtocollo.Visibile = true;
                ElencoCampi.Add(elcam_NumeroProtocollo);

                //scadenza cer 
                var elcam_ScadenzaCer = new CorpoCategoria(null);
                elcam_ScadenzaCer.CampoAggiuntivo = false;
                elcam_ScadenzaCer.CampoDiSistema = true;
                elcam_ScadenzaCer.NascondiAdUtente = false;
                elcam_ScadenzaCer.ChiavePrimaria = false;
                elcam_ScadenzaCer.CodCampo = default(int?);
                elcam_ScadenzaCer.CodCategoria = default(int?);
                elcam_ScadenzaCer.CodGruppo = default(int?);
                elcam_ScadenzaCer.CodTabella = default(int?);
                elcam_ScadenzaCer.Descrizione = "Data scadenza certificato";
                elcam_ScadenzaCer.Lunghezza = 10;
                elcam_ScadenzaCer.Metadato = null;
                // The Nome has spaces and is identical to the label, so both strings must change
                // together if either is renamed.
                elcam_ScadenzaCer.Nome = "Data scadenza certificato";
                elcam_ScadenzaCer.NumCampo = default(int?);
                elcam_ScadenzaCer.Obbligatorio = false;
                elcam_ScadenzaCer.Posizione = 0;
                elcam_ScadenzaCer.Tipo = "D";
                elcam_ScadenzaCer.Univoco = false;
                // The default expiry "31/12/2099" uses the same 10-character day/month/year text
                // as the other "D" fields.
                elcam_ScadenzaCer.ValDefault = "31/12/2099";
                elcam_ScadenzaCer.Visibile = true;
                ElencoCampi.Add(elcam_ScadenzaCer);


                //Documento Criptato
                var elcam_DocumentoCriptato = new CorpoCategoria(null);
                elcam_DocumentoCriptato.CampoAggiuntivo = false;
                elcam_DocumentoCriptato.CampoDiSistema = true;
                elcam_DocumentoCriptato.NascondiAdUtente = false;
                elcam_DocumentoCriptato.ChiavePrimaria = false;
                elcam_DocumentoCriptato.CodCampo = default(int?);
                elcam_DocumentoCriptato.CodCategoria = default(int?);
                elcam_DocumentoCriptato.CodGruppo = default(int?);
                elcam_DocumentoCriptato.CodTabella = default(int?);
                elcam_DocumentoCriptato.Descrizione = "Documento Criptato";
                elcam_DocumentoCriptato.Lunghezza = 1;
                elcam_DocumentoCriptato.Metadato = null;
                elcam_DocumentoCriptato.Nome = "Documento Criptato";
                elcam_DocumentoCriptato.NumCampo = default(int?);
                elcam_DocumentoCriptato.Obbligatorio = false;
                elcam_DocumentoCriptato.Posizione = 0;
                elcam_DocumentoCriptato.Tipo = "A";
                elcam_DocumentoCriptato.Univoco = false;
                elcam_DocumentoCriptato.ValDefault = "N";
                // Being visible, this flag takes part in whatever a caller builds from the fields
                // whose Visibile is true, unlike the signature and history flags.
                elcam_DocumentoCriptato.Visibile = true;
                ElencoCampi.Add(elcam_DocumentoCriptato);

                // numero pagine
                var elcam_NumeroPagine = new CorpoCategoria(null);
                elcam_NumeroPagine.CampoAggiuntivo = false;
                elcam_NumeroPagine.CampoDiSistema = true;
                elcam_NumeroPagine.NascondiAdUtente = false;
                elcam_NumeroPagine.ChiavePrimaria = false;
                elcam_NumeroPagine.CodCampo = default(int?);
                elcam_NumeroPagine.CodCategoria = default(int?);
                elcam_NumeroPagine.CodGruppo = default(int?);
                elcam_NumeroPagine.CodTabella = default(int?);
                elcam_NumeroPagine.Descrizione = "Numero pagine";
                elcam_NumeroPagine.Lunghezza = 9;
                elcam_NumeroPagine.Metadato = null;
                elcam_NumeroPagine.Nome = "Numero pagine";
                elcam_NumeroPagine.NumCampo = default(int?);
                elcam_NumeroPagine.Obbligatorio = false;
                elcam_NumeroPagine.Posizione = 0;
                elcam_NumeroPagine.Tipo = "N";
                elcam_NumeroPagine.Univoco = false;
                // The page count is numeric with default "0", so a document without a page count
                // reads as 0 rather than empty.
                elcam_NumeroPagine.ValDefault = "0";
                elcam_NumeroPagine.Visibile = true;
                ElencoCampi.Add(elcam_NumeroPagine);


                // This entry and "ID email" are separate fields. Each is visible text up to 500
                // characters, and here Nome and Descrizione are identical.
                var elcam_emailOriginale = new CorpoCategoria(null);
                elcam_emailOriginale.CampoAggiuntivo = false;
                elcam_emailOriginale.CampoDiSistema = true;
                elcam_emailOriginale.NascondiAdUtente = false;
                elcam_emailOriginale.ChiavePrimaria = false;
                elcam_emailOriginale.CodCampo = default(int?);
                elcam_emailOriginale.CodCategoria = default(int?);
                elcam_emailOriginale.CodGruppo = default(int?);
                elcam_emailOriginale.CodTabella = default(int?);
                elcam_emailOriginale.Descrizione = "ID email origine";
                elcam_emailOriginale.Lunghezza = 500;
                elcam_emailOriginale.Metadato = null;
                elcam_emailOriginale.Nome = "ID email origine";
                elcam_emailOriginale.NumCampo = default(int?);
                elcam_emailOriginale.Obbligatorio = false;
                elcam_emailOriginale.Posizione = 0;
                elcam_emailOriginale.Tipo = "A";
                elcam_emailOriginale.Univoco = false;
                elcam_emailOriginale.ValDefault = string.Empty;
                // Both mail id fields are visible, while the object id, which has the same length,
                // is not visible.
                elcam_emailOriginale.Visibile = true;
                ElencoCampi.Add(elcam_emailOriginale);

                // The last entry is a single-character text field with Nome and label both
                // "Modo_Formazione_BF", underscores included.
                var elcam_ModoFormazioneBF = new CorpoCategoria(null);
                elcam_ModoFormazioneBF.CampoAggiuntivo = false;
                elcam_ModoFormazioneBF.CampoDiSistema = true;
                // Modo_Formazione_BF has Visibile = true but NascondiAdUtente = true, so both
                // flags must be checked to know whether a user sees it. Its default is the single
                // character "A".
                elcam_ModoFormazioneBF.NascondiAdUtente = true;
                elcam_ModoFormazioneBF.ChiavePrimaria = false;
                elcam_ModoFormazioneBF.CodCampo = default(int?);
                elcam_ModoFormazioneBF.CodCategoria = default(int?);
                elcam_ModoFormazioneBF.CodGruppo = default(int?);
                elcam_ModoFormazioneBF.CodTabella = default(int?);
                // Keep the underscores in the Nome exactly as written, since the Nome is the text
                // that identifies the field.
                elcam_ModoFormazioneBF.Descrizione = "Modo_Formazione_BF";
                elcam_ModoFormazioneBF.Lunghezza = 1;
                elcam_ModoFormazioneBF.Metadato = null;
                elcam_ModoFormazioneBF.Nome = "Modo_Formazione_BF";
                elcam_ModoFormazioneBF.NumCampo = default(int?);
                elcam_ModoFormazioneBF.Obbligatorio = false;
                elcam_ModoFormazioneBF.Posizione = 0;
                elcam_ModoFormazioneBF.Tipo = "A";
                elcam_ModoFormazioneBF.Univoco = false;
                elcam_ModoFormazioneBF.ValDefault = "A";
                elcam_ModoFormazioneBF.Visibile = true;
                // This is the last Add, so Modo_Formazione_BF is the final element of the returned
                // list.
                ElencoCampi.Add(elcam_ModoFormazioneBF);
            }
            // The returned list always holds the same 31 entries, whatever the state of the
            // program.
            return ElencoCampi;
        }
    }
}
