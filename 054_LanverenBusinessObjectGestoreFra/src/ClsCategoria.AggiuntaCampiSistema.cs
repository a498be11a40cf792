/*
 * Adds a fixed set of thirty-one system field definitions to a category's field list, skipping any
 * field whose name EsiteCampoSistema already reports. The one private method runs a block per
 * field. Each block builds a CorpoCategoria with the instance's senderPerGestore, sets the fixed
 * system flags and then the field's own size, type letter, default text and visibility. It then
 * asks GetPosizione for a position and appends the entry to the shared _corpoCategoria list,
 * creating that list on first use. Blocks run in a fixed order, so fields that are missing
 * together are appended, and passed through GetPosizione, in that order. Nothing is removed or
 * updated, so a field already present keeps whatever settings it has.
 */
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsCategoria: Cls_Base
    {
        /// <summary>
        /// Brings this category up to the full set of system fields. Each block checks the same
        /// string that it later stores in Nome, so renaming a field means changing both strings
        /// together, or the check and the stored name stop agreeing. A field that already exists is
        /// left untouched, so changing a length, default or flag here only affects categories where
        /// that field is still missing. When EsiteCampoSistema reports every name absent, all
        /// thirty-one blocks run and the list gains thirty-one entries in block order.
        /// </summary>
        private void AggiungiCampiDiSistema()
        {
          
            // This first block is the template that every other block repeats: the check on the
            // name, a new entry built with senderPerGestore, the fixed system flags, the
            // field-specific values, the position, then the append. Only the field-specific values
            // change from block to block.
            if (!EsiteCampoSistema("PathFile"))
            {
                // Every added entry is built with the same senderPerGestore value held by this
                // instance.
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                // CampoDiSistema true and CampoAggiuntivo false are set in all thirty-one blocks.
                // ChiavePrimaria and Univoco are false in all of them too, so none of the fields
                // added here is marked as a key or as unique.
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                // The four codes, Metadato and NumCampo are left null in every block, and nothing
                // in this method fills them after the entry is appended.
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                // Descrizione is set separately from Nome. Here they differ ("File Collegato"
                // against PathFile), while for several later fields, such as IdCampo, CodiceDitta
                // and Storicizzato, the two strings are identical.
                mCorpoCategoria.Descrizione = "File Collegato";
                // PathFile allows 255 characters, while the later PathFileEstratto allows 4000.
                // The two path fields are sized independently.
                mCorpoCategoria.Lunghezza=255;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome = "PathFile";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                // GetPosizione is called before Add, so the entry being built is not yet in
                // _corpoCategoria when its position is obtained. Each later block calls it again
                // after the previous append, once per field actually added.
                mCorpoCategoria.Posizione=GetPosizione();
                // Tipo holds a single letter. This method only uses "A", "N" and "D", and every
                // field's Lunghezza and default text are chosen to fit the letter it is given.
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                // PathFile, ModalitaVisualizzazione and FirmaDigitale, the three opening blocks,
                // are all created with Visibile false. From OperatoreCreatore on, most fields are
                // visible.
                mCorpoCategoria.Visibile=false;
                // Whichever block adds a field first creates the list, and later blocks find it
                // non-null and only append. Without this check, a category whose list is still
                // null would fail on the Add below.
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                // Add appends at the end, so new entries follow the order in which the blocks ran,
                // and entries already in the list are not moved.
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // ModalitaVisualizzazione is numeric (Tipo N), nine wide, not visible, and not
            // mandatory.
            if (!EsiteCampoSistema("ModalitaVisualizzazione"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Modalità Visualizzazione";
                mCorpoCategoria.Lunghezza=9;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome = "ModalitaVisualizzazione";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "N";
                mCorpoCategoria.Univoco=false;
                // The default is stored as the text "3", not as a number. Every default in this
                // method is a string, including numeric and date ones.
                mCorpoCategoria.ValDefault = "3";
                mCorpoCategoria.Visibile=false;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // FirmaDigitale is a one-character Tipo A flag that defaults to "N". The same
            // one-character pattern, with a default of "N" or "S", recurs for Ultima Revisione,
            // Storicizzato, Storicizzabile and Documento Criptato.
            if (!EsiteCampoSistema("FirmaDigitale"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "File Firmato";
                mCorpoCategoria.Lunghezza=1;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome = "FirmaDigitale";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "N";
                mCorpoCategoria.Visibile=false;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }

            // OperatoreCreatore and OperatoreUltimaModifica both allow 40 characters, start with
            // an empty default and are visible. Apart from name and description, the two blocks
            // are identical.
            if (!EsiteCampoSistema("OperatoreCreatore"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Utente Creatore";
                mCorpoCategoria.Lunghezza=40;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome = "OperatoreCreatore";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }

          
            // DataCreazione is Tipo D with Lunghezza 10, which is exactly the length of its
            // default "01/01/1900": two day digits, a slash, two month digits, a slash and four
            // year digits give 2+1+2+1+4 = 10.
            if (!EsiteCampoSistema("DataCreazione"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Data Creazione";
                mCorpoCategoria.Lunghezza=10;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome = "DataCreazione";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "D";
                mCorpoCategoria.Univoco=false;
                // Date defaults are written day first, as the later "31/12/2099" shows, since 31
                // can only be a day. DataUltimaModifica uses the same 01/01/1900 text.
                mCorpoCategoria.ValDefault = "01/01/1900";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // OperatoreUltimaModifica mirrors OperatoreCreatore field for field, so a change to
            // the size or visibility of one is usually wanted for the other as well.
            if (!EsiteCampoSistema("OperatoreUltimaModifica"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Utente Ultima Modifica";
                mCorpoCategoria.Lunghezza=40;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome = "OperatoreUltimaModifica";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }


            // DataUltimaModifica mirrors DataCreazione: Tipo D, length 10, the same default text,
            // visible and optional.
            if (!EsiteCampoSistema("DataUltimaModifica"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Data Ultima Modifica";
                mCorpoCategoria.Lunghezza=10;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="DataUltimaModifica";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "D";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "01/01/1900";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // The barcode field allows 100 characters, has an empty default and is visible. Its
            // check and Nome use identical text, mixed case included.
            if (!EsiteCampoSistema("BarcodePRIRITOR"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Barcode PRIRITOR";
                mCorpoCategoria.Lunghezza=100;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="BarcodePRIRITOR";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }


            // NomeFileOriginale allows 200 characters, is visible, and starts empty.
            if (!EsiteCampoSistema("NomeFileOriginale"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Nome File Originale";
                mCorpoCategoria.Lunghezza=200;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="NomeFileOriginale";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }

            // IdCampo is the first of the five mandatory fields (Obbligatorio true): IdCampo,
            // CodiceDitta, Ultima Revisione, Numero Revisione and Padre Revisione. Every other
            // block leaves Obbligatorio false.
            if (!EsiteCampoSistema("IdCampo"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "IdCampo";
                mCorpoCategoria.Lunghezza=9;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="IdCampo";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=true;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "N";
                mCorpoCategoria.Univoco=false;
                // IdCampo, Numero Revisione and Padre Revisione are the three mandatory Tipo N
                // fields, and all three default to "0".
                mCorpoCategoria.ValDefault = "0";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }


            // CodiceDitta is mandatory, 15 characters wide and not visible. It is the only block
            // that assigns NascondiAdUtente twice.
            if (!EsiteCampoSistema("CodiceDitta"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "CodiceDitta";
                mCorpoCategoria.Lunghezza=15;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="CodiceDitta";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=true;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "";
                mCorpoCategoria.Visibile=false;
                // This second assignment overrides the false set earlier in the same block, so
                // CodiceDitta ends up with NascondiAdUtente true. Removing it would leave the
                // field with false. Together with the ID oggetto field and Codice backup, it is
                // one of three fields that end with NascondiAdUtente true.
                mCorpoCategoria.NascondiAdUtente=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }


            // Ultima Revisione is the first name here that contains a space. Such names are passed
            // unchanged to EsiteCampoSistema and stored unchanged in Nome. The field is a
            // mandatory one-character flag that defaults to "S".
            if (!EsiteCampoSistema("Ultima Revisione"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Ultima Revisione";
                mCorpoCategoria.Lunghezza=1;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Ultima Revisione";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=true;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "S";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // Numero Revisione is numeric, nine wide, mandatory and defaults to "0". Its
            // Descrizione is only "Revisione", so it differs from Nome.
            if (!EsiteCampoSistema("Numero Revisione"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Revisione";
                mCorpoCategoria.Lunghezza=9;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Numero Revisione";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=true;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "N";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "0";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // Padre Revisione has the same shape as Numero Revisione (Tipo N, Lunghezza 9,
            // mandatory, default "0"). Its Descrizione reads "Id Doc Revisione 0".
            if (!EsiteCampoSistema("Padre Revisione"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Id Doc Revisione 0";
                mCorpoCategoria.Lunghezza=9;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Padre Revisione";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=true;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "N";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "0";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // Unlike the blocks around it, this object-id field sets NascondiAdUtente true in its
            // opening flags, and it is also not visible. It allows 500 characters and starts
            // empty.
            if (!EsiteCampoSistema("ID oggetto doceasy"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                // This is the opening assignment itself, not a later override as in CodiceDitta,
                // so this is the only value the block gives the flag.
                mCorpoCategoria.NascondiAdUtente=true;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Id Oggetto DocEasy";
                mCorpoCategoria.Lunghezza=500;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="ID oggetto doceasy";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                mCorpoCategoria.Visibile=false;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // The state field keeps NascondiAdUtente false but is not visible. It allows 100
            // characters and starts empty.
            if (!EsiteCampoSistema("ID stato doceasy"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Stato DocEasy";
                mCorpoCategoria.Lunghezza=100;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="ID stato doceasy";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                mCorpoCategoria.Visibile=false;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // ID email allows 500 characters, is visible and starts empty. Its Descrizione ends in
            // a space, which is stored as written.
            if (!EsiteCampoSistema("ID email"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Id e mail ";
                mCorpoCategoria.Lunghezza=500;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="ID email";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // UtenteFileEstratto, DataFileEstratto and PathFileEstratto are three consecutive
            // blocks. The first of them is a visible 50-character field with an empty default.
            if (!EsiteCampoSistema("UtenteFileEstratto"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Utente file estratto";
                mCorpoCategoria.Lunghezza=50;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="UtenteFileEstratto";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
               {
                   _corpoCategoria =new List<CorpoCategoria>();
               }
               _corpoCategoria.Add(mCorpoCategoria);
            }
            if (!EsiteCampoSistema("DataFileEstratto"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Data estrazione file";
                // DataFileEstratto is Tipo A rather than D, and its Lunghezza of 19 matches its
                // default "01/01/1900 00:00:00": ten characters of date, one space and eight of
                // time give 10+1+8 = 19.
                mCorpoCategoria.Lunghezza=19;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="DataFileEstratto";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "01/01/1900 00:00:00";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // PathFileEstratto has the largest Lunghezza in this method, 4000, and is not visible.
            if (!EsiteCampoSistema("PathFileEstratto"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Percorso estrazione file";
                mCorpoCategoria.Lunghezza=4000;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="PathFileEstratto";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "";
                mCorpoCategoria.Visibile=false;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // Storicizzato and Storicizzabile are paired one-character flags with opposite
            // defaults: "N" for Storicizzato and "S" for Storicizzabile. Both are visible and
            // optional.
            if (!EsiteCampoSistema("Storicizzato"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Storicizzato";
                mCorpoCategoria.Lunghezza=1;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Storicizzato";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "N";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            if (!EsiteCampoSistema("Storicizzabile"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Storicizzabile";
                mCorpoCategoria.Lunghezza=1;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Storicizzabile";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "S";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // Codice backup allows 500 characters, has NascondiAdUtente true and Visibile false,
            // and starts empty.
            if (!EsiteCampoSistema("Codice backup"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=true;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Codice backup";
                mCorpoCategoria.Lunghezza=500;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Codice backup";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                mCorpoCategoria.Visibile=false;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // Tipo Protocollo, Serie Protocollo and Numero Protocollo are three consecutive
            // visible blocks. The first two are 50-character text fields with empty defaults.
            if (!EsiteCampoSistema("Tipo Protocollo"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Tipo Protocollo";
                mCorpoCategoria.Lunghezza=50;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Tipo Protocollo";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            if (!EsiteCampoSistema("Serie Protocollo"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Serie Protocollo";
                mCorpoCategoria.Lunghezza=50;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Serie Protocollo";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // Numero Protocollo is the numeric member of the group: Tipo N, nine wide, default
            // "0".
            if (!EsiteCampoSistema("Numero Protocollo"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Numero Protocollo";
                mCorpoCategoria.Lunghezza=9;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Numero Protocollo";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "N";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "0";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // Data scadenza certificato is Tipo D with length 10, like the other D fields, but its
            // default is 31/12/2099 rather than 01/01/1900.
            if (!EsiteCampoSistema("Data scadenza certificato"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Data scadenza certificato";
                mCorpoCategoria.Lunghezza=10;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Data scadenza certificato";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "D";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "31/12/2099";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }

            // Documento Criptato is a visible one-character flag that defaults to "N".
            if (!EsiteCampoSistema("Documento Criptato"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Documento Criptato";
                mCorpoCategoria.Lunghezza=1;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Documento Criptato";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "N";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }

         // Numero pagine is Tipo N, nine wide, defaults to "0" and is optional. Every Tipo N field
         // in this method has Lunghezza 9.
         if (!EsiteCampoSistema("Numero pagine"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Numero pagine";
                mCorpoCategoria.Lunghezza=9;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Numero pagine";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "N";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = "0";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
            // ID email origine repeats the shape of ID email: 500 characters, visible, empty
            // default. Here Descrizione and Nome are the same text.
            if (!EsiteCampoSistema("ID email origine"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "ID email origine";
                mCorpoCategoria.Lunghezza=500;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="ID email origine";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                mCorpoCategoria.ValDefault = string.Empty;
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
           // Modo_Formazione_BF is the last block, so when every field is missing it is appended
           // last and receives the final GetPosizione call.
           if (!EsiteCampoSistema("Modo_Formazione_BF"))
            {
                CorpoCategoria mCorpoCategoria = new CorpoCategoria(senderPerGestore);
                mCorpoCategoria.CampoAggiuntivo=false;
                mCorpoCategoria.CampoDiSistema=true;
                mCorpoCategoria.NascondiAdUtente=false;
                mCorpoCategoria.ChiavePrimaria=false;
                mCorpoCategoria.CodCampo =null;
                mCorpoCategoria.CodCategoria =null;
                mCorpoCategoria.CodGruppo =null;
                mCorpoCategoria.CodTabella =null;
                mCorpoCategoria.Descrizione = "Modo_Formazione_BF";
                mCorpoCategoria.Lunghezza=1;
                mCorpoCategoria.Metadato =null;
                mCorpoCategoria.Nome ="Modo_Formazione_BF";
                mCorpoCategoria.NumCampo=null;
                mCorpoCategoria.Obbligatorio=false;
                mCorpoCategoria.Posizione=GetPosizione();
                mCorpoCategoria.Tipo = "A";
                mCorpoCategoria.Univoco=false;
                // The default is the single letter "A", which fits the Lunghezza of 1 set above.
                mCorpoCategoria.ValDefault = "A";
                mCorpoCategoria.Visibile=true;
                if(_corpoCategoria == null)
                {
                    _corpoCategoria =new List<CorpoCategoria>();
                }
                _corpoCategoria.Add(mCorpoCategoria);
            }
        }

    }
}
