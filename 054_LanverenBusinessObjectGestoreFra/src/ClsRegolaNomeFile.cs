/*
 * Holds and stores the file-name rules of a category. Each rule has a usage code (the known codes
 * and labels come from GetValoriUtilizzo), a constant value, a category field number and a length.
 * ValidaRegola checks one rule's fields against its usage code, and looks up the category's field
 * types when a date code is used. GetRegolaFile reads a category's rules from RegolaNomeFile into
 * instances of this class, GetRegolaNomeFileDB maps them back, and SetRegolaNomeFile replaces the
 * stored set. Failures are logged through ClsException and turned into false or null instead of
 * being thrown.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Data.SqlClient;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsRegolaNomeFile : Cls_Base
    {
        #region costanti e variabili

        private const string NomeClasse = "ClsRegolaNomeFile";

        /// <summary>
        /// These fields mirror the RegolaNomeFile columns one to one. GetRegolaFile and
        /// GetRegolaNomeFileDB copy them across unchanged.
        /// </summary>
        private int? codCategoria;
        private int? progressivo;
        private string utilizzo;
        private string valore;
        private int? numCampo;
        private int? lunghezza;

        #endregion

        #region Metodi

        public ClsRegolaNomeFile()
        {

        }

        public ClsRegolaNomeFile(Object sender)
            : base(sender)
        {

        }

        public int? CodCategoria
        {
            get { return codCategoria; }
            set { codCategoria = value; }
        }

        public int? Progressivo
        {
            get { return progressivo; }
            set { progressivo = value; }
        }

        public string Utilizzo
        {
            get { return utilizzo; }
            set { utilizzo = value; }
        }

        public string Valore
        {
            get { return valore; }
            set { valore = value; }
        }

        public int? NumCampo
        {
            get { return numCampo; }
            set { numCampo = value; }
        }

        public int? Lunghezza
        {
            get { return lunghezza; }
            set { lunghezza = value; }
        }

        public static object senderStatico;


        /// <summary>
        /// Replaces every stored rule of codCategoria with the rules in lst. Each item's own
        /// CodCategoria is ignored, and the codCategoria argument is written instead. An empty lst
        /// only deletes. A null lst throws in the loop, which is caught, so false is returned and
        /// nothing runs.
        /// </summary>
        public bool SetRegolaNomeFile(List<ClsRegolaNomeFile> lst, int codCategoria)
        {
            bool ritorno = true;
            try
            {
                if (ritorno == true)
                {
                    // If the category has no header row, the method logs the error and returns
                    // false before any delete or insert is queued.
                    if (TestataProspettiva.GetByPk(codCategoria) == null)
                    {
                        ritorno = false;
                        ClsException.GestException("Record in testata prospettiva non trovato.", enumErrorType.ERRORE,
                            "SetRegolaNomeFile");
                    }
                }
                if (ritorno == true)
                {
                    // The delete commands are added to the collection before the inserts, in the
                    // same collection. A rule kept with the same key is therefore removed and then
                    // written again, not inserted twice.
                    RegolaNomeFile_Collection ColDelete =
                        RegolaNomeFile.GetByCategoria(codCategoria);
                    TnetSqlCommandCollection colComDel = new TnetSqlCommandCollection();
                    if (ColDelete != null)
                    {

                        foreach (var conf in ColDelete)
                        {
                            colComDel.AddCommand(conf.GetDeleteCommand());
                        }
                    }
                    // Each rule is copied into a fresh RegolaNomeFile entity, so only the six
                    // mapped columns are inserted.
                    foreach (var item in lst)
                    {
                        RegolaNomeFile temp = new RegolaNomeFile();
                        temp.CodCategoria = codCategoria;
                        temp.Lunghezza = item.Lunghezza;
                        temp.NumCampo = item.NumCampo;
                        temp.Progressivo = item.Progressivo;
                        temp.Utilizzo = item.Utilizzo;
                        temp.Valore = item.Valore;
                        colComDel.AddCommand(temp.GetInsertCommand());
                    }
                    // Deletes and inserts go through one ExecuteTransaction call. If it throws,
                    // the catch below returns false.
                    TnetSql.ExecuteTransaction(colComDel);
                }
            }
            catch (Exception ex)
            {
                ritorno = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetRegolaNomeFile");
            }
            return ritorno;
        }

        /// <summary>
        /// Checks this rule against its usage code and returns the first error message found
        /// through err, which is empty on success. lCorpoCat can supply the category's fields. When
        /// it is null, they are loaded only if codCategoria is set. Example: DF2 with valore null,
        /// numCampo 3, lunghezza 8 and field 3 of type "D" passes all checks and returns true.
        /// </summary>
        public bool ValidaRegola(List<CorpoCategoria> lCorpoCat, out string err)
        {
            err = "";
            if (String.IsNullOrEmpty(this.utilizzo))
            {
                err = "Il Campo utilizzo non può essere nullo.";
                return false;
            }
            // Code comparisons use string.Equals, which is exact and case-sensitive. A code
            // outside COS, DF1, DF2 and CAT skips every block below and returns true.
            if (this.utilizzo.Equals("COS"))
            {
                if (String.IsNullOrEmpty(this.valore))
                {
                    err = "Il Campo Valore non può essere nullo.";
                    return false;
                }
                // For COS, a null or zero numCampo is accepted. Only a positive field number is
                // refused.
                if (this.numCampo.HasValue)
                {
                    if (this.numCampo.Value > 0)
                    {
                        err = "La colonna 'Campo Categoria' non può essere valorizzata.";
                        return false;
                    }
                }
                // This validation has a side effect: a valid COS rule leaves with its length
                // forced to 0, whatever the caller set.
                this.lunghezza = 0;//La metto uguale a 0
            }
            // For field-based codes, valore must be empty, and numCampo and lunghezza must both be
            // present and not zero. Only null and 0 are tested for these two.
            if (this.utilizzo.Equals("DF1") || this.utilizzo.Equals("DF2") || this.utilizzo.Equals("CAT"))
            {
                if (!String.IsNullOrEmpty(this.valore))
                {
                    err = "Il Campo Valore non può essere valorizzato.";
                    return false;
                }
                else
                {
                    if (!this.numCampo.HasValue)
                    {
                        err = "La colonna 'Campo Categoria' non deve essere valorizzata.";
                        return false;
                    }
                    else if (this.numCampo.Value == 0)
                    {
                        err = "La colonna 'Campo Categoria' deve essere valorizzata.";
                        return false;
                    }

                    if (!this.lunghezza.HasValue)
                    {
                        err = "La colonna 'Lunghezza' deve essere valorizzata.";
                        return false;
                    }
                    else if (this.lunghezza.Value == 0)
                    {
                        err = "La colonna 'Lunghezza' deve essere valorizzata correttamente.";
                        return false;
                    }

                    // Only the date codes need the field type. CAT stops at the length checks.
                    if (this.utilizzo.Equals("DF1") || this.utilizzo.Equals("DF2"))
                    {
                        List<CorpoCategoria> lstCorpoCat = null;
                        if (lCorpoCat == null)
                        {
                            // This path builds the category reader with the sender passed from
                            // this instance's base class.
                            Lanveren.BusinessObject.GestoreFramework.ClsCategoria cls =
                                new Lanveren.BusinessObject.GestoreFramework.ClsCategoria(senderPerGestore);
                            if (this.codCategoria.HasValue)
                            {
                                lstCorpoCat = cls.GetByCodice(this.codCategoria.Value);

                            }
                        }
                        else
                        {
                            lstCorpoCat = lCorpoCat;
                        }

                        if (lstCorpoCat != null)
                        {
                            // If the field number is not found in the category, or no field list
                            // could be obtained, the type check is skipped and the rule passes.
                            CorpoCategoria campo =
                                    lstCorpoCat.Find(x =>
                                        { return x.NumCampo == this.numCampo.Value; });
                            if (campo != null)
                            {
                                if (campo.Tipo != "D")
                                {
                                    err = "Il tipo del campo selezionato non è di tipo data.";
                                    return false;
                                }
                            }
                        }
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Returns an empty list when the category has no rules, and null only when an exception
        /// was logged. Callers can tell "no rules" apart from "read failed".
        /// </summary>
        public static List<ClsRegolaNomeFile> GetRegolaFile(int codCategoria)
        {
            List<ClsRegolaNomeFile> risultato = new List<ClsRegolaNomeFile>();
            RegolaNomeFile_Collection col = new RegolaNomeFile_Collection();
            try
            {
                col = RegolaNomeFile.GetByCategoria(codCategoria);
                if (col != null)
                {
                    foreach (var item in col)
                    {
                        ClsRegolaNomeFile temp = new ClsRegolaNomeFile();
                        temp.Lunghezza = item.Lunghezza;
                        // The category comes from the argument, not from the row, just as
                        // SetRegolaNomeFile writes it.
                        temp.CodCategoria = codCategoria;
                        temp.NumCampo = item.NumCampo;
                        temp.Progressivo = item.Progressivo;
                        temp.Utilizzo = item.Utilizzo;
                        temp.Valore = item.Valore;
                        risultato.Add(temp);
                    }
                }
                return risultato;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetRegolaFile");
                return null;
            }
        }

        public bool IsFileEsistente(string estensione, List<ClsRegolaNomeFile> lst)
        {
            bool risultato = false;
            return risultato;
        }

        public bool IsFileEsistente(List<ClsRegolaNomeFile> lst)
        {
            return false;
        }

        #region SP

        public TnetSqlCommandCollection SqlCommandRegolaNomeFileDaGruppo(List<ClsRegolaNomeFile> lst, string codCategoria)
        {
            TnetSqlCommandCollection ritorno = new TnetSqlCommandCollection();

            return ritorno;
        }


        #endregion

        /// <summary>
        /// Builds a new dictionary on each call, mapping each usage code to its display label.
        /// These keys are the codes that ValidaRegola checks.
        /// </summary>
        public static Dictionary<string, string> GetValoriUtilizzo()
        {
            Dictionary<string, string> dic = new Dictionary<string, string>();
            dic.Add("CAT", "Campo Categoria");
            dic.Add("DF1", "Campo Categoria di tipo data con formato GGMMAAAA");
            dic.Add("DF2", "Campo Categoria di tipo data con formato AAAAMMGG");
            dic.Add("COS", "Costante fissa");
            return dic;
        }

        /// <summary>
        /// Maps business rules to database entities, keeping their order. A null list gives null. A
        /// null item makes GetRegolaNomeFileDB throw, which is logged, and the whole call returns
        /// null rather than a partial list.
        /// </summary>
        public static List<RegolaNomeFile> GetListaRegoleNomeFile(List<ClsRegolaNomeFile> lstRegolaNomeFile)
        {
            try
            {
                if (lstRegolaNomeFile != null)
                {
                    List<RegolaNomeFile> lst = new List<RegolaNomeFile>();
                    foreach (ClsRegolaNomeFile item in lstRegolaNomeFile)
                    {
                        RegolaNomeFile result = GetRegolaNomeFileDB(item);
                        lst.Add(result);
                    }
                    return lst;
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaRegoleNomeFile");
                return null;
            }
        }

        /// <summary>
        /// A plain field copy with no checks. A null s throws to the caller.
        /// </summary>
        private static RegolaNomeFile GetRegolaNomeFileDB(ClsRegolaNomeFile s)
        {
            RegolaNomeFile r = new RegolaNomeFile();
            r.CodCategoria = s.CodCategoria;
            r.Lunghezza = s.Lunghezza;
            r.NumCampo = s.NumCampo;
            r.Progressivo = s.Progressivo;
            r.Utilizzo = s.Utilizzo;
            r.Valore = s.Valore;
            return r;
        }

        #endregion
    }
}
