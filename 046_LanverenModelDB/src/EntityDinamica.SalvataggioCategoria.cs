/*
 * Saves a document category in one transaction: its header, field structure, detail table, group
 * and company rights, file naming rules, watermark parameters, user visibility, document-type
 * associations and barcode mappings. EseguiSalvataggioCategoria reads the current state through
 * the business objects and queues every write as a SqlCommand in a TnetSqlCommandCollection, then
 * hands the whole set to TnetSql.ExecuteTransaction at the end. An insert adds the header, the
 * field rows, a new detail table with its primary key and a per-category "RC" progressive. A
 * modify compares the incoming fields with the stored ones, then rebuilds the detail table by
 * copying into a temporary table, dropping the original, renaming the copy and recreating the key.
 * Both paths then delete and re-insert the category's child rows. MaxNumCampo numbers new fields
 * and NomeDelimitato bracket-quotes every table and column name placed into the SQL text.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    public static partial class EntityDinamica
    {
        /// <summary>
        /// Returns true only when the queued commands run without an exception. It returns false
        /// early, with nothing executed, when an insert finds the code already used
        /// (bCodiceCategoriaEsistente is then true) or when a group or company right fails
        /// validation. Any exception, whether from a lookup, a null record or the transaction, also
        /// gives false, with its message in errore.
        /// </summary>
        public static bool EseguiSalvataggioCategoria(ClsStrutture.enumOperazione operazione,
                                                            TestataProspettiva recordTestataProspettiva,
                                                            List<StrutturaProspettive> lstStrutturaProspettiva,
                                                            List<DirittiGruppi> lstDirittiGruppi,
                                                            List<DirittiDitta> lstDirittiDitta,
                                                            List<RegolaNomeFile> lstRegolaNomeFile,
                                                            List<UtenteVisibilita> lstUtenteVisibilita,
                                                            AS_Categorie associazioneCategorie,
                                                            List<AS_CampiCategorie> lstAssociazioneCampiCategoria,
                                                            List<ClsBarcodeMappatura> lstBarcodeMappatura,
                                                            out string errore,
                                                            out bool bCodiceCategoriaEsistente, List<ParametriWatermark> lstParametriWatermark)
        {

            // Both out parameters are set first so that every early return leaves them defined.
            errore = string.Empty;
            bCodiceCategoriaEsistente = false;

            bool eseguito = true;
            // Every write below is only added to this collection. The database sees none of them
            // until the single ExecuteTransaction call, so each early return discards all the
            // commands queued so far.
            TnetSqlCommandCollection transactCommandCollection = new TnetSqlCommandCollection();

            string campiInCreate = string.Empty;
            string campiInInsert = string.Empty;
            string campiInEliminazione = string.Empty;
            string campiChiavePrimaria = string.Empty;

            string campiDiSistema = string.Empty;
            try
            {

                campiInCreate = string.Empty;
                campiInInsert = string.Empty;
                campiInEliminazione = string.Empty;

                // Collects the names of the stored fields that the modify diff removes.
                List<object> lstCampiEliminati = new List<object>();

                // These are the primary key columns used for both the newly created detail table
                // and the rebuilt one.
                campiChiavePrimaria = "[IdCampo],[CodiceDitta]";

                // lstCampiDaInserire holds stored rows that matched an incoming additional or
                // external field. lstCampiAggiuntiviDaInserire holds the matching incoming rows.
                // lstCampiInArchidoc holds incoming ones with no stored match; these are inserted
                // as new structure rows and later drive the external-value UPDATEs.
                List<StrutturaProspettive> lstCampiDaInserire = new List<StrutturaProspettive>();
                List<StrutturaProspettive> lstCampiInArchidoc = new List<StrutturaProspettive>();
                List<StrutturaProspettive> lstCampiAggiuntiviDaInserire = new List<StrutturaProspettive>();
                // Set to the header code in either branch. The barcode mapping section uses it to
                // find rows to delete and to stamp on new rows. On an insert whose field list is
                // empty or fails validation it stays 0.
                int? codice_Categoria = 0;

                //Verifico la coerenza del numcampo IdCampo 
                //Determino il massimo numcampo
                int maxNumcampo = MaxNumCampo(lstStrutturaProspettiva);

                if (operazione == ClsStrutture.enumOperazione.INSERIMENTO)
                {
                    // An existing header with the same code stops the insert before anything is
                    // queued. The caller learns why through bCodiceCategoriaEsistente.
                    var recordProspettive = TestataProspettiva.GetByPk(recordTestataProspettiva.Codice);

                    if (recordProspettive != null)
                    {
                        bCodiceCategoriaEsistente = true;
                        return false;
                    }

                    SqlCommand insertCommandTestata = null;
                    SqlCommand _sqlCommand = null;

                    recordProspettive = recordTestataProspettiva;

                    // The whole insert, header included, is queued only when at least one field is
                    // supplied and ValidaListaStrutturaProspettiva returns exactly "OK.".
                    // Otherwise this branch queues nothing and execution moves on to the shared
                    // sections.
                    if (lstStrutturaProspettiva.Count() > 0)
                    {
                        if (ValidaListaStrutturaProspettiva(maxNumcampo, lstStrutturaProspettiva, recordTestataProspettiva.Codice) == "OK.")
                        {
                            insertCommandTestata = recordProspettive.GetInsertCommand();
                            transactCommandCollection.AddCommand(insertCommandTestata);

                            codice_Categoria = recordProspettive.Codice;


                            //Aggiorna il progressivo 
                            Progressivi recordProgressivo = Progressivi.GetByPk("C", 0);
                            // The global "C" counter is set to the new category code, so it
                            // records the last code created. If that counter row is missing,
                            // GetByPk's result is null, this assignment throws, and the catch
                            // reports it.
                            recordProgressivo.Progressivo = recordProspettive.Codice;

                            SqlCommand updateProgressivo_TestataProspettive = recordProgressivo.GetUpdateCommand();
                            transactCommandCollection.AddCommand(updateProgressivo_TestataProspettive);

                            
                            // One insert per incoming field row, with the numbers already checked
                            // by the validation above.
                            for (int i = 0; i < lstStrutturaProspettiva.Count; i++)
                            {
                                SqlCommand insertCommandStrutturaProspettive = lstStrutturaProspettiva[i].GetInsertCommand();
                                transactCommandCollection.AddCommand(insertCommandStrutturaProspettive);
                            }

                            // Builds the CREATE script for the detail table from the category
                            // description and its fields.
                            _sqlCommand = CreaScriptNuovaCategoria(recordTestataProspettiva.Descrizione, lstStrutturaProspettiva);
                            transactCommandCollection.AddCommand(_sqlCommand);

                            // InserisciChiavePrimaria returns SQL text for the key on "P_" plus
                            // the description. Its out parameter overwrites errore.
                            SqlCommand sqlcommand_inseriscichiaveprimariaTable = new SqlCommand(InserisciChiavePrimaria(ClsStrutture.Prefisso.P_.ToString() + recordTestataProspettiva.Descrizione, campiChiavePrimaria, out errore));
                            transactCommandCollection.AddCommand(sqlcommand_inseriscichiaveprimariaTable);

                            // Starts the category's own "RC" progressive at 0. Each later modify
                            // raises it by one, so after two modifies it reads 2.
                            Progressivi pgRecord = new Progressivi()
                            {
                                Codice = recordTestataProspettiva.Codice,
                                Tipologia = "RC",
                                Progressivo = 0
                            };

                            SqlCommand insertCommandprogressivi= pgRecord.GetInsertCommand();
                            transactCommandCollection.AddCommand(insertCommandprogressivi);
                        }
                    }
                }
                else if (operazione == ClsStrutture.enumOperazione.MODIFICA)
                {

                    // No null check here: a code with no stored header makes the next line throw,
                    // and the catch turns that into false.
                    var recordProspettive = TestataProspettiva.GetByPk(recordTestataProspettiva.Codice);
                    codice_Categoria = recordProspettive.Codice;

                    // The incoming header replaces the stored one, while recordProspettive keeps
                    // the old values. The copy and drop statements below use the old description
                    // as the source table name.
                    SqlCommand updateCommandTestata = recordTestataProspettiva.GetUpdateCommand();
                    transactCommandCollection.AddCommand(updateCommandTestata);


                    // The stored field rows are the baseline that the incoming list is compared
                    // against for deletions, updates and inserts.
                    StrutturaProspettive_Collection dbStrutturaProspettive = StrutturaProspettive.GetByCodice(recordTestataProspettiva.Codice);

                    //campi eliminati
                    foreach (var campoDB in dbStrutturaProspettive)
                    {
                        // A stored field is assumed removed until some incoming row matches it.
                        bool bEliminaCampo = true;
                        foreach (var campoModificato in lstStrutturaProspettiva)
                        {

                            // The first match rule is the same field number on the same category
                            // (NumCampo plus CodScheda).
                            if (campoDB.NumCampo == campoModificato.NumCampo && campoDB.CodScheda == campoModificato.CodScheda)
                            {
                                bEliminaCampo = false;
                            }
                            // The fallback matches external fields by table, field and group, and
                            // applies only while no match has been found yet. It copies the stored
                            // NumCampo and CodScheda onto the incoming row so the external-field
                            // loop below recognises it. For example, a stored row with NumCampo 7,
                            // CodTabella 3, CodCampo 2 and CodGruppo 1 gives an incoming row with
                            // the same table, field and group but NumCampo 0 the number 7.
                            if (bEliminaCampo && campoDB.CodTabella > 0 && campoDB.CodTabella == campoModificato.CodTabella && campoDB.CodCampo == campoModificato.CodCampo && campoDB.CodGruppo == campoModificato.CodGruppo)
                            {
                                bEliminaCampo = false;

                                campoModificato.NumCampo = campoDB.NumCampo;
                                campoModificato.CodScheda = campoDB.CodScheda;
                            }

                        }
                        // For a removed field, its visibility rows, its structure row and its
                        // links to object fields are queued for deletion. Its name is also added
                        // to campiInEliminazione.
                        if (bEliminaCampo)
                        {
                            //Elimino i collegamenti ad utenti direttamente nella tabella

                            UtenteVisibilita_Collection utenteVis = UtenteVisibilita.GetByCategoria(recordTestataProspettiva.Codice);
                            if (utenteVis != null)
                            {
                                List<UtenteVisibilita> lstDaEliminare;
                                // CodCampo.Value throws on a visibility row with no field code.
                                // The catch then ends the whole save with false.
                                lstDaEliminare = utenteVis.FindAll(x => x.CodCampo.Value == campoDB.NumCampo);
                                if (lstDaEliminare != null)
                                {
                                    foreach (UtenteVisibilita r_UtenteDaEliminare in lstDaEliminare)
                                    {
                                        transactCommandCollection.AddCommand(r_UtenteDaEliminare.GetDeleteCommand());

                                    }
                                }

                            }

                            SqlCommand deleteCommand_StrutturaProspettive = campoDB.GetDeleteCommand();
                            transactCommandCollection.AddCommand(deleteCommand_StrutturaProspettive);

                            lstCampiEliminati.Add(campoDB.Nome);

                            // verifico quali campi sono da eliminare fisicamente dalle tabelle di dettaglio
                            campiInEliminazione = campiInEliminazione + NomeDelimitato(campoDB.Nome) + " , ";

                            //Elimino il collegamento alla Mail
                            BUS_Link_CampiOggetto_CampiCategoria_Collection r_campoMail = BUS_Link_CampiOggetto_CampiCategoria.GetByCodCatCodiceCampoBed(recordProspettive.Codice, campoDB.NumCampo.Value);
                            // Deletes the links between this category field and object fields,
                            // found by category code and field number.
                            if (r_campoMail != null)
                            {
                                foreach (var campoMailDaEliminare in r_campoMail)
                                {
                                    transactCommandCollection.AddCommand(campoMailDaEliminare.GetDeleteCommand());
                                }
                            }
                        }
                    }

                    // campi di utilizzo di sistema
                    foreach (var campoSistema in lstStrutturaProspettiva.FindAll(c => c.CampoDiSistema == "S"))
                    {
                        // System fields are matched by name, not by number. An existing one gets
                        // only its visibility, required flag and position updated, and only these
                        // existing names join the column list copied into the rebuilt table.
                        StrutturaProspettive strutturaProspettiveGiaPresente = StrutturaProspettive.GetByCodiceNomeCampo(codice_Categoria, campoSistema.Nome);
                        if (strutturaProspettiveGiaPresente != null)
                        {
                            strutturaProspettiveGiaPresente.NascondiAdUtente = campoSistema.NascondiAdUtente;
                            strutturaProspettiveGiaPresente.Obbligatorio = campoSistema.Obbligatorio;
                            strutturaProspettiveGiaPresente.Posizione = campoSistema.Posizione;

                            SqlCommand updateCommandCampiDiSistema = strutturaProspettiveGiaPresente.GetUpdateCommand();
                            transactCommandCollection.AddCommand(updateCommandCampiDiSistema);

                            campiDiSistema = campiDiSistema + NomeDelimitato(campoSistema.Nome) + " ,";
                        }
                        else
                        {
                            // Recomputing the maximum over the incoming list, which already
                            // includes the numbers just assigned, gives successive new system
                            // fields increasing numbers. With a highest number of 12, the first
                            // gets 13 and the next gets 14.
                            int maxNumCampo = MaxNumCampo(lstStrutturaProspettiva) + 1;
                            int posSistema = lstStrutturaProspettiva.IndexOf(campoSistema);
                            lstStrutturaProspettiva[posSistema].NumCampo = maxNumCampo;
                            // The new system field is inserted only if ValidaStrutturaProspettiva
                            // returns exactly "OK.". Otherwise it is skipped without an error.
                            var validazioneStrutturaProspettive = ValidaStrutturaProspettiva(ref maxNumCampo, campoSistema, recordProspettive.Codice);
                            if (validazioneStrutturaProspettive == "OK.")
                            {
                                SqlCommand insertCommandCampisistema = campoSistema.GetInsertCommand();
                                transactCommandCollection.AddCommand(insertCommandCampisistema);
                            }
                        }

                    }

                    // campi aggiuntivi 
                    foreach (var campoAggiuntivo in lstStrutturaProspettiva.FindAll(c => c.CampoAggiuntivo == "S"))
                    {
                        // This flag marks an incoming additional field that matches a stored row
                        // by number and category. Rows with no category or with number 0 never
                        // match and so count as new.
                        bool bAggiuntivoConDB = false;
                        foreach (var campoAggiuntivoDB in dbStrutturaProspettive)
                        {
                            if (campoAggiuntivo.CampoAggiuntivo == "S" && campoAggiuntivo.CodScheda != null && campoAggiuntivo.NumCampo != 0 && campoAggiuntivoDB.NumCampo == campoAggiuntivo.NumCampo && campoAggiuntivoDB.CodScheda == campoAggiuntivo.CodScheda)
                            {
                                bAggiuntivoConDB = true;
                                // The stored name goes into campiInInsert and the incoming name
                                // into campiInCreate. The copy into the temporary table uses
                                // campiInCreate for both the target and the source columns.
                                campiInInsert = campiInInsert + NomeDelimitato(campoAggiuntivoDB.Nome) + " ,";
                                campiInCreate = campiInCreate + NomeDelimitato(campoAggiuntivo.Nome) + " ,";

                                lstCampiDaInserire.Add(campoAggiuntivoDB);
                                lstCampiAggiuntiviDaInserire.Add(campoAggiuntivo);
                            }
                        }
                        // A matched field is updated in place. An unmatched one is queued for
                        // insert into the structure table.
                        if (bAggiuntivoConDB)
                        {
                           SqlCommand updateCommandCampiAggiuntivi =  campoAggiuntivo.GetUpdateCommand();
                            transactCommandCollection.AddCommand(updateCommandCampiAggiuntivi);
                        }
                        else
                        {
                            lstCampiInArchidoc.Add(campoAggiuntivo);
                        }
                    }

                   




                    // External fields are those with a nonzero CodTabella. They are matched the
                    // same way as additional fields, with table and field codes also required to
                    // be equal.
                    foreach (var campoEsterno in lstStrutturaProspettiva.FindAll(c => c.CodTabella != null && c.CodTabella != 0))
                    {
                        bool bCampoEsternoConDB = false;
                        foreach (var campoEsternoProspettive in dbStrutturaProspettive)
                        {
                            if (campoEsterno.CodScheda != null &&
                                    campoEsterno.NumCampo != 0 &&
                                    campoEsterno.CodCampo == campoEsternoProspettive.CodCampo &&
                                    campoEsterno.CodTabella == campoEsternoProspettive.CodTabella &&
                                    campoEsternoProspettive.NumCampo == campoEsterno.NumCampo &&
                                    campoEsternoProspettive.CodScheda == campoEsterno.CodScheda)
                            {
                                bCampoEsternoConDB = true;
                                campiInInsert = campiInInsert + NomeDelimitato(campoEsternoProspettive.Nome) + " ,";
                                campiInCreate = campiInCreate + NomeDelimitato(campoEsterno.Nome) + " ,";

                                lstCampiDaInserire.Add(campoEsternoProspettive);
                                lstCampiAggiuntiviDaInserire.Add(campoEsterno);
                            }
                        }
                        if (bCampoEsternoConDB)
                        {
                            SqlCommand updateCommandCampiAggiuntivi = campoEsterno.GetUpdateCommand();
                            transactCommandCollection.AddCommand(updateCommandCampiAggiuntivi);
                        }
                        else
                        {
                            lstCampiInArchidoc.Add(campoEsterno);
                        }
                    }




                    // campi aggiuntivi da inserire
                    foreach (var campoAggiuntivo in lstCampiInArchidoc)
                    {
                        // New fields are tied to this category before their insert command is
                        // built.
                        campoAggiuntivo.CodScheda = recordTestataProspettiva.Codice;

                        SqlCommand insertAggiuntivo = campoAggiuntivo.GetInsertCommand();
                        transactCommandCollection.AddCommand(insertAggiuntivo);
                    }

                    // Strips the trailing comma that the append loops leave after the last name.
                    if (campiInInsert.Trim().EndsWith(","))
                        campiInInsert = campiInInsert.TrimEnd(',');

                    if (campiInCreate.Trim().EndsWith(","))
                        campiInCreate = campiInCreate.TrimEnd(',');

                    if (campiInEliminazione.Trim().EndsWith(","))
                        campiInEliminazione = campiInEliminazione.TrimEnd(',');

                    // The temporary detail table is named from the new description. "Ordini" gives
                    // "Ordini_Tempkkk", and the statements below address it as [P_Ordini_Tempkkk].
                    string nomeTabellaTemporanea = recordTestataProspettiva.Descrizione + "_Tempkkk";

                    //Crea la tabella temporanea
                    SqlCommand sqlcommand_creazionetabellatemporanea = CreaScriptNuovaCategoria(nomeTabellaTemporanea, lstStrutturaProspettiva, true);
                    // The true flag is passed to CreaScriptNuovaCategoria here but not on insert.
                    // The temporary table takes its columns from the full incoming field list,
                    // including any new fields.
                    transactCommandCollection.AddCommand(sqlcommand_creazionetabellatemporanea);

                    SqlCommand sqlcommand_inseriscichiaveprimariaTable = new SqlCommand(InserisciChiavePrimaria(ClsStrutture.Prefisso.P_.ToString() + nomeTabellaTemporanea, campiChiavePrimaria, out errore));
                    transactCommandCollection.AddCommand(sqlcommand_inseriscichiaveprimariaTable);

                    //Copia i campi nella tabella temporanea
                    string campiInPassaggio = campiDiSistema + campiInCreate;
                    // The system columns come first, then the matched additional and external
                    // columns. "[Data] ," plus "[Cliente] " gives "[Data] ,[Cliente] ". Only these
                    // columns carry data across; any other column in the new table receives no
                    // copied values.
                    campiInPassaggio = campiInPassaggio.TrimEnd(',');

                    // Copies the rows from the current detail table, which is named from the
                    // stored description, into the temporary table before the original is dropped.
                    SqlCommand sqlcommand_selectinto = new SqlCommand("INSERT INTO " + NomeDelimitato(ClsStrutture.Prefisso.P_.ToString() +
                                                recordTestataProspettiva.Descrizione +
                                                "_Tempkkk") + " (" +
                                                campiInPassaggio + ") SELECT " + campiInPassaggio + " FROM " + NomeDelimitato(ClsStrutture.Prefisso.P_.ToString() + recordProspettive.Descrizione));
                    transactCommandCollection.AddCommand(sqlcommand_selectinto);

                    //Droppa la tabella attuale
                    SqlCommand sqlcommand_droptable = new SqlCommand("DROP TABLE " + NomeDelimitato(ClsStrutture.Prefisso.P_.ToString() + recordProspettive.Descrizione) + " ");
                    // The drop is queued after the copy, so the data already sits in the temporary
                    // table when the original goes.
                    transactCommandCollection.AddCommand(sqlcommand_droptable);

                    // The key is removed from the temporary table before the rename, and it is
                    // recreated on the renamed table right after.
                    SqlCommand sqlcommand_cancellachiaveprimariaTable = new SqlCommand(CancellaChiavePrimaria(ClsStrutture.Prefisso.P_.ToString() + nomeTabellaTemporanea));

                    transactCommandCollection.AddCommand(sqlcommand_cancellachiaveprimariaTable);


                    // rinomina la tabella temporanea
                    SqlCommand sqlcommand_renametable = new SqlCommand("EXECUTE sp_rename N'" + ("dbo." + NomeDelimitato(ClsStrutture.Prefisso.P_.ToString() + nomeTabellaTemporanea)).Replace("'", "''") + "', N'" + (ClsStrutture.Prefisso.P_.ToString() +
                                                recordTestataProspettiva.Descrizione).Replace("'", "''") + "', 'OBJECT'");
                    // Single quotes are doubled because both names sit inside N'' literals. With
                    // "Ordini" the statement reads EXECUTE sp_rename N'dbo.[P_Ordini_Tempkkk]',
                    // N'P_Ordini', 'OBJECT'.
                    transactCommandCollection.AddCommand(sqlcommand_renametable);

                   
                    // The same key columns are placed on the table under its final name.
                    SqlCommand sqlcommand_inseriscichiaveprimariaTable1 = new SqlCommand(InserisciChiavePrimaria(ClsStrutture.Prefisso.P_.ToString() + recordTestataProspettiva.Descrizione, campiChiavePrimaria, out errore));
                    transactCommandCollection.AddCommand(sqlcommand_inseriscichiaveprimariaTable1);
                    

                    //Aggiorna i campi di tipo esterno
                    // campi aggiuntivi esterni
                    foreach (StrutturaProspettive campoAggiuntivoEsterno in lstCampiInArchidoc)
                    {
                        // For each newly added field, this searches the incoming list for a
                        // primary-key field ("S") from the same external table and group. If
                        // several qualify, the last one wins. It keeps that key's column
                        // definition and its column name in the detail table.
                        CampiTabella chiaveExtCampiTabella = null;
                        string campoOggettoCampi = string.Empty;
                        foreach (StrutturaProspettive campoChiaveDominio in lstStrutturaProspettiva)
                        {
                            if (campoChiaveDominio.ChiavePrimaria == "S")
                            {
                                if (campoChiaveDominio.CodTabella == campoAggiuntivoEsterno.CodTabella
                                    && campoChiaveDominio.CodGruppo == campoAggiuntivoEsterno.CodGruppo)
                                {
                                    chiaveExtCampiTabella = CampiTabella.GetByPk(campoAggiuntivoEsterno.CodTabella, campoChiaveDominio.CodCampo);
                                    campoOggettoCampi = campoChiaveDominio.Nome;
                                }
                            }
                        }
                        // Without a matching key field, no values are filled in for this column.
                        if (chiaveExtCampiTabella != null)
                        {
                            Tabelle r_tabelle = Tabelle.GetByPk(campoAggiuntivoEsterno.CodTabella);
                            CampiTabella r_campiTabelle = CampiTabella.GetByPk(campoAggiuntivoEsterno.CodTabella, campoAggiuntivoEsterno.CodCampo);
                            // Only plain external columns are filled: a nonzero table, not the key
                            // itself, and CampoAggiuntivo equal to "N".
                            if (campoAggiuntivoEsterno.CodTabella != 0 && campoAggiuntivoEsterno.ChiavePrimaria != "S" && campoAggiuntivoEsterno.CampoAggiuntivo == "N")
                            {
                                string troveCampoSql = string.Empty;
                                string tabellaDettaglio = NomeDelimitato(ClsStrutture.Prefisso.P_.ToString() + recordTestataProspettiva.Descrizione);
                                string tabellaEsterna = NomeDelimitato(ClsStrutture.Prefisso.TB_ + r_tabelle.Descrizione);
                                // Produces, for example, UPDATE [P_Ordini] SET [Cliente] =
                                // [TB_Clienti].[Nome] FROM [P_Ordini] INNER JOIN [TB_Clienti] ON
                                // [P_Ordini].[CodCli] = [TB_Clienti].[Codice]. This fills the new
                                // column for existing rows.
                                troveCampoSql = "UPDATE " + tabellaDettaglio + " SET " + NomeDelimitato(campoAggiuntivoEsterno.Nome) + " = " + tabellaEsterna + "."
                                                    + NomeDelimitato(r_campiTabelle.Nome)
                                                    + " FROM  " + tabellaDettaglio + " INNER JOIN " + tabellaEsterna + " ON " + tabellaDettaglio + "."
                                                    + NomeDelimitato(campoOggettoCampi) + " = " + tabellaEsterna + "." + NomeDelimitato(chiaveExtCampiTabella.Nome);

                                // For an external table whose Generale is "N", rows must also
                                // match on CodiceDitta.
                                if (r_tabelle.Generale == "N")
                                    troveCampoSql = troveCampoSql + "AND " + tabellaDettaglio + ".CodiceDitta = " + tabellaEsterna + ".CodiceDitta";

                                SqlCommand sqlcommand_trovaicampi = new SqlCommand(troveCampoSql);
                                transactCommandCollection.AddCommand(sqlcommand_trovaicampi);
                            }
                        }
                    }

                    // Each completed modify raises the category's "RC" progressive by one. If that
                    // row is absent, nothing is changed.
                    Progressivi recordProgressivo = Progressivi.GetByPk("RC", recordProspettive.Codice);
                    if (recordProgressivo != null)
                    {
                        recordProgressivo.Progressivo = recordProgressivo.Progressivo + 1;
                        SqlCommand updateProgressivo = recordProgressivo.GetUpdateCommand();
                        transactCommandCollection.AddCommand(updateProgressivo);
                    }
                }


                // assegna il progressivo alla categoria

                for (int i = 0; i < lstDirittiGruppi.Count; i++)
                {
                    // Rights rows with code 0 receive the category code, so rows prepared for a
                    // new category pass the check below.
                    if (lstDirittiGruppi[i].Codice == 0)
                    {
                        lstDirittiGruppi[i].Codice = recordTestataProspettiva.Codice;
                    }
                }
                // Every row must name an existing group, carry this category's code and have Tipo
                // "C". The first failure returns false, and no command runs.
                foreach (DirittiGruppi r_DirittiGruppi in lstDirittiGruppi)
                {
                    if (Gruppi_Anagrafe.GetByPk(r_DirittiGruppi.CodGruppo) == null)
                    {
                        errore = errore + Environment.NewLine + "Gruppo non trovato";
                        return false;
                    }
                    if (r_DirittiGruppi.Codice != recordTestataProspettiva.Codice || r_DirittiGruppi.Tipo != "C")
                    {
                        errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                        return false;
                    }
                }
                // With a nonzero code, all stored group rights of type "C" for the category are
                // deleted, then each incoming row is re-inserted as a fresh object. Only the
                // properties copied below are carried over.
                if (recordTestataProspettiva.Codice != 0)
                {
                    //Cancella i vecchi gruppi per la categoria
                    DirittiGruppi_Collection r_DirittiGruppi_Old_Collection = DirittiGruppi.GetByTipoCodice("C", recordTestataProspettiva.Codice);
                    
                    if (r_DirittiGruppi_Old_Collection != null)
                    {
                        foreach (var r_DirittiGruppi_Old in r_DirittiGruppi_Old_Collection)
                        {
                            transactCommandCollection.AddCommand(r_DirittiGruppi_Old.GetDeleteCommand());
                        }
                    }

                    foreach (DirittiGruppi r_DirittiGruppi in lstDirittiGruppi)
                    {
                        DirittiGruppi r_DirittiGruppi_AddNew = new DirittiGruppi();
                    
                        r_DirittiGruppi_AddNew.CodGruppo = r_DirittiGruppi.CodGruppo;
                        r_DirittiGruppi_AddNew.Codice = r_DirittiGruppi.Codice;
                        r_DirittiGruppi_AddNew.CopiaFile = r_DirittiGruppi.CopiaFile;
                        r_DirittiGruppi_AddNew.Lettura = r_DirittiGruppi.Lettura;
                        r_DirittiGruppi_AddNew.Scrittura = r_DirittiGruppi.Scrittura;
                        r_DirittiGruppi_AddNew.Tipo = r_DirittiGruppi.Tipo;
                        transactCommandCollection.AddCommand(r_DirittiGruppi_AddNew.GetInsertCommand());
                    }
                   
                   
                }
                // Company rights follow the same steps as group rights: fill in the code, then
                // validate that the company exists.
                for (int i = 0; i < lstDirittiDitta.Count; i++)
                {
                    if (lstDirittiDitta[i].Codice == 0)
                    {
                        lstDirittiDitta[i].Codice = recordTestataProspettiva.Codice;
                    }
                }
                foreach (DirittiDitta r_DirittiDitta in lstDirittiDitta)
                {
                    // A missing company, or a row whose code or type differs, stops the save
                    // before anything executes.
                    if (Ditte.GetByPk(r_DirittiDitta.Ditta) == null)
                    {
                        errore = errore + Environment.NewLine + "Ditta non trovata";
                        return false;
                    }
                    if (r_DirittiDitta.Codice != recordTestataProspettiva.Codice || r_DirittiDitta.Tipo != "C")
                    {
                        errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                        return false;
                    }
                }

                // The stored company rights are replaced wholesale. The new objects copy company,
                // code, read, write and type.
                if (recordTestataProspettiva.Codice != 0)
                {
                    //Cancella le vecchie ditte per la categoria
                    DirittiDitta_Collection r_DirittiDitta_Old_Collection = DirittiDitta.GetByTipoCodice("C", recordTestataProspettiva.Codice);
                    if (r_DirittiDitta_Old_Collection != null)
                    {
                        foreach (var r_DirittiDitta_Old in r_DirittiDitta_Old_Collection)
                        {
                            transactCommandCollection.AddCommand(r_DirittiDitta_Old.GetDeleteCommand());
                        }
                    }

                    foreach (DirittiDitta r_DirittiDitta in lstDirittiDitta)
                    {
                        DirittiDitta r_DirittiDitta_AddNew = new DirittiDitta();

                        r_DirittiDitta_AddNew.Ditta = r_DirittiDitta.Ditta;
                        r_DirittiDitta_AddNew.Codice = r_DirittiDitta.Codice;
                      
                        r_DirittiDitta_AddNew.Lettura = r_DirittiDitta.Lettura;
                        r_DirittiDitta_AddNew.Scrittura = r_DirittiDitta.Scrittura;
                        r_DirittiDitta_AddNew.Tipo = r_DirittiDitta.Tipo;

                        transactCommandCollection.AddCommand(r_DirittiDitta_AddNew.GetInsertCommand());
                    }
                }

                // Salvo le regole di nomenclatura
                RegolaNomeFile_Collection r_NomrnclaturaFile_Collection = RegolaNomeFile.GetByCategoria(recordTestataProspettiva.Codice);
                // Naming rules are replaced wholesale. Every stored rule for the category is
                // deleted, then the passed list is inserted, so an empty list clears them.
                if (r_NomrnclaturaFile_Collection != null)
                {
                    foreach (var r_NomenclaturaDaCanc in r_NomrnclaturaFile_Collection)
                    {
                        transactCommandCollection.AddCommand(r_NomenclaturaDaCanc.GetDeleteCommand());
                    }
                }
                foreach(RegolaNomeFile r_Nomenclatura in lstRegolaNomeFile)
                {
                    transactCommandCollection.AddCommand(r_Nomenclatura.GetInsertCommand());
                }

                //Elimino eventuali parametri salvati della watermark
                ParametriWatermark_Collection r_pwm_Collection;
                // Watermark parameters are replaced the same way. lstParametriWatermark must not
                // be null, because the insert loop below enumerates it without a check.
                r_pwm_Collection = ParametriWatermark.GetByCategoria(recordTestataProspettiva.Codice);

                if (r_pwm_Collection != null)
                {
                    foreach (var r_pwm in r_pwm_Collection)
                    {
                        transactCommandCollection.AddCommand(r_pwm.GetDeleteCommand());
                    }
                }

                foreach (ParametriWatermark r_pwm in lstParametriWatermark)
                {
                    transactCommandCollection.AddCommand(r_pwm.GetInsertCommand());
                }

               

                // Visibility rows are inserted only on a new category, each stamped with its code.
                // A modify touches visibility only by deleting rows for removed fields.
                if (operazione == ClsStrutture.enumOperazione.INSERIMENTO && lstUtenteVisibilita !=null)
                {
                    foreach (var utVis in lstUtenteVisibilita)
                    {
                        utVis.CodCategoria = recordTestataProspettiva.Codice;

                        transactCommandCollection.AddCommand(utVis.GetInsertCommand());
                    }
                }
               
                // AS_CATEGORIE

                AS_CampiCategorie_Collection AS_CampiCategorie_Collection = AS_CampiCategorie.GetByCategoria(recordTestataProspettiva.Codice);

                // Elimina i vecchi record 
                if (AS_CampiCategorie_Collection != null)
                {
                    // Field associations and the category association are always deleted first. A
                    // null or zero-coded association passed in therefore leaves the category with
                    // none.
                    foreach (AS_CampiCategorie r_AS_CampiCategorie in AS_CampiCategorie_Collection)
                    {
                        transactCommandCollection.AddCommand(r_AS_CampiCategorie.GetDeleteCommand());
                    }
                }

                AS_Categorie r_AsCategorie = AS_Categorie.GetByPk(recordTestataProspettiva.Codice);
                if (r_AsCategorie != null)
                {
                    transactCommandCollection.AddCommand(r_AsCategorie.GetDeleteCommand());
                }



                if (associazioneCategorie != null)
                {
                     // The association is inserted only when both the category code and the
                     // document type code are nonzero.
                     if (associazioneCategorie.CodCategoria != 0 && associazioneCategorie.CodTipoDocumento != 0)
                     {
                         transactCommandCollection.AddCommand(associazioneCategorie.GetInsertCommand());
                     }
                }

                // salvataggio associazione categoria
                if (lstAssociazioneCampiCategoria != null)
                {
                    // The incoming field associations are inserted exactly as passed, with no code
                    // assignment or check.
                    foreach (AS_CampiCategorie associazioneCampiCategoria in lstAssociazioneCampiCategoria)
                    {
                        transactCommandCollection.AddCommand(associazioneCampiCategoria.GetInsertCommand());
                    }
                }

                // salvataggio associazione barcode con la categoria

                //Prima elimino le mappature esistenti(se ce ne sono)
                Barcode_MappaturaTesta_Collection Barcode_MappaturaTesta_Collection = Barcode_MappaturaTesta.GetByCategoria(codice_Categoria);
                // Each mapping header's body rows are deleted before the header itself. The body
                // rows linked only to the category are deleted inside the same check, so they go
                // only when the header lookup returns a collection.
                if (Barcode_MappaturaTesta_Collection != null)
                {
                    foreach (Barcode_MappaturaTesta r_Barcode_MappaturaTesta in Barcode_MappaturaTesta_Collection)
                    {
                        Barcode_MappaturaCorpo_Collection Barcode_MappaturaCorpo_Collection = Barcode_MappaturaCorpo.GetByCategoriaTestata(r_Barcode_MappaturaTesta.Codice, r_Barcode_MappaturaTesta.CodCategoria);
                        if (Barcode_MappaturaCorpo_Collection != null)
                        {
                            foreach (Barcode_MappaturaCorpo r_Barcode_MappaturaCorpo in Barcode_MappaturaCorpo_Collection)
                            {
                                transactCommandCollection.AddCommand(r_Barcode_MappaturaCorpo.GetDeleteCommand());
                            }
                        }
                        transactCommandCollection.AddCommand(r_Barcode_MappaturaTesta.GetDeleteCommand());
                    }
                    //Elimino il corpo riferito alla sola categoria
                    Barcode_MappaturaCorpo_Collection Barcode_MappaturaCorpo_Collection1 = Barcode_MappaturaCorpo.GetByCategoria(codice_Categoria);
                    if (Barcode_MappaturaCorpo_Collection1 != null)
                    {
                        foreach (Barcode_MappaturaCorpo r_Barcode_MappaturaCorpo in Barcode_MappaturaCorpo_Collection1)
                        {
                             transactCommandCollection.AddCommand(r_Barcode_MappaturaCorpo.GetDeleteCommand());
                        }
                    }
                }
                //Se ho dei dati da mappare inserisco quelli
                if (lstBarcodeMappatura != null)
                {
                    foreach (ClsBarcodeMappatura lstMappatura in lstBarcodeMappatura)
                    {
                        // Every new header and its body rows are stamped with the category code
                        // before their insert commands are built.
                        lstMappatura.TestaDB.CodCategoria = codice_Categoria;
                        transactCommandCollection.AddCommand(lstMappatura.TestaDB.GetInsertCommand());


                        foreach (Barcode_MappaturaCorpo dbCorpo in lstMappatura.LstCorpoDB)
                        {
                            dbCorpo.CodCategoria = codice_Categoria;
                            transactCommandCollection.AddCommand(dbCorpo.GetInsertCommand());
                        }
                    }
                }

                
                // Runs every queued command as one transaction, in the order they were added.
                TnetSql.ExecuteTransaction(transactCommandCollection);
            }
            catch (Exception x)
            {
                // Any exception from the lookups, the null dereferences above or the transaction
                // ends up here as false, with its message in errore.
                eseguito = false;
                errore = x.Message;
            }
            return eseguito;
        }

        /// <summary>
        /// Returns the highest field number in the list. A null NumCampo converts to 0, and the
        /// result starts at 0, so an empty list gives 0. Numbers {3, null, 9} give 9.
        /// </summary>
        private static int MaxNumCampo(List<StrutturaProspettive> lstStrutturaProspettiva)
        {
            int maxNumcampo = 0;
            foreach (StrutturaProspettive strutturaProspettive in lstStrutturaProspettiva)
            {
                if (maxNumcampo < Convert.ToInt32(strutturaProspettive.NumCampo))
                    maxNumcampo = Convert.ToInt32(strutturaProspettive.NumCampo);
            }
            return maxNumcampo;
        }


        /// <summary>
        /// Wraps a name in square brackets and doubles any closing bracket inside it, so
        /// "Prezzo]Netto" becomes "[Prezzo]]Netto]". A null name yields "[]".
        /// </summary>
        private static string NomeDelimitato(string nome)
        {
            return "[" + (nome ?? string.Empty).Replace("]", "]]") + "]";
        }

        /// <summary>
        /// Returns false without doing anything else.
        /// </summary>
        private static bool AggiornaCollegamentiGestionale()
        {
            return false;
        }

        /// <summary>
        /// Returns false without doing anything else.
        /// </summary>
        private static bool DecodificaNuoviCampiInseriti()
        {
            return false;
        }

        /// <summary>
        /// A linear search that returns the first row whose NumCampo equals the given number, or
        /// null if none does. Because int? equality treats two nulls as equal, a null number
        /// matches the first row without a number.
        /// </summary>
        private static StrutturaProspettive RecuperaRecordStrutturaProspettiveByNumCampo(int? numCampo, List<StrutturaProspettive> lstNewStrutturaProspettive)
        {
            foreach (StrutturaProspettive strutturProspettive in lstNewStrutturaProspettive)
            {
                if (strutturProspettive.NumCampo == numCampo)
                {
                    return strutturProspettive;
                }
            }
            return null;
        }



    }

}
