/*
 * Represents one delegate row as plain properties and moves it between callers and the
 * AS_ZalveNix_Delegati data-layer record. Reads (GetByPk, GetAllCollection and the two queries by
 * company code) fetch data-layer records and copy each into a new instance through GetDB. Writes
 * copy this instance into a fresh record through ValorizzaRecordByDB and call that record's
 * Insert, Update or Delete. Insert and Update run Valida first; Delete does not. Apart from the
 * constructors, the property accessors and IsDelegatoAssociatoADitta, every method catches
 * exceptions, reports them through ClsException.GestException and returns null, -1, 0 or false
 * instead of throwing.
 */
using System;
using System.Data.Common;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Linq;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Summary description for AS_ZalveNix_Delegati.
    /// </summary>
    public class ClsAsZalveNixDelegati : Cls_Base
    {
        public static object senderStatico;
        private const string NomeClasse = "ClsAsZalveNixDelegati";
        /// <summary>
        /// Taken only by Insert; Update, Delete and the read methods run without it.
        /// </summary>
        private static readonly object _insertLock = new object();

        public ClsAsZalveNixDelegati()
        {
        }

        /// <summary>
        /// Passes sender to the Cls_Base constructor; GetDB builds instances with the parameterless
        /// constructor instead, so objects it loads never receive a sender.
        /// </summary>
        public ClsAsZalveNixDelegati(object sender) : base(sender)
        {
        }

			/// <summary>
			/// Null until GetDB copies it from a loaded record or Insert assigns it. Insert
			/// overwrites any value the caller set, and IsDelegatoAssociatoADitta returns false
			/// while it is null.
			/// </summary>
			private Int32? _Id;
		public Int32? Id
			{
			get { return _Id; }
			set { _Id = value; }
			}

        /// <summary>
        /// Like the other text fields it starts as an empty string, so an unset field fails
        /// Valida's IsNullOrEmpty checks the same way a null copied in by GetDB does.
        /// </summary>
        private string _DescrSintetica = "";
        /// <summary>
        /// Description: Campo descrizione sintetica
        /// </summary>
        public string DescrSintetica
        {
            get { return _DescrSintetica; }
            set { _DescrSintetica = value; }
        }

        private string _CodFiscale = "";
        /// <summary>
        /// Description: Campo codice fiscale
        /// </summary>
        public string CodFiscale
        {
            get { return _CodFiscale; }
            set { _CodFiscale = value; }
        }

        private string _TipoSoggetto = "";
        /// <summary>
        /// Description: Campo tipo soggetto
        /// </summary>
        public string TipoSoggetto
        {
            get { return _TipoSoggetto; }
            set { _TipoSoggetto = value; }
        }

        private string _Cognome = "";
        /// <summary>
        /// Description: Campo cognome
        /// </summary>
        public string Cognome
        {
            get { return _Cognome; }
            set { _Cognome = value; }
        }

        private string _Nome = "";
        /// <summary>
        /// Description: Campo nome
        /// </summary>
        public string Nome
        {
            get { return _Nome; }
            set { _Nome = value; }
        }

        private string _Sesso = "";
        /// <summary>
        /// Description: Campo sesso
        /// </summary>
        public string Sesso
        {
            get { return _Sesso; }
            set { _Sesso = value; }
        }

        private string _ComuneStatoNascita = "";
        /// <summary>
        /// Description: Campo comuneStatoNascita
        /// </summary>
        public string ComuneStatoNascita
        {
            get { return _ComuneStatoNascita; }
            set { _ComuneStatoNascita = value; }
        }

        private string _Provincia = "";
        /// <summary>
        /// Description: Campo provincia
        /// </summary>
        public string Provincia
        {
            get { return _Provincia; }
            set { _Provincia = value; }
        }

        /// <summary>
        /// Convert.ToDateTime parses this with the current culture, and because day and month are
        /// both 01 the result is 1 January 1900 whether the culture reads day or month first. Since
        /// the field starts with a value, Valida's HasValue check fails only after the date has
        /// been set to null.
        /// </summary>
        private DateTime? _DataNascita = Convert.ToDateTime("01/01/1900");
        /// <summary>
        /// Description: Campo dataNascita
        /// </summary>
        public DateTime? DataNascita
        {
            get { return _DataNascita; }
            set { _DataNascita = value; }
        }
		/// <summary>
		/// Text view of the same backing field as DataNascita, converted with the ToDataString and
		/// ToDatetimeOrNull extension methods from the Utility namespace; setting either property
		/// changes what the other returns.
		/// </summary>
		public string DataNascita_Str
        {
			get { return _DataNascita.ToDataString(); } 
			set { _DataNascita = value.ToDatetimeOrNull(); }
		} 

        private string _Denominazione = "";
        /// <summary>
        /// Description: Campo denominazione
        /// </summary>
        public string Denominazione
        {
            get { return _Denominazione; }
            set { _Denominazione = value; }
        }

        private string _DomFisc_ComuneStato = "";
        public string DomFisc_ComuneStato
        {
            get { return _DomFisc_ComuneStato; }
            set { _DomFisc_ComuneStato = value; }
        }

        private string _DomFisc_Provincia = "";
        public string DomFisc_Provincia
        {
            get { return _DomFisc_Provincia; }
            set { _DomFisc_Provincia = value; }
        }

        private string _DomFisc_FrazVia = "";
        public string DomFisc_FrazVia
        {
            get { return _DomFisc_FrazVia; }
            set { _DomFisc_FrazVia = value; }
        }

        private string _DomFisc_NumCivico = "";
        public string DomFisc_NumCivico
        {
            get { return _DomFisc_NumCivico; }
            set { _DomFisc_NumCivico = value; }
        }

        private string _DomFisc_Cap = "";
        public string DomFisc_Cap
        {
            get { return _DomFisc_Cap; }
            set { _DomFisc_Cap = value; }
        }

        /// <summary>
        /// The only field without an initializer, so it is null until set or loaded. Valida checks
        /// neither this nor Delegato_Role nor the two validity dates.
        /// </summary>
        private byte[] _Delegato_RelevantDocument;
        public byte[] Delegato_RelevantDocument
        {
            get { return _Delegato_RelevantDocument; }
            set { _Delegato_RelevantDocument = value; }
        }

        private string _Delegato_Role = "";
        public string Delegato_Role
        {
            get { return _Delegato_Role; }
            set { _Delegato_Role = value; }
        }

        /// <summary>
        /// Evaluated when the object is constructed, so it holds that moment including the time of
        /// day; GetDB replaces it with the stored value, even a null one.
        /// </summary>
        private DateTime? _DtInizioValDelegato = DateTime.Now;
        /// <summary>
        /// Description: Campo data inizio validità delegato
        /// </summary>
        public DateTime? DtInizioValDelegato
        {
            get { return _DtInizioValDelegato; }
            set { _DtInizioValDelegato = value; }
        }

        /// <summary>
        /// Defaults to 31 December 2099 at midnight; like the start date it is copied to the record
        /// as it stands.
        /// </summary>
        private DateTime? _DtFineValDelegato = new DateTime(2099, 12, 31);
        public DateTime? DtFineValDelegato
        {
            get { return _DtFineValDelegato; }
            set { _DtFineValDelegato = value; }
        }

        /// <summary>
        /// GetDB leaves this false on loaded objects, and ValorizzaRecordByDB does not send it to
        /// the record.
        /// </summary>
        private bool _IsNew;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        /// <summary>
        /// Gets a row by primary key. 
        /// </summary>
        /// <returns>Returns a AS_ZalveNix_Delegati</returns>
        public static ClsAsZalveNixDelegati GetByPk(object id)
        {

				// Returns null both when the data layer finds no row and when any step throws, so
				// a null result alone does not tell the caller which happened. The null check
				// comes before GetDB, which would otherwise read properties of a null record.
				try
				{
					AS_ZalveNix_Delegati t = AS_ZalveNix_Delegati.GetByPk(id);
					if (t != null)
					{
						return GetDB(t);
					}
					return null;
				}
				catch (Exception Err)
				{
					Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "GetByPk");
					return null;
				}
        }

        /// <summary>
        /// Inserts a row in the AS_ZalveNix_Delegati table. 
        /// </summary>
        /// <returns>Returns the operation result, -1 if it fails</returns>
        public int Insert()
        {
            // Returns -1 when Valida fails or when anything throws, otherwise whatever the
            // data-layer Insert returns. Validation runs before the lock, so a rejected object
            // never waits for it and never gets an Id.
            try
            {
                if (!Valida())
                    return -1;

                // The next Id is the current maximum plus one, read and inserted under a lock
                // shared by every instance in this process; the Id is assigned even if the insert
                // then fails.
                lock (_insertLock)
                {
                    // For example, if GetMax returns 41 this object's Id becomes 42, and that
                    // value travels in the record built on the next line.
                    this.Id = Lanveren.Model.DB.AS_ZalveNix_Delegati.GetMax() + 1;

                    // ValorizzaRecordByDB is called after the Id is set so the record carries it.
                    // If that helper fails it returns null, the Insert call then throws, and the
                    // catch below turns that into -1.
                    return ValorizzaRecordByDB().Insert();
                }
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "Insert");
                return -1;
            }
        }


        /// <summary>
        /// Updates a row in the AS_ZalveNix_Delegati table. 
        /// </summary>
        /// <returns>Returns the operation result, -1 if it fails</returns>
        public int Update()
        {
            // Validates with the same rules as Insert but keeps the current Id and takes no lock;
            // the record sent carries whatever Id this object holds, normally set by GetDB or an
            // earlier Insert.
            try
            {
                if (!Valida())
                    return -1;

                return ValorizzaRecordByDB().Update();
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "Update");
                return -1;
            }
        }
        /// <summary>
        /// Deletes a row from the AS_ZalveNix_Delegati table.
        /// </summary> 
        /// <returns>Returns the operation result, 0 if it fails</returns>
        public int Delete()
        {
            // Skips Valida, so an object with empty or overlong fields can still be sent for
            // deletion; failure here returns 0 rather than the -1 used by Insert and Update.
            try
            {
                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "Delete");
                return 0;
            }
        }

        /// <summary>
        /// Checks run in a fixed order and stop at the first problem, so a call reports at most one
        /// message through GestException before returning false. Always-required fields come first,
        /// then the fields required by subject type, then the fiscal domicile, and only then the
        /// length limits, so a missing field is reported before an overlong one.
        /// </summary>
        public bool Valida()
        {
            try
            {
                if (string.IsNullOrEmpty(DescrSintetica))
                {
                    Utility.ClsException.GestException("Inserire la descrizione.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (string.IsNullOrEmpty(CodFiscale))
                {
                    Utility.ClsException.GestException("Inserire il codice fiscale per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                // The comparison is exact and case-sensitive: only F takes the personal-data
                // branch, while any other value, including lowercase f, an empty string or null,
                // requires Denominazione instead.
                if(TipoSoggetto == "F")
                {
                    if (string.IsNullOrEmpty(Cognome))
                    {
                        Utility.ClsException.GestException("Inserire il cognome per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                        return false;
                    }

                    if (string.IsNullOrEmpty(Nome))
                    {
                        Utility.ClsException.GestException("Inserire il nome per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                        return false;
                    }

                    if (string.IsNullOrEmpty(ComuneStatoNascita))
                    {
                        Utility.ClsException.GestException("Inserire il comune/stato nascita per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                        return false;
                    }

                    if (string.IsNullOrEmpty(Provincia))
                    {
                        Utility.ClsException.GestException("Inserire la provincia per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                        return false;
                    }

                    if (!DataNascita.HasValue)
                    {
                        Utility.ClsException.GestException("Inserire la data di nascita per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                        return false;
                    }
                }
                else
                {
                    if (string.IsNullOrEmpty(Denominazione))
                    {
                        Utility.ClsException.GestException("Inserire la denominazione per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                        return false;
                    }
                }

                // These five domicile fields are required for every subject type.
                if (string.IsNullOrEmpty(DomFisc_ComuneStato))
                {
                    Utility.ClsException.GestException("Inserire il comune/stato domicilio fiscale per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (string.IsNullOrEmpty(DomFisc_Provincia))
                {
                    Utility.ClsException.GestException("Inserire la provincia domicilio fiscale per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (string.IsNullOrEmpty(DomFisc_FrazVia))
                {
                    Utility.ClsException.GestException("Inserire la frazione/via domicilio fiscale per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (string.IsNullOrEmpty(DomFisc_NumCivico))
                {
                    Utility.ClsException.GestException("Inserire il numero civico domicilio fiscale per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (string.IsNullOrEmpty(DomFisc_Cap))
                {
                    Utility.ClsException.GestException("Inserire il cap domicilio fiscale per il delegato.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                // Limits apply to every field whatever the subject type, so a type F subject with
                // a leftover Denominazione longer than 60 characters is still rejected. Each test
                // is a strict greater-than: a 16-character CodFiscale passes, 17 fails. The
                // IsNullOrEmpty guard only matters for fields not required above, such as Sesso,
                // which is never required but may not exceed one character.
                if (!string.IsNullOrEmpty(_DescrSintetica) && _DescrSintetica.Length > 100)
                {
                    Utility.ClsException.GestException("Campo DescrSintetica: la lunghezza eccede i 100 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_CodFiscale) && _CodFiscale.Length > 16)
                {
                    Utility.ClsException.GestException("Campo CodFiscale: la lunghezza eccede i 16 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_TipoSoggetto) && _TipoSoggetto.Length > 1)
                {
                    Utility.ClsException.GestException("Campo TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_Cognome) && _Cognome.Length > 60)
                {
                    Utility.ClsException.GestException("Campo Cognome: la lunghezza eccede i 60 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_Nome) && _Nome.Length > 60)
                {
                    Utility.ClsException.GestException("Campo Nome: la lunghezza eccede i 60 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_Sesso) && _Sesso.Length > 1)
                {
                    Utility.ClsException.GestException("Campo Sesso: la lunghezza eccede i 1 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_ComuneStatoNascita) && _ComuneStatoNascita.Length > 40)
                {
                    Utility.ClsException.GestException("Campo Comune  Stato Nascita: la lunghezza eccede i 40 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_Provincia) && _Provincia.Length > 2)
                {
                    Utility.ClsException.GestException("Campo Provincia: la lunghezza eccede i 2 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_Denominazione) && _Denominazione.Length > 60)
                {
                    Utility.ClsException.GestException("Campo Denominazione: la lunghezza eccede i 60 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_DomFisc_ComuneStato) && _DomFisc_ComuneStato.Length > 40)
                {
                    Utility.ClsException.GestException("Campo DomFisc Comune/Stato: la lunghezza eccede i 40 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_DomFisc_Provincia) && _DomFisc_Provincia.Length > 2)
                {
                    Utility.ClsException.GestException("Campo Dom Fisc Provincia: la lunghezza eccede i 2 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_DomFisc_FrazVia) && _DomFisc_FrazVia.Length > 35)
                {
                    Utility.ClsException.GestException("Campo DomFisc_FrazVia: la lunghezza eccede i 35 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_DomFisc_NumCivico) && _DomFisc_NumCivico.Length > 6)
                {
                    Utility.ClsException.GestException("Campo DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                if (!string.IsNullOrEmpty(_DomFisc_Cap) && _DomFisc_Cap.Length > 5)
                {
                    Utility.ClsException.GestException("Campo DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti.", Utility.enumErrorType.ATTENZIONE, "Valida");
                    return false;
                }

                return true;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "Valida");
                return false;
            }
        }

        /// <summary>
        /// Returns true only when Id has a value and GetByIdDelegato returns a non-null collection
        /// with at least one entry; an object with a null Id is reported as not associated without
        /// any query. This method has no try/catch, so an exception escaping GetByIdDelegato
        /// reaches the caller.
        /// </summary>
        public bool IsDelegatoAssociatoADitta()
        {
            ClsASZalveNixDitteDelegati_Collection collection = new ClsASZalveNixDitteDelegati_Collection();
            if (this.Id.HasValue)
            {
                collection = ClsASZalveNixDitteDelegati.GetByIdDelegato(this.Id.Value);
                if (collection != null && collection.Count > 0)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Builds a new record on every call and copies each data property across, Id and the
        /// document bytes included, but not IsNew. On an exception it reports it and returns null,
        /// which the calling Insert, Update or Delete then dereferences inside its own try, ending
        /// in that method's failure value.
        /// </summary>
        private AS_ZalveNix_Delegati ValorizzaRecordByDB()
        {
            try
            {
                AS_ZalveNix_Delegati AS_ZalveNix_Delegati_Record = new AS_ZalveNix_Delegati();
                AS_ZalveNix_Delegati_Record.CodFiscale = this.CodFiscale;
                AS_ZalveNix_Delegati_Record.Cognome = this.Cognome;
                AS_ZalveNix_Delegati_Record.ComuneStatoNascita = this.ComuneStatoNascita;
                AS_ZalveNix_Delegati_Record.Id = this.Id;
                AS_ZalveNix_Delegati_Record.DescrSintetica = this.DescrSintetica;
                AS_ZalveNix_Delegati_Record.TipoSoggetto = this.TipoSoggetto;
                AS_ZalveNix_Delegati_Record.Nome = this.Nome;
                AS_ZalveNix_Delegati_Record.Sesso = this.Sesso;
                AS_ZalveNix_Delegati_Record.Provincia = this.Provincia;
                AS_ZalveNix_Delegati_Record.DataNascita = this.DataNascita;
                AS_ZalveNix_Delegati_Record.Denominazione = this.Denominazione;
                AS_ZalveNix_Delegati_Record.DomFisc_ComuneStato = this.DomFisc_ComuneStato;
                AS_ZalveNix_Delegati_Record.DomFisc_Provincia = this.DomFisc_Provincia;
                AS_ZalveNix_Delegati_Record.DomFisc_FrazVia = this.DomFisc_FrazVia;
                AS_ZalveNix_Delegati_Record.DomFisc_NumCivico = this.DomFisc_NumCivico;
                AS_ZalveNix_Delegati_Record.DomFisc_Cap = this.DomFisc_Cap;
                AS_ZalveNix_Delegati_Record.Delegato_RelevantDocument = this.Delegato_RelevantDocument;
                AS_ZalveNix_Delegati_Record.Delegato_Role = this.Delegato_Role;
                AS_ZalveNix_Delegati_Record.DtInizioValDelegato = this.DtInizioValDelegato;
                AS_ZalveNix_Delegati_Record.DtFineValDelegato = this.DtFineValDelegato;

                return AS_ZalveNix_Delegati_Record;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Returns an empty collection when the data layer returns null, and null only when an
        /// exception is caught, so an empty result and a failed call look different. Each record is
        /// converted with GetDB, and TotaleRighePerPaginazione is left at 0.
        /// </summary>
        public static ClsAsZalveNixDelegati_Collection GetAllCollection()
        {
            try
            {
                Model.DB.AS_ZalveNix_Delegati_Collection t = Model.DB.AS_ZalveNix_Delegati.GetAllCollection();
                ClsAsZalveNixDelegati_Collection tCollection = new ClsAsZalveNixDelegati_Collection();

                if (t != null)
                {
                    foreach (AS_ZalveNix_Delegati c in t)
                    {
                        tCollection.Add(GetDB(c));

                    }
                }
                return tCollection;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "GetAllCollection");
                return null;
            }
        }


        /// <summary>
        /// Mirror of ValorizzaRecordByDB in the other direction, copying the same properties into
        /// an instance made by the parameterless constructor; values from the record, nulls
        /// included, replace the constructor defaults such as the empty strings and the 1900 birth
        /// date. A null argument makes the first property read throw, which is caught and turned
        /// into a null result.
        /// </summary>
        private static ClsAsZalveNixDelegati GetDB(AS_ZalveNix_Delegati t)
        {

            try
            {
                ClsAsZalveNixDelegati clsAsZalveNixDelegati = new ClsAsZalveNixDelegati();
                clsAsZalveNixDelegati.CodFiscale = t.CodFiscale;
                clsAsZalveNixDelegati.Cognome = t.Cognome;
                clsAsZalveNixDelegati.ComuneStatoNascita = t.ComuneStatoNascita;
                clsAsZalveNixDelegati.Id = t.Id;
                clsAsZalveNixDelegati.DescrSintetica = t.DescrSintetica;
                clsAsZalveNixDelegati.TipoSoggetto = t.TipoSoggetto;
                clsAsZalveNixDelegati.Nome = t.Nome;
                clsAsZalveNixDelegati.Sesso = t.Sesso;
                clsAsZalveNixDelegati.Provincia = t.Provincia;
                clsAsZalveNixDelegati.DataNascita = t.DataNascita;
                clsAsZalveNixDelegati.Denominazione = t.Denominazione;
                clsAsZalveNixDelegati.DomFisc_ComuneStato = t.DomFisc_ComuneStato;
                clsAsZalveNixDelegati.DomFisc_Provincia = t.DomFisc_Provincia;
                clsAsZalveNixDelegati.DomFisc_FrazVia = t.DomFisc_FrazVia;
                clsAsZalveNixDelegati.DomFisc_NumCivico = t.DomFisc_NumCivico;
                clsAsZalveNixDelegati.DomFisc_Cap = t.DomFisc_Cap;
                clsAsZalveNixDelegati.Delegato_RelevantDocument = t.Delegato_RelevantDocument;
                clsAsZalveNixDelegati.Delegato_Role = t.Delegato_Role;
                clsAsZalveNixDelegati.DtInizioValDelegato = t.DtInizioValDelegato;
                clsAsZalveNixDelegati.DtFineValDelegato = t.DtFineValDelegato;

                return clsAsZalveNixDelegati;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Same conversion and result rules as GetAllCollection. Which rows count as valid for the
        /// given code is decided by the data-layer query, and the code is passed to it unchanged,
        /// null included.
        /// </summary>
        public static ClsAsZalveNixDelegati_Collection GetAllValidiByCodDittaImprInf(string codiceDittaImprInf)
        {
            try
            {
                Model.DB.AS_ZalveNix_Delegati_Collection t = Model.DB.AS_ZalveNix_Delegati.GetAllValidiByCodDittaImprInf(codiceDittaImprInf);
                ClsAsZalveNixDelegati_Collection tCollection = new ClsAsZalveNixDelegati_Collection();

                if (t != null)
                {
                    foreach (AS_ZalveNix_Delegati c in t)
                    {
                        tCollection.Add(GetDB(c));

                    }
                }
                return tCollection;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "GetAllValidiByCodDittaImprInf");
                return null;
            }
        }

        /// <summary>
        /// Identical in shape to GetAllValidiByCodDittaImprInf but calls the data layer's
        /// GetDelegatiByCodDittaImprInf; whatever distinguishes its rows from that method's is
        /// decided in the data layer.
        /// </summary>
        public static ClsAsZalveNixDelegati_Collection GetDelegatiByCodDittaImprInf(string codiceDittaImprInf)
        {
            try
            {
                Model.DB.AS_ZalveNix_Delegati_Collection t = Model.DB.AS_ZalveNix_Delegati.GetDelegatiByCodDittaImprInf(codiceDittaImprInf);
                ClsAsZalveNixDelegati_Collection tCollection = new ClsAsZalveNixDelegati_Collection();

                if (t != null)
                {
                    foreach (AS_ZalveNix_Delegati c in t)
                    {
                        tCollection.Add(GetDB(c));

                    }
                }
                return tCollection;
            }
            catch (Exception Err)
            {
                Utility.ClsException.GestException(Err.ToString(), Utility.enumErrorType.ATTENZIONE, "GetDelegatiByCodDittaImprInf");
                return null;
            }
        }

    }
}
