/*
 * Works on a category's field rows, read and written through both the _corpoCategoria field and
 * the CorpoCAT member. It adds rows copied from base-table rows or from user-defined fields,
 * removes them or checks whether they may be removed, and reorders them by Posizione. New rows get
 * their NumCampo, Posizione and group code from max-plus-one helpers that scan the current rows,
 * so each Add raises the next value returned. The move methods first sort the rows by Posizione
 * and then rely on that order to find a neighbour. Most methods catch exceptions, pass them to
 * ClsException.GestException with the method name, and return false, null or a default instead.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using System.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsCategoria : Cls_Base
    {
        #region Metodi Esposti

        /// <summary>
        /// Returns true when some row's CodTabella equals the argument, both converted with
        /// Convert.ToInt32. A null argument, a null list or rows with a null CodTabella never
        /// match. An argument that can't be converted to an int throws inside the try, is logged,
        /// and gives false.
        /// </summary>
        public bool EsisteTabellaBaseInCorpo(object iCodiceTabellaBaseCorrente)
        {
            try
            {
                if (_corpoCategoria != null)
                {
                    foreach (var c in _corpoCategoria)
                    {
                        if (c.CodTabella != null)
                        {
                            if (iCodiceTabellaBaseCorrente != null)
                            {
                                if (Convert.ToInt32(c.CodTabella) == Convert.ToInt32(iCodiceTabellaBaseCorrente))
                                {
                                    return true;
                                }
                            }
                        }
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EsisteTabellaBaseInCorpo");
                return false;
            }
        }

        /// <summary>
        /// Lists the distinct group codes under which the given base table appears in the body,
        /// each with a label. For example, rows of table 7 in groups 1, 1 and 2 give two entries,
        /// codes 1 and 2, labelled with the table's Descrizione plus " (gruppo 1) " and " (gruppo
        /// 2) ". The result is an empty list when the table isn't used and null if anything throws,
        /// so callers must handle both.
        /// </summary>
        public List<GruppoTabellaBase> DistinctGruppiByTabellaBase(int iCodiceTabellaBase)
        {
            try
            {
                var retVal = new List<GruppoTabellaBase>();
                var lstIdCat = new List<int>();
                // Fetched once and reused for every label built below.
                var tabellaBase = TestaTabellaBase.GetByPk(iCodiceTabellaBase);

                if (this.EsisteTabellaBaseInCorpo(iCodiceTabellaBase))
                {
                    foreach (var c in _corpoCategoria)
                    {
                        // Convert.ToInt32 on a null CodGruppo gives 0, so rows without a group are
                        // listed as group 0.
                        if (c.CodTabella == iCodiceTabellaBase)
                            lstIdCat.Add(Convert.ToInt32(c.CodGruppo));
                    }
                    var lstGruppiOggetti = lstIdCat.Distinct();
                    foreach (var c in lstGruppiOggetti)
                    {
                        var gruppoTabellaBase = new GruppoTabellaBase();
                        gruppoTabellaBase.Codice = c;
                        gruppoTabellaBase.Descrizione = tabellaBase.Descrizione + " (gruppo " + c.ToString() + ") ";
                        retVal.Add(gruppoTabellaBase);
                    }
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "DistinctGruppiByTabellaBase");
                return null;
            }
        }

        /// <summary>
        /// Checks every selected row with ValidaEliminazioneCorpo and returns false if any of them
        /// fails. It doesn't stop at the first failure, so each failing row raises its own message.
        /// </summary>
        public bool ValidaEliminazioneListaCorpo(bool bGridCambiata, List<CorpoCategoria> lstCorpoSelezionati)
        {
            try
            {
                if (bGridCambiata)
                    ClsException.GestException("Prima occorre salvare o annullare le modifiche in corso", enumErrorType.ERRORE, "ValidaEliminazioneListaCorpo");
                var retVal = true;
                foreach (var c in lstCorpoSelezionati)
                {
                    if (!this.ValidaEliminazioneCorpo(c))
                        retVal = false;
                }

                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaEliminazioneListaCorpo");
                return false;
            }
        }

        /// <summary>
        /// Refuses deletion in this order: a system field, then a field for which
        /// IsCampoAssociatoPerArchiviazioneSostitutiva is true, then a primary-key field taken from
        /// a base table while other non-key fields of the same table and group remain. Each refusal
        /// raises its message and returns false, so only the first matching reason is reported.
        /// </summary>
        private bool ValidaEliminazioneCorpo(CorpoCategoria c)
        {
            try
            {
                if (c.CampoDiSistema)
                {
                    ClsException.GestException("Non è possibile cancellare il campo in quanto è un campo di sistema.", enumErrorType.ERRORE, "ValidaEliminazioneCorpo");
                    return false;
                }
                if (this.IsCampoAssociatoPerArchiviazioneSostitutiva(c))
                {
                    ClsException.GestException("Non è possibile cancellare il campo in quanto è associato ad un campo di una tipologia documento per archiviazione sostitutiva", enumErrorType.ERRORE, "ValidaEliminazioneCorpo");
                    return false;
                }

                // Only rows taken from a base table (CampoAggiuntivo false) get this check.
                // Example: if table 3 group 1 holds the key Codice and the field Nome, deleting
                // Codice is refused until Nome is gone; rows of table 3 group 2 don't count.
                if (!c.CampoAggiuntivo && c.ChiavePrimaria)
                {
                    var iTrovato = _corpoCategoria.Find(x => x.CodTabella == c.CodTabella && x.CodGruppo == c.CodGruppo && x.ChiavePrimaria != true);
                    if ((iTrovato != null))
                    {
                        ClsException.GestException("Questo campo non è cancellabile; nella Categoria vi sono altri campi presi da una Tabella della quale questo campo è chiave primaria. Eliminare prima i restanti campi e poi procedere all'eliminazione di questo.", enumErrorType.ERRORE, "ValidaEliminazioneCorpo");
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaEliminazioneCorpo");
                return false;
            }
        }

        /// <summary>
        /// Removes from CorpoCAT every custom field (not a system field, flagged CampoAggiuntivo,
        /// CodTabella null or 0) and returns true.
        /// </summary>
        public bool RimuoviCampiPersonalizzatiByClasseCategoria()
        {
            try
            {
                var lstOggettiRm = new List<CorpoCategoria>();
                // CorpoCAT is copied first and the loop below walks the copy, so removing from
                // CorpoCAT doesn't disturb the enumeration.
                foreach (var c in this.CorpoCAT)
                {
                    lstOggettiRm.Add(c);
                }
                for (var i = 0; i < lstOggettiRm.Count; i++)
                {
                    if (!lstOggettiRm[i].CampoDiSistema && lstOggettiRm[i].CampoAggiuntivo && ((lstOggettiRm[i].CodTabella == null) || lstOggettiRm[i].CodTabella == 0))
                    {
                        this.CorpoCAT.Remove(lstOggettiRm[i]);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "RimuoviCampiPersonalizzatiByClasseCategoria");
                return false;
            }
        }

        /// <summary>
        /// Returns, without changing CorpoCAT, the rows matching the same filter as
        /// RimuoviCampiPersonalizzatiByClasseCategoria plus CodCampo null or 0. Returns null if
        /// anything throws.
        /// </summary>
        public List<CorpoCategoria> ValorizzaCampiPersonalizzatiByClasseCategoria()
        {
            try
            {
                var lstOggettiPersonalizzati = new List<CorpoCategoria>();
                foreach (var c in this.CorpoCAT)
                {
                    if (!c.CampoDiSistema && c.CampoAggiuntivo && (c.CodTabella == null || c.CodTabella == 0) && (c.CodCampo == null || c.CodCampo == 0))
                    {
                        lstOggettiPersonalizzati.Add(c);
                    }
                }
                return lstOggettiPersonalizzati;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaCampiPersonalizzatiByClasseCategoria");
                return null;
            }
        }

        #endregion

        #region Metodi Privati

        /// <summary>
        /// Assumes _corpoCategoria is sorted by Posizione. Finds the first row at
        /// iPosizioneCorrente and returns the position of the row after it. If that row is last it
        /// returns iPosizioneCorrente, and if no row has that position it returns 1. Example: for
        /// positions 1, 2, 5, current 2 gives 5 and current 5 gives 5.
        /// </summary>
        private int GetMinPosizioneMaggioreDiCorrente(int iPosizioneCorrente)
        {
            try
            {
                var i = 0;
                for (i = 0; i < _corpoCategoria.Count(); i++)
                {
                    if (_corpoCategoria[i].Posizione == iPosizioneCorrente)
                    {
                        if (i + 1 < _corpoCategoria.Count())
                        {
                            return Convert.ToInt32(_corpoCategoria[i + 1].Posizione);
                        }
                        else
                        {
                            return iPosizioneCorrente;
                        }
                    }
                }
                return 1;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetMinPosizioneMaggioreDiCorrente");
                return 1;
            }
        }

        /// <summary>
        /// Mirror of the method above. It returns the position of the row before the match,
        /// iPosizioneCorrente when the match is first, and 1 when nothing matches. Example: for
        /// positions 1, 2, 5, current 5 gives 2 and current 1 gives 1.
        /// </summary>
        private int GetMaxPosizioneMinoreDiCorrente(int iPosizioneCorrente)
        {
            try
            {
                var i = 0;
                for (i = 0; i < _corpoCategoria.Count(); i++)
                {
                    if (_corpoCategoria[i].Posizione == iPosizioneCorrente)
                    {
                        if (i > 0)
                        {
                            return Convert.ToInt32(_corpoCategoria[i - 1].Posizione);
                        }
                        else
                        {
                            return iPosizioneCorrente;
                        }
                    }
                }
                return 1;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetMaxPosizioneMinoreDiCorrente");
                return 1;
            }
        }

        /// <summary>
        /// Picks the row with the smallest Posizione in one scan. The strict &lt; keeps the first
        /// of several equal rows, so sorting with it preserves list order among ties. On an empty
        /// list the new CorpoCategoria built here is returned.
        /// </summary>
        private CorpoCategoria GetMinPosizione()
        {
            var iPosizioneMin = int.MaxValue;

            try
            {
                var retVal = new CorpoCategoria(senderPerGestore);
                foreach (var tb in _corpoCategoria)
                {
                    if (tb.Posizione < iPosizioneMin)
                    {
                        iPosizioneMin = Convert.ToInt32(tb.Posizione);
                        retVal = tb;
                    }
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetMinPosizione");
                return null;
            }
        }

        /// <summary>
        /// True when every Posizione is non-null and strictly greater than the one before it, so an
        /// empty or one-row list passes. Duplicates fail: 1, 2, 2 returns false. Any null also
        /// fails, because a lifted comparison with null is false.
        /// </summary>
        private bool ValidaOrdinamentoLista()
        {
            try
            {
                for (var i = 0; i < _corpoCategoria.Count; i++)
                {
                    var idx = i + 1;
                    if (idx < _corpoCategoria.Count)
                    {
                        var iPosCorrente = _corpoCategoria[i].Posizione;
                        var iPosSucc = _corpoCategoria[idx].Posizione;
                        if (!((iPosCorrente < iPosSucc) && (iPosCorrente != null) && (iPosSucc != null)))
                        {
                            return false;
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaOrdinamentoLista");
                return false;
            }
        }

        /// <summary>
        /// Sorts _corpoCategoria by ascending Posizione, but only when ValidaOrdinamentoLista says
        /// it isn't already strictly increasing. Each of count passes takes the current minimum out
        /// of the old list and appends it to a new one, a selection sort with quadratic cost. The
        /// field is then pointed at the new list. The old list object is left empty, so anything
        /// still holding it sees no rows. Returns true on success, including when no sort was
        /// needed.
        /// </summary>
        private bool OrdinaCorpoByPosizione()
        {
            try
            {
                if (!this.ValidaOrdinamentoLista())
                {
                    var lstCorpoOrdinati = new List<CorpoCategoria>();
                    // Read once before the loop, because Remove shrinks the list on each pass.
                    var count = _corpoCategoria.Count;
                    for (var i = 0; i < count; i++)
                    {
                        var c = this.GetMinPosizione();
                        if (c != null)
                        {
                            _corpoCategoria.Remove(c);
                            lstCorpoOrdinati.Add(c);
                        }
                    }
                    _corpoCategoria = lstCorpoOrdinati;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "OrdinaCorpoByPosizione");
                return false;
            }
        }

        /// <summary>
        /// Swaps the row at iPosizioneCorrente with its neighbour in sorted order: for Su the
        /// previous position, for any other direction the next. Rows are matched by Posizione
        /// value, not by index. Example: with positions 1, 3, 4, moving 3 up finds neighbour 1, so
        /// the row at 3 becomes 1 and the row at 1 becomes 3. Moving the first row up or the last
        /// row down changes nothing and still returns true.
        /// </summary>
        public bool Sposta(int iPosizioneCorrente, enumDirezioni direzione)
        {
            try
            {
                if (this.OrdinaCorpoByPosizione())
                {
                    if (direzione == enumDirezioni.Su)
                    {
                        var iPosScambio = this.GetMaxPosizioneMinoreDiCorrente(iPosizioneCorrente);

                        // A neighbour position of 0 makes the upward move return false without
                        // changes.
                        if (iPosScambio != 0)
                        {
                            if (iPosScambio != iPosizioneCorrente)
                            {
                                // Both rows are found before either is changed. If tbScambia were
                                // changed first, the second Find could match it instead of the
                                // current row.
                                var tbScambia = _corpoCategoria.Find(x => x.Posizione == iPosScambio);
                                var tbCorrente = _corpoCategoria.Find(x => x.Posizione == iPosizioneCorrente);
                                if (tbScambia != null)
                                {
                                    tbScambia.Posizione = iPosizioneCorrente;
                                }
                                if (tbCorrente != null)
                                {
                                    tbCorrente.Posizione = iPosScambio;
                                }
                            }
                            return true;
                        }
                        else
                        {
                            return false;
                        }
                    }
                    else
                    {
                        var iPosScambio = this.GetMinPosizioneMaggioreDiCorrente(iPosizioneCorrente);
                        if (iPosScambio != iPosizioneCorrente)
                        {
                            // One pass swaps the two values. The else-if matters: a row just set
                            // to iPosScambio would otherwise match the second test and be set
                            // back.
                            foreach (var tb in _corpoCategoria)
                            {
                                if (tb.Posizione == iPosizioneCorrente)
                                {
                                    tb.Posizione = iPosScambio;
                                }
                                else if (tb.Posizione == iPosScambio)
                                {
                                    tb.Posizione = iPosizioneCorrente;
                                }
                            }
                        }
                        return true;
                    }
                }
                else
                {
                    ClsException.GestException("Ordinamento errato.", enumErrorType.ERRORE, "Sposta");

                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Sposta");
                return false;
            }
        }

        /// <summary>
        /// Sorts by Posizione, moves the row at iPosizioneOrigine to iPosizioneDestinazione, and
        /// shifts the rows in between by one to close the gap. For Su the destination is expected
        /// below the origin: moving 4 to 2 among 1..5 sets the origin row to 2 and the rows at 2
        /// and 3 to 3 and 4. Otherwise it is expected above: moving 2 to 4 sets the origin row to 4
        /// and the rows at 3 and 4 to 2 and 3. The origin row is tested first, so the inclusive
        /// range test never shifts it.
        /// </summary>
        public bool Sposta(int iPosizioneDestinazione, int iPosizioneOrigine, enumDirezioni direzione)
        {
            try
            {
                if (this.OrdinaCorpoByPosizione())
                {
                    if (direzione == enumDirezioni.Su)
                    {
                        foreach (var tb in _corpoCategoria)
                        {
                            if (tb.Posizione == iPosizioneOrigine)
                            {
                                tb.Posizione = iPosizioneDestinazione;
                            }
                            else if (tb.Posizione >= iPosizioneDestinazione && tb.Posizione <= iPosizioneOrigine)
                            {
                                tb.Posizione= tb.Posizione + 1;
                            }
                        }
                    }
                    else
                    {
                        foreach (var tb in _corpoCategoria)
                        {
                            if (tb.Posizione == iPosizioneOrigine)
                            {
                                tb.Posizione = iPosizioneDestinazione;
                            }
                            else if (tb.Posizione <= iPosizioneDestinazione && tb.Posizione >= iPosizioneOrigine)
                            {
                                tb.Posizione = tb.Posizione - 1;
                            }
                        }
                    }
                    return true;
                }
                else
                {
                    ClsException.GestException("Ordinamento errato.", enumErrorType.ERRORE, "Sposta");
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Sposta");
                return false;
            }
        }

        /// <summary>
        /// Appends every given base-table row as a new group of that table. Each row gets a
        /// NumCampo and Posizione from the helpers when it has none, the name
        /// Descrizione!Nome_group, and a TabellaBaseProvenienza label. The group is one above the
        /// highest group already used for the table, or 0 if the table isn't in the body yet.
        /// Example: if the table already has groups 1 and 2, field Codice is added in group 3 and
        /// named with the table's Descrizione followed by !Codice_3.
        /// </summary>
        public bool AggiornaCorpoByTabellaBase(List<CorpoTabellaBase> lstCorpoTB, int codiceTabellaBase)
        {
            try
            {
                // Computed once before the loop, so all rows of this call share one group even
                // though each Add changes CorpoCAT.
                var codiceGruppo = GetCodiceGruppo(codiceTabellaBase);
                var tabellaBase = TestaTabellaBase.GetByPk(codiceTabellaBase);

                foreach (var c in lstCorpoTB)
                {
                    var objCorpoCat = ValorizzaCorpoCategoriaByTabellaBase(c, codiceTabellaBase);
                    // Recomputed for each row after the previous Add, so successive rows get
                    // consecutive numbers: a highest NumCampo of 7 gives 8, then 9.
                    if (objCorpoCat.NumCampo == null || objCorpoCat.NumCampo == 0)
                    {
                        objCorpoCat.NumCampo = this.GetNumCampo();
                    }
                    if (objCorpoCat.Posizione == null || objCorpoCat.Posizione == 0)
                    {
                        objCorpoCat.Posizione = this.GetPosizione();
                    }
                    objCorpoCat.CodGruppo = codiceGruppo;
                    objCorpoCat.Nome = tabellaBase.Descrizione + "!" + objCorpoCat.Nome + "_" + objCorpoCat.CodGruppo;
                    objCorpoCat.TabellaBaseProvenienza = this.GetTabellaProvenienza(codiceTabellaBase, objCorpoCat.CodGruppo);
                    this.CorpoCAT.Add(objCorpoCat);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaCorpoByTabellaBase");
                return false;
            }
        }

        /// <summary>
        /// Brings one existing group of a base table in line with the given rows. Fields missing
        /// from the group (matched on table, group and CodCampo) are added as in the overload
        /// above, but with the caller's group. Fields of that table and group whose CodCampo isn't
        /// among the given rows are removed. Fields already present are left untouched, so their
        /// names and positions stay as they are.
        /// </summary>
        public bool AggiornaCorpoByTabellaBase(List<CorpoTabellaBase> lstCorpoTB, int codiceTabellaBase, int gruppo)
        {
            try
            {
                var tabellaBase = TestaTabellaBase.GetByPk(codiceTabellaBase);

                foreach (var c in lstCorpoTB)
                {
                    if (this.CorpoCAT.Find(cb => cb.CodTabella == codiceTabellaBase && cb.CodGruppo == gruppo && cb.CodCampo == c.CodCampo) == null)
                    {
                        var objCorpoCat = ValorizzaCorpoCategoriaByTabellaBase(c, codiceTabellaBase);

                        if (objCorpoCat.NumCampo == null || objCorpoCat.NumCampo == 0)
                        {
                            objCorpoCat.NumCampo = this.GetNumCampo();
                        }
                        if (objCorpoCat.Posizione == null || objCorpoCat.Posizione == 0)
                        {
                            objCorpoCat.Posizione = this.GetPosizione();
                        }
                        objCorpoCat.CodGruppo = gruppo;
                        objCorpoCat.TabellaBaseProvenienza = this.GetTabellaProvenienza(codiceTabellaBase, gruppo);
                        objCorpoCat.Nome = tabellaBase.Descrizione + "!" + objCorpoCat.Nome + "_" + gruppo.ToString();
                        this.CorpoCAT.Add(objCorpoCat);
                    }
                }
                // FindAll returns a separate list, so rows can be removed from _corpoCategoria
                // while this list is walked.
                var lstTab = this.CorpoCAT.FindAll(cb => cb.CodTabella == codiceTabellaBase && cb.CodGruppo == gruppo);
                foreach (var c in lstTab)
                {
                    // A row is kept only if some given row has the same CodCampo and carries
                    // codiceTabellaBase in its own CodTabella.
                    if (lstCorpoTB.Find(cb => cb.CodTabella == codiceTabellaBase && cb.CodCampo == c.CodCampo) == null)
                    {
                        this._corpoCategoria.Remove(c);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaCorpoByTabellaBase");
                return false;
            }
        }

        /// <summary>
        /// Adds user-defined fields to CorpoCAT as custom fields. Nome gets the E! prefix when
        /// missing, and a NumCampo or Posizione of 0 is replaced by the next free value.
        /// CampoAggiuntivo becomes the only flag set, and every base-table link is cleared. Returns
        /// false at the first row whose Nome or NumCampo is null; rows before it have already been
        /// added.
        /// </summary>
        public bool AggiungiCorpoByCampiPersonalizzati(List<CorpoCategoria> lstCorpoCampiPersonalizzati)
        {
            try
            {
                for (var i = 0; i < lstCorpoCampiPersonalizzati.Count; i++)
                {
                    using (var corpoCategoria = lstCorpoCampiPersonalizzati[i])
                    {
                        if (corpoCategoria.Nome == null || corpoCategoria.NumCampo == null)
                        {
                            return false;
                        }

                        if (corpoCategoria.Nome.Length > 2) // Prefisso E!
                        {
                            // Example: Note becomes E!Note, while E!Note stays as it is.
                            if (!corpoCategoria.Nome.Substring(0, 2).Equals("E!"))
                            {
                                corpoCategoria.Nome = "E!" + corpoCategoria.Nome;
                            }
                        }
                        else
                        {
                            corpoCategoria.Nome = "E!" + corpoCategoria.Nome;
                        }

                        if (corpoCategoria.NumCampo == 0)
                        {
                            corpoCategoria.NumCampo = this.GetNumCampo();
                        }
                        corpoCategoria.CampoAggiuntivo = true;
                        corpoCategoria.CampoDiSistema = false;
                        corpoCategoria.NascondiAdUtente = false;
                        corpoCategoria.ChiavePrimaria = false;
                        // Clearing CodCampo, CodGruppo and CodTabella makes the row match the
                        // custom-field filters of RimuoviCampiPersonalizzatiByClasseCategoria and
                        // ValorizzaCampiPersonalizzatiByClasseCategoria.
                        corpoCategoria.CodCampo = null;
                        corpoCategoria.CodGruppo = null;
                        corpoCategoria.CodTabella = null;
                        corpoCategoria.TabellaBaseProvenienza = string.Empty;
                        if (corpoCategoria.Posizione == 0)
                        {
                            corpoCategoria.Posizione = this.GetPosizione();
                        }
                        this.CorpoCAT.Add(corpoCategoria);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiungiCorpoByCampiPersonalizzati");
                return false;
            }
        }

        /// <summary>
        /// Next free field number: the highest NumCampo in CorpoCAT plus one, so an empty body
        /// gives 1. Null values are skipped because a lifted &gt; with null is false. Example:
        /// numbers 3, 7 and null give 8. Returns null if anything throws.
        /// </summary>
        private int? GetNumCampo()
        {
            var retVal = 0;
            try
            {
                foreach (var c in this.CorpoCAT)
                {
                    if (c.NumCampo > retVal)
                    {
                        retVal = Convert.ToInt32(c.NumCampo);
                    }
                }
                return retVal + 1;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetNumCampo");
                return null;
            }
        }

        /// <summary>
        /// Same rule for Posizione: the highest value plus one, or 1 on an empty body. Gaps left by
        /// removals aren't reused, so positions 1 and 4 give 5.
        /// </summary>
        private int? GetPosizione()
        {
            var retVal = 0;
            try
            {
                foreach (var c in this.CorpoCAT)
                {
                    if (c.Posizione > retVal)
                    {
                        retVal = Convert.ToInt32(c.Posizione);
                    }
                }
                return retVal + 1;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetPosizione");
                return null;
            }
        }

        /// <summary>
        /// Builds the label from the base table's Descrizione followed by " (gruppo N)". A null
        /// group gives an empty string, while group 0 still gets a label.
        /// </summary>
        private string GetTabellaProvenienza(int codiceTabellaBase, int? codiceGruppo)
        {
            try
            {
                if (codiceGruppo != null)
                {
                    return TestaTabellaBase.GetByPk(codiceTabellaBase).Descrizione + " (gruppo " + codiceGruppo + ")";
                }
                return string.Empty;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTabellaProvenienza");
                return string.Empty;
            }
        }

        /// <summary>
        /// Next group code for a base table: one above the highest CodGruppo among that table's
        /// rows, or 0 when no row uses the table. Example: groups 0 and 1 give 2, a table with only
        /// group 0 gives 1, and an absent table gives 0, so its first group is 0.
        /// </summary>
        private int? GetCodiceGruppo(int codiceTabellaBase)
        {
            try
            {
                var EsisteTabella = false;
                var iGruppo = 0;
                foreach (var c in this.CorpoCAT)
                {
                    if (c.CodTabella == codiceTabellaBase)
                    {
                        EsisteTabella = true;
                        if (c.CodGruppo > iGruppo)
                        {
                            iGruppo = Convert.ToInt32(c.CodGruppo);
                        }
                    }
                }
                if (EsisteTabella)
                {
                    return iGruppo + 1;
                }
                else
                {
                    return iGruppo;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCodiceGruppo");
                return null;
            }
        }

        /// <summary>
        /// Builds a new category row from one base-table row, copying its field data and marking it
        /// as not custom, not system, visible and not required. ChiavePrimaria and Univoco become
        /// true only for the exact string S; any other value, null included, gives false. NumCampo,
        /// Posizione, CodGruppo and TabellaBaseProvenienza are not set here;
        /// AggiornaCorpoByTabellaBase sets them after this call.
        /// </summary>
        public static CorpoCategoria ValorizzaCorpoCategoriaByTabellaBase(CorpoTabellaBase c, int? codiceTabellaBase)
        {
            try
            {
                return new CorpoCategoria(null)
                {
                    CampoAggiuntivo = false,
                    CampoDiSistema = false,
                    NascondiAdUtente = false,
                    ChiavePrimaria = c.ChiavePrimaria == "S" ? true : false,
                    CodCampo = c.CodCampo,
                    CodTabella = codiceTabellaBase,
                    Descrizione = c.DescrizioneCategoria,
                    Lunghezza = c.Lunghezza,
                    Metadato = c.Metadato,
                    Nome = c.Nome,
                    Obbligatorio = false,
                    Tipo = c.Tipo,
                    Univoco = c.Univoco == "S" ? true : false,
                    ValDefault = c.ValDefault
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaCorpoCategoriaByTabellaBase");
                return null;
            }
        }

        /// <summary>
        /// Asks StrutturaProspettive.GetPosizioneMassima using the Codice of TestataCAT. There is
        /// no try/catch here, so errors reach the caller.
        /// </summary>
        public int GetMaxPosizioneDB()
        {
            return StrutturaProspettive.GetPosizioneMassima(TestataCAT.Codice);
        }

        /// <summary>
        /// True when some row's Nome equals the given name exactly (string.Equals is ordinal and
        /// case-sensitive). A null list gives false. Unlike most methods here, it has no try/catch.
        /// </summary>
        private bool EsiteCampoSistema(string nomeCampoSistema)
        {
            if(_corpoCategoria!=null)
            {
                foreach (var c in _corpoCategoria)
                {
                    if (c.Nome.Equals(nomeCampoSistema))
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Returns the NumCampo of the first row whose Nome equals the name exactly. Returns 0 when
        /// no row matches or the list is null, the same value a missing field gives.
        /// </summary>
        private int GetNumCampoSistema(string nomeCampoSistema)
        {
            if (_corpoCategoria != null)
            {
                foreach (var c in _corpoCategoria)
                {
                    if (c.Nome.Equals(nomeCampoSistema))
                    {
                        return c.NumCampo.Value;
                    }
                }
            }
            return 0;
        }
        #endregion
    }
}
