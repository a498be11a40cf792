/*
 * Validates a category (its header and field rows) and its mapping to a document type before
 * saving, and loads a category with all its related settings by code. Each check reports problems
 * through ClsException.GestException with enumErrorType.INFORMAZIONE and returns a bool, so
 * callers only learn success or failure while the message text goes to the shared error handler.
 * The instance methods read and write the partial class's shared state: _testaCategoria,
 * _corpoCategoria, CorpoCAT and _associazioneTipoDocumento. ValorizzaClasseCategoriaByCodice fills
 * that state from the database. GetByCodice and GetCorpoBF turn stored StrutturaProspettive rows
 * into CorpoCategoria objects, and the static helpers answer single lookups by category code.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// deve implementare la validazione della classe categoria
    /// </summary>
    public partial class ClsCategoria : Cls_Base
    {
        /// <summary>
        /// Checks the mapping between the category fields and a document type's fields, and fills
        /// copied attributes into each mapping row along the way. Only an insert is actually
        /// checked: a modification passes at once and any other operation fails. Any exception is
        /// logged and turned into false.
        /// </summary>
        private bool ValidaPerArchiviazioneSostitutiva(ClsStrutture.enumOperazione operazione)
        {
            try
            {
                // A document type code of 0 with no mapping rows means nothing has been mapped, so
                // validation passes.
                if (_associazioneTipoDocumento.TestaAssociazione.Codice == 0
                    && _associazioneTipoDocumento.CorpoAssociazione == null)
                    return true;

                if (operazione == ClsStrutture.enumOperazione.Inserimento)
                {
                    // The mapping rows are first refreshed from the category body by a helper of
                    // the class; if that helper returns false, validation stops here.
                    if (!AggiornaCorpoAssociazioneDaCorpoCategoria())
                        return false;

                    #region Verifica coerenza tra associazione e categoria

                    // For each mapping row, the category attributes (position, table, field,
                    // group, type, length, source table, key flag, description) are copied from
                    // the visible category row with the same category code and field number. This
                    // makes the later type comparison work on current values. When no row matches,
                    // the mapping row keeps the values it already had.
                    foreach (CorpoAssCategoriaTipoDocumento a in _associazioneTipoDocumento.CorpoAssociazione)
                    {
                        CorpoCategoria temp = _corpoCategoria.Find(
                        delegate (CorpoCategoria c)
                        {
                            return (c.CodCategoria == _testaCategoria.Codice
                             && c.NumCampo == a.CatNumCampo && c.Visibile);
                        }
                        );

                        if (temp != null)
                        {
                            a.CatPosizione = temp.Posizione;
                            a.CatCodTabella = temp.CodTabella;
                            a.CatCodCampo = temp.CodCampo;
                            a.CatCodGruppo = temp.CodGruppo;
                            a.CatTipo = temp.Tipo;
                            a.CatLunghezza = temp.Lunghezza;
                            a.CatTabellaBaseProvenienza = temp.TabellaBaseProvenienza;
                            a.CatChiavePrimaria = temp.ChiavePrimaria;
                            a.CatDescrizione = temp.Descrizione;
                        }

                        // The document-type side is refreshed the same way, looking up the field
                        // by the header's document-type code and the row's field code. If that
                        // field is not found, the TP* values stay as they were.
                        CorpoTipoDocumento temp2 = CorpoTipoDocumento.GetByPk(Convert.ToInt32(_associazioneTipoDocumento.TestaAssociazione.Codice), Convert.ToInt32(a.TPCodCampoTipoDocumento));
                        if (temp2 != null)
                        {
                            a.TPTipo = temp2.Tipo;
                            a.TPLunghezza = temp2.Lunghezza;
                            a.TPProgressivoNumerico = temp2.ProgressivoNumerico;
                            a.TPProgressivoDataDa = temp2.ProgressivoDataDa;
                            a.TPProgressivoDataA = temp2.ProgressivoDataA;
                        }
                    }
                    #endregion

                    #region VERIFICA SE TUTTI I CAMPI DELLA CATEGORIA SONO STATI MAPPATI
                    List<CorpoCategoria> corpoCategVisibili = CorpoCAT.FindAll(p => p.Visibile == true);
                    if (corpoCategVisibili != null)
                    {
                        //verifica tutti i campi della categoria visibili, siano stati associati
                        foreach (CorpoCategoria corpoCat in corpoCategVisibili)
                        {
                            if (_associazioneTipoDocumento.CorpoAssociazione.Find(c => c.CatCodCategoria == corpoCat.CodCategoria && c.CatNumCampo == corpoCat.NumCampo) == null)
                            {
                                CorpoAssCategoriaTipoDocumento corpoAss = new CorpoAssCategoriaTipoDocumento(senderPerGestore);
                                corpoAss.CatNumCampo = corpoCat.NumCampo;
                                corpoAss.CatPosizione = corpoCat.Posizione;
                                corpoAss.CatCodTabella = corpoCat.CodTabella;
                                corpoAss.CatCodCampo = corpoCat.CodCampo;
                                corpoAss.CatCodGruppo = corpoCat.CodGruppo;
                                corpoAss.CatTipo = corpoCat.Tipo;
                                corpoAss.CatLunghezza = corpoCat.Lunghezza;
                                corpoAss.CatTabellaBaseProvenienza = corpoCat.TabellaBaseProvenienza;
                                corpoAss.CatChiavePrimaria = corpoCat.ChiavePrimaria;
                                corpoAss.CatDescrizione = corpoCat.Descrizione;

                            }
                        }
                    }
                    #endregion
                    #region Verifica coerenza tra associazione e tipodocumento
                    // Mapping rows exist but no document type is selected, so the document-type
                    // checks below cannot apply and validation passes.
                    if (_associazioneTipoDocumento.TestaAssociazione.Codice == 0)
                        return true;

                    // When the framework runs in the EFD internal test mode, a document type that
                    // belongs to EFD cannot be mapped to a category of this kind, and the insert
                    // is rejected.
                    if (ClsFramework.EFD_ModalitaPerTestInternoDiTitoloDaInviare && TestaTipoDocumento.GetByPkCodTipoDocumentoEFD(Convert.ToInt32(_associazioneTipoDocumento.TestaAssociazione.Codice)) != null)
                    {
                        ClsException.GestException("- E' stato selezionato un tipo documento dell'EFD come da inviare in conservazione, quindi non è ammissibile la mappatura associando questo tipo documento ad una categoria di FD", enumErrorType.INFORMAZIONE, "ValidaPerArchiviazioneSostitutiva");
                        return false;
                    }

                    TestaTipoDocumento tipodocumento = TestaTipoDocumento.GetByPk(_associazioneTipoDocumento.TestaAssociazione.Codice);

                    // The full document-type header is loaded for its AmmetteControlloProgressivi
                    // flag. Only types that allow progressive-number control need this check, and
                    // only when a grouping class is set on the association. That class must still
                    // be found by its code, otherwise the insert fails.
                    if (tipodocumento != null
                         && tipodocumento.AmmetteControlloProgressivi
                         && _associazioneTipoDocumento.ClasseRaggruppamento != null)
                    {
                        if (ClsClassiRaggruppamento.GetByPk(_associazioneTipoDocumento.ClasseRaggruppamento.Codice) == null)
                        {
                            ClsException.GestException("- E' obbligatorio scegliere una classe di raggruppamento per la categoria attuale; se la si è già scelta è probabile che non sia più esistente", enumErrorType.INFORMAZIONE, "ValidaPerArchiviazioneSostitutiva");
                            return false;
                        }
                    }

                    // messaggio collects the descriptions of offending rows. It is still empty
                    // when the type comparison starts, because a non-empty result from the
                    // existence check returns first.
                    string messaggio = string.Empty;
                    string maggioreLunghezza = string.Empty;

                    // VERIFICA SE I CAMPI ASSOCIATI ESISTONO ANCORA
                    foreach (CorpoAssCategoriaTipoDocumento tipodoc in _associazioneTipoDocumento.CorpoAssociazione)
                    {
                        // Each mapped document-type field must still exist, looked up by the row's
                        // own document-type code and field code. The descriptions of missing
                        // fields are concatenated without separators.
                        if (CorpoTipoDocumento.GetByPk(Convert.ToInt32(tipodoc.TPCodTipoDocumento), Convert.ToInt32(tipodoc.TPCodCampoTipoDocumento)) == null)
                            messaggio += tipodoc.TPDescrizione;
                    }

                    if (!messaggio.Equals(string.Empty))
                    {
                        ClsException.GestException("- I seguenti campi della categoria sono associati a campi della tipologia documento che non sono più esistenti: " + messaggio, enumErrorType.INFORMAZIONE, "ValidaPerArchiviazioneSostitutiva");
                        return false;
                    }

                    // VERIFICA SE I CAMPI ASSOCIATI HANNO STESSO TIPO DI CAMPI
                    foreach (CorpoAssCategoriaTipoDocumento tipodoc in _associazioneTipoDocumento.CorpoAssociazione)
                        if (!ClsUtilityCompareCampi.ConfrontaCampiTipo(tipodoc.CatDescrizione, tipodoc.CatTipo, tipodoc.CatLunghezza, tipodoc.TPTipo, tipodoc.TPLunghezza, ref maggioreLunghezza))
                            messaggio += tipodoc.CatDescrizione;

                    // The loop above uses ConfrontaCampiTipo to compare each category field's type
                    // and length with its mapped document-type field. Each row that fails adds its
                    // category description, and any entry rejects the insert.
                    if (!messaggio.Equals(string.Empty))
                    {
                        ClsException.GestException("- I seguenti campi della categoria sono associati a campi della tipologia documento ma non hanno coerenza nel tipo di dati oppure hanno tipo di dati con lunghezza maggiore di quella del campo associato:" + messaggio, enumErrorType.INFORMAZIONE, "ValidaPerArchiviazioneSostitutiva");
                        return false;
                    }

                    // VERIFICA SE QUALCHE CARATTERISTICA TIPODOCUMENTO NON E' MAPPATO
                    string strTipi = string.Empty;

                    // Lists the document-type fields that no mapping row points to, matching on
                    // document-type code and field code. This is reported as information only, and
                    // the method still returns true below. For example, an unmapped field "Numero"
                    // of type "A" with length 20 adds " Campo: Numero Tipo: A, Lunghezza: 20";
                    // other types leave out the length.
                    foreach (CorpoTipoDocumento tipodoc in CorpoTipoDocumento.GetByCodTipoDocumento(_associazioneTipoDocumento.TestaAssociazione.Codice))
                    {
                        if (_associazioneTipoDocumento.CorpoAssociazione.Find(c => c.TPCodTipoDocumento == tipodoc.CodTipoDocumento && c.TPCodCampoTipoDocumento == tipodoc.CodCampo) == null)
                        {
                            strTipi += " Campo: " + tipodoc.Descrizione + " Tipo: " + tipodoc.Tipo;
                            if (tipodoc.Tipo == "A")
                                strTipi += ", Lunghezza: " + tipodoc.Lunghezza;
                        }
                    }

                    if (!strTipi.Equals(string.Empty))
                        ClsException.GestException("- I seguenti campi della tipologia documento non sono stati associati: " + strTipi, enumErrorType.INFORMAZIONE, "ValidaPerArchiviazioneSostitutiva");

                    #endregion

                    return true;
                }
                else if (operazione == ClsStrutture.enumOperazione.Modifica)
                    return true;
                else
                    return false;
            }
            catch (Exception ex)
            {
                // Any failure during the checks, including a lookup that throws, is logged with
                // its full text and the mapping is treated as invalid.
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "ValidaPerArchiviazioneSostitutiva");
                return false;
            }
        }

        /// <summary>
        /// Returns true when a TestataProspettiva record already has the given description. If the
        /// lookup throws, the error is logged and false is returned, so the name then counts as not
        /// duplicated.
        /// </summary>
        private bool IsNomeCategoriaDuplicato(string descrizioneTabella)
        {
            try
            {
                if (TestataProspettiva.GetByDescrizione(descrizioneTabella) != null)
                    return true;
                else
                    return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "IsNomeCategoriaDuplicato");
                return false;
            }
        }

        /// <summary>
        /// Esegue la validazione della testata categoria.
        /// </summary>
        /// <param name="operazione">Codice di tipo Enumerativo indicante il tipo di operazione se Inserimento o Modifica.</param>
        /// <returns>Restituisce true se la validazione ha successo oppure false in caso di errore in validazione.</returns>
        private bool ValidaTestaCategoria(ClsStrutture.enumOperazione operazione, bool bypassControlli)
        {
            // The header checks run in a fixed order and stop at the first failure, each logging
            // its own message.
            try
            {

                if (_testaCategoria == null)
                {
                    ClsException.GestException("La testata non può essere nulla.", enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                    return false;
                }

                // A null or empty name fails here, before the substring checks below, which need a
                // non-null string.
                if (_testaCategoria.Descrizione == null || _testaCategoria.Descrizione.Equals(string.Empty))
                {
                    ClsException.GestException("Il nome della categoria è un dato obbligatorio.", enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                    return false;
                }

                if (_testaCategoria.Descrizione.Contains("_tempkkk"))
                {
                    ClsException.GestException("Il nome Categoria non può contenere la stringa _Temp", enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                    return false;
                }

                // Dots and colons are refused explicitly. After that, the name must also pass the
                // framework's allowed-character rule for file names; that helper's result alone
                // decides, and no message is added here.
                if (_testaCategoria.Descrizione.Contains("."))
                {
                    ClsException.GestException("Il nome Categoria non può contenere il carattere . (punto)", enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                    return false;
                }

                if (_testaCategoria.Descrizione.Contains(":"))
                {
                    ClsException.GestException("Il nome Categoria non può contenere il carattere : (due punti )", enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                    return false;
                }

                if (!ClsFramework.ValiditaCaratteriCampoAmmessiPerNomeFile(_testaCategoria.Descrizione, "Nome Categoria"))
                    return false;


                // The duplicate-name lookup runs only on insert; a modification keeps its name
                // without this check.
                if (operazione == ClsStrutture.enumOperazione.Inserimento)
                {
                    if (IsNomeCategoriaDuplicato(_testaCategoria.Descrizione))
                    {
                        ClsException.GestException("Nome categoria duplicato.", enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                        return false;
                    }
                }

                // Automatic revisions (Versioning) are refused when any electronic-invoicing
                // document type refers to this category's code. All FE_TipoDocumento records are
                // loaded and scanned, stopping at the first match.
                if (_testaCategoria.Versioning == true)
                {
                    List<FE_TipoDocumento> Listafe = FE_TipoDocumento.GetAllCollection();
                    foreach (FE_TipoDocumento fe in Listafe)
                    {
                        if (fe.CodiceCategoria == _testaCategoria.Codice)
                        {
                            ClsException.GestException("Impossibile settare revisioni automatiche in tipi documenti fatturazione elettonica", enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                            return false;
                        }
                    }
                }
                // bypassControlli skips only the licence check. Without the bypass, a non-empty
                // TipoProtocollo is accepted only if the Protocollo module is present in the
                // licence.
                if (!bypassControlli)
                {
                    if (_testaCategoria.TipoProtocollo != null && _testaCategoria.TipoProtocollo != string.Empty &&
                                           !new ClsSecurity(this).IsModuloPresenteSuLic(ClsStrutture.enumModuli.Protocollo))
                    {
                        ClsException.GestException("Non è possibile attivare il protocollo. Modulo non presente in licenza.", enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions are logged and make the header invalid.
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "ValidaTestaCategoria");
                return false;
            }
        }

        /// <summary>
        /// Validates the category field rows, in this order: base-table references, duplicate
        /// descriptions, then each row on its own. The base-table checks log messages and continue.
        /// The duplicate-description check and the per-row checks return false. There is no
        /// try/catch here, so exceptions reach the caller.
        /// </summary>
        private bool ValidaListaCorpoCategoria(ClsStrutture.enumOperazione operazione)
        {
            string errorString = string.Empty;

            // A null list fails immediately, and so does an empty one: at least one row is
            // required.
            if (_corpoCategoria == null)
            {
                ClsException.GestException("Il corpo categoria non può essere nullo.", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                return false;
            }

            if (_corpoCategoria.Count() < 1)
            {
                ClsException.GestException("Nel corpo categoria deve esistere almeno un record.", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                return false;
            }

            List<ClsStrutture.clsGruppoTabella> gruppoTabellaList = new List<ClsStrutture.clsGruppoTabella>();

            //verifica l'esistenza dei codici tabelle di base
            foreach (CorpoCategoria corpo in _corpoCategoria)
            {
                // A row with a base table (CodTabella neither null nor 0) must point to an
                // existing TestaTabellaBase and must carry a group code. Each table/group pair
                // found is collected in gruppoTabellaList for the primary-key check below.
                if (corpo.CodTabella != null && corpo.CodTabella != 0)
                {
                    if (TestaTabellaBase.GetByPk(corpo.CodTabella) != null)
                    {
                        if (corpo.CodGruppo != null)
                        {
                            ClsStrutture.clsGruppoTabella gruppo = new ClsStrutture.clsGruppoTabella();
                            gruppo.CodGruppo = Convert.ToInt32(corpo.CodGruppo);
                            gruppo.CodTabella = Convert.ToInt32(corpo.CodTabella);

                            if (!gruppoTabellaList.Contains(gruppo))
                                gruppoTabellaList.Add(gruppo);
                        }
                        else
                        {
                            ClsException.GestException("Il codice gruppo deve essere valorizzato quando il campo categorie è associato ad una tabella di base.", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                        }
                    }
                    else
                    {
                        ClsException.GestException("La tabella di base con il codice :" + corpo.CodTabella + " non esiste nel database.", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                    }
                }
            }

            // For each collected pair, every row on the same base table is examined, matching on
            // the table only and not on the group. Such a row needs a field code that exists in
            // CorpoTabellaBase, and at least one of these rows must be flagged as primary key. For
            // example, rows on table 5 with fields 1 and 2, where only field 1 has ChiavePrimaria,
            // give esito true; if neither has it, a message names the group and table 5.
            foreach (ClsStrutture.clsGruppoTabella gruppo in gruppoTabellaList)
            {
                bool esito = false;
                foreach (CorpoCategoria corpo in _corpoCategoria)
                {
                    if (corpo.CodTabella == gruppo.CodTabella)
                    {
                        // A row with a null or 0 field code is logged and can never count as the
                        // primary key.
                        if (corpo.CodCampo == null || corpo.CodCampo == 0)
                            ClsException.GestException("Il codice campo per la tabella con codice:" + corpo.CodTabella + "è nullo o 0.", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                        else
                        {
                            if (CorpoTabellaBase.GetByPK(Convert.ToInt32(corpo.CodTabella), Convert.ToInt32(corpo.CodCampo)) != null)
                            {
                                if (corpo.ChiavePrimaria)
                                    esito = true;
                            }
                            else
                                ClsException.GestException("Il codice campo: " + corpo.CodCampo + "per la tabella base Codice:" + corpo.CodTabella + " non esiste.", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                        }
                    }
                }

                if (!esito)
                    ClsException.GestException("Nella categoria " + _testaCategoria.Descrizione + " per il gruppo " + gruppo.CodGruppo + " non è stato inserito il campo chiave primaria della tabella di base con codice " + gruppo.CodTabella + ".", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
            }





            // Each row whose description occurs more than once is appended, so two rows described
            // "Data" give " Data  Data ". Any entry makes the method fail.
            foreach (CorpoCategoria corpo in _corpoCategoria)
            {
                if (_corpoCategoria.FindAll(cat => cat.Descrizione == corpo.Descrizione).Count > 1)
                    errorString = errorString + " " + corpo.Descrizione + " ";
            }

            if (!errorString.Equals(string.Empty))
            {
                ClsException.GestException("Nella Categoria " + _testaCategoria.Descrizione + " ci sono alcuni campi con lo stesso nome:" + errorString, enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                return false;
            }

            // The per-row checks stop at the first failing row. Each row receives this object's
            // senderPerGestore before its own validation runs, and errorString is overwritten by
            // the output of ValidaRigaCorpoCategoria.
            foreach (CorpoCategoria corpo in _corpoCategoria)
            {
                corpo.senderPerGestore = this.senderPerGestore;

                if (!corpo.ValidaRigaCorpoCategoria(out errorString))
                    return false;

                // The name's uniqueness is checked against the whole list; then its characters are
                // checked through the row's own rule.
                if (!IsNomeCampoCategoriaUnivoco(corpo.Nome))
                {
                    ClsException.GestException("Il nome campo :" + corpo.Nome + ", non è univoco all'interno della lista dei campi.", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                    return false;
                }

                if (!corpo.ValidaNomeCampo())
                {
                    ClsException.GestException("Il nome campo :" + corpo.Nome + ", contiene caratteri non ammessi.", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                    return false;
                }

                // On insert, the names PathFile, CodiceDitta and Importato are reserved and
                // refused. The comparison is case-sensitive, so "pathfile" is not caught here.
                if (operazione == ClsStrutture.enumOperazione.Inserimento)
                {
                    if (corpo.Nome.Equals("PathFile"))
                    {
                        ClsException.GestException("Nessun Campo può avere come nome PathFile", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                        return false;
                    }

                    if (corpo.Nome.Equals("CodiceDitta"))
                    {
                        ClsException.GestException("Nessun Campo può avere come nome CodiceDitta", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                        return false;
                    }

                    if (corpo.Nome.Equals("Importato"))
                    {
                        ClsException.GestException("Nessun Campo può avere come nome Importato", enumErrorType.INFORMAZIONE, "ValidaListaCorpoCategoria");
                        return false;
                    }

                }
            }

            return true;
        }

        /// <summary>
        /// Returns true only when a TestataProspettiva exists for the code. An exception is
        /// swallowed without logging and also gives false.
        /// </summary>
        public static bool checkEsistenzaCategoria(int codiceCategoria)
        {
            try
            {
                if (TestataProspettiva.GetByPk(codiceCategoria) != null)
                    return true;
                return false;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Verifica se la categoria ha i documenti visibili agli utenti
        /// </summary>
        /// <param name="codiceCategoria">Codice Categoria da Valutare</param>
        /// <returns></returns>
        public static bool IsGestioneDocumentiVisibilita(int codiceCategoria)
        {
            try
            {
                TestataProspettiva testa = TestataProspettiva.GetByPk(codiceCategoria);
                if (testa != null)
                {
                    if (testa.NotificheUtenti != null)
                    {
                        // Visibility management is on when NotificheUtenti has a value greater
                        // than zero. A missing record, a null value, zero, a negative value or an
                        // exception all give false.
                        return testa.NotificheUtenti.Value > 0;
                    }
                    else
                        return false;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "IsGestioneDocumentiVisibilita");
                return false;
            }
        }

        /// <summary>
        /// Returns the category's description, or an empty string when the code is not found or the
        /// lookup throws (the exception is logged).
        /// </summary>
        public static string TrovaNomeCategoria(int codiceCategoria)
        {
            try
            {
                TestataProspettiva testa = TestataProspettiva.GetByPk(codiceCategoria);

                if (testa != null)
                    return testa.Descrizione;
                else
                    return string.Empty;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "TrovaNomeCategoria");
                return string.Empty;
            }
        }

        /// <summary>
        /// Counts the rows whose Nome equals nomeCampo. The field being checked is itself in the
        /// list, so one match is expected and only two or more make the name not unique. A row with
        /// a null Nome throws, which is logged and returns false.
        /// </summary>
        public bool IsNomeCampoCategoriaUnivoco(string nomeCampo)
        {
            int conta = 0;
            try
            {
                foreach (CorpoCategoria corpo in _corpoCategoria)
                {
                    if (corpo.Nome.Equals(nomeCampo))
                        conta++;
                }

                if (conta > 1)
                    return false;
                else
                    return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "IsNomeCampoCategoriaUnivoco");
                return false;
            }
        }

        /// <summary>
        /// Loads the whole category for the given code into this object. The header is loaded first
        /// and must exist. Then come the body rows, the company rights for the current ditta and
        /// the group rights (both for object type "C"), the file-name rule, user visibility, the
        /// document-type association, the barcode mapping and the watermark parameters. Their
        /// results are not checked, so true only means the header was found and no call threw.
        /// </summary>
        public bool ValorizzaClasseCategoriaByCodice(int CodCategoria)
        {
            try
            {
                // TestataCAT is reset to an empty header before the checks. After a failure for
                // code 0 it holds that empty object rather than the previous category; after a
                // failed lookup it is null.
                TestataCAT = new TestaCategoria(senderPerGestore);

                if (CodCategoria == 0)
                {
                    ClsException.GestException("Codice categoria nullo. Selezionare una categoria esistente.", enumErrorType.INFORMAZIONE, "ValorizzaClasseCategoriaByCodice");
                    return false;
                }

                TestataCAT = TestaCategoria.GetByPk(CodCategoria);

                if (TestataCAT == null)
                {
                    ClsException.GestException("Codice categoria non valido.", enumErrorType.INFORMAZIONE, "ValorizzaClasseCategoriaByCodice");
                    return false;
                }

                CorpoCAT = GetByCodice(CodCategoria);
                DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", CodCategoria);
                DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", CodCategoria);

                RegolaNomeFile = ClsRegolaNomeFile.GetRegolaFile(CodCategoria);

                UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(CodCategoria);

                // A fresh association object is created and then filled from the category code;
                // the return value of its fill method is ignored.
                AssociazioneTipoDocumento = new ClsAssCategoriaTipoDocumento(senderPerGestore);
                AssociazioneTipoDocumento.ValorizzaClasseAssCategoriaTipoDocumentoByCodice(CodCategoria);

                BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(CodCategoria);

                ParametriWatermark = ClsParametriWatermark.GetParametriWatermarkByCateg(CodCategoria);
                return true;
            }
            catch (Exception fe)
            {
                ClsException.GestException(fe.ToString(), enumErrorType.INFORMAZIONE, "ValorizzaClasseCategoriaByCodice");
                return false;
            }

        }

        /// <summary>
        /// Converts the stored structure rows of a category into CorpoCategoria objects, one per
        /// row, in the order returned. A null collection gives null, an empty one gives an empty
        /// list, and an exception is logged and gives null, so callers must handle both null and
        /// empty results.
        /// </summary>
        public List<CorpoCategoria> GetByCodice(object CodCategoria)
        {
            try
            {
                StrutturaProspettive_Collection temp = StrutturaProspettive.GetByCodice(CodCategoria);

                List<CorpoCategoria> corpolist = new List<CorpoCategoria>();
                if (temp != null)
                {
                    foreach (StrutturaProspettive tempItem in temp)
                    {
                        corpolist.Add(GetCorpoBF(tempItem));
                    }
                    return corpolist;
                }
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "GetByCodice");
                return null;
            }
        }

        /// <summary>
        /// Performs the same conversion for a single field identified by category code and field
        /// number. Returns null when the field is not found or on error.
        /// </summary>
        public static CorpoCategoria GetByCodiceSchedaNumCampo(object CodCategoria, object NumCampo)
        {
            try
            {
                StrutturaProspettive temp = StrutturaProspettive.GetByCodiceSchedaNumCampo(CodCategoria, NumCampo);
                if (temp != null)
                {
                    CorpoCategoria result = GetCorpoBF(temp);
                    return result;
                }
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "GetByCodiceSchedaNumCampo");
                return null;
            }
        }

        /// <summary>
        /// Maps one StrutturaProspettive row to a CorpoCategoria created with a null sender, and
        /// CodScheda becomes CodCategoria. A flag column becomes true only for exactly "S"; any
        /// other value, including null or a lowercase "s", gives false.
        /// </summary>
        private static CorpoCategoria GetCorpoBF(StrutturaProspettive t)
        {
            try
            {
                if (t != null)
                {
                    CorpoCategoria corp = new CorpoCategoria(null);

                    corp.CampoAggiuntivo = (t.CampoAggiuntivo == "S") ? true : false;
                    corp.CampoDiSistema = (t.CampoDiSistema == "S") ? true : false;
                    corp.NascondiAdUtente = (t.NascondiAdUtente == "S") ? true : false;
                    corp.ChiavePrimaria = (t.ChiavePrimaria == "S") ? true : false;
                    corp.CodCampo = t.CodCampo;
                    corp.CodCategoria = t.CodScheda;
                    corp.CodGruppo = t.CodGruppo;
                    corp.CodTabella = t.CodTabella;
                    corp.Descrizione = t.Descrizione;
                    corp.Lunghezza = t.Lunghezza;
                    corp.Metadato = t.Metadato;
                    corp.Nome = t.Nome;
                    corp.NumCampo = t.NumCampo;
                    corp.Obbligatorio = (t.Obbligatorio == "S") ? true : false;
                    corp.Posizione = t.Posizione;
                    corp.Tipo = t.Tipo;
                    corp.Univoco = (t.Univoco == "S") ? true : false;
                    corp.Visibile = (t.Visibile == "S") ? true : false;
                    // The stored default is kept only if Tipo.ValidaDefaultTipo accepts it for the
                    // field type. Otherwise the type's standard default from
                    // Tipo.GetValDefaultByTipo is used instead.
                    if (Tipo.ValidaDefaultTipo(t.Tipo, t.ValDefault))
                        corp.ValDefault = t.ValDefault;
                    else
                        corp.ValDefault = Tipo.GetValDefaultByTipo(t.Tipo);

                    return corp;
                }
                else
                    return null;
            }
            catch (Exception ex)
            {
                // On exception, the error is logged and null is returned in place of the row.
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "GetCorpoBF");
                return null;
            }
        }
    }
}
