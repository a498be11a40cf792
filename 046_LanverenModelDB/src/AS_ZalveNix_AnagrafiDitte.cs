/*
 * Maps rows of the AS_ZalveNix_AnagrafiDitte table to objects and back, holding for each company
 * several groups of personal, fiscal-address and transmission data plus binary attachments. Reads
 * take one of two paths: SqlDataReader rows copied column by column through GetByReaderRow, or a
 * FOR XML query whose single string is deserialized into a list. Both paths set IsNew to false on
 * the results. Writes build parameterized INSERT, UPDATE or DELETE commands from the backing
 * fields, and inserts and updates first pass the string-length checks in Verifica. Save picks
 * INSERT or UPDATE from IsNew, which the constructor sets to true.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;
using System.Globalization;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Entity for one company record. Each table column has a private backing field and a
    /// pass-through public property; static methods load instances and instance methods write them.
    /// Column groups share a prefix and repeat the same layout of tax code, subject type, names,
    /// sex, birth place and date, company name and fiscal address, so a change to one group's
    /// layout usually has to be mirrored in the others. Properties do no checking. Limits are
    /// enforced only when Verifica runs inside GetInsertCommand or GetUpdateCommand.
    /// </summary>
    public class AS_ZalveNix_AnagrafiDitte : EntityGeneric
    {
        string _Codice;
        /// <summary>
        /// Free text of at most 20 characters, empty after construction. It is also the search
        /// column of GetByDescrizione.
        /// </summary>
        string _Descrizione;
        /// <summary>
        /// First field of the TitContab group. Verifica limits are 16 characters for the tax code,
        /// 1 each for subject type and sex, 60 each for surname and name, 40 for birth place and 2
        /// for province. The constructor starts subject type at "F", sex at "M" and the other text
        /// fields at empty strings.
        /// </summary>
        string _TitContab_CodFiscale;
        string _TitContab_TipoSoggetto;
        string _TitContab_Cognome;
        string _TitContab_Nome;
        string _TitContab_Sesso;
        string _TitContab_ComuneStatoNascita;
        string _TitContab_Provincia;
        /// <summary>
        /// Nullable because the column can hold NULL, yet the constructor sets it to 1 January
        /// 1900. A freshly built record therefore writes that date instead of NULL unless the
        /// caller assigns null. The same holds for the other three DateTime? fields.
        /// </summary>
        DateTime? _TitContab_DataNascita;
        /// <summary>
        /// Company name of the TitContab subject, 60 characters at most. The DomFisc_ fields that
        /// follow are its fiscal address, limited to 40 for town or state, 2 for province, 35 for
        /// hamlet and street, 6 for house number and 5 for postal code.
        /// </summary>
        string _TitContab_Denominazione;
        string _TitContab_DomFisc_ComuneStato;
        string _TitContab_DomFisc_Provincia;
        string _TitContab_DomFisc_FrazVia;
        string _TitContab_DomFisc_NumCivico;
        string _TitContab_DomFisc_Cap;
        /// <summary>
        /// One-character flag that starts at "N". Verifica rejects anything longer than one
        /// character, but it does not restrict which character is stored.
        /// </summary>
        string _TitContab_FatturazioneElettronica;
        /// <summary>
        /// Start of the RespConserv group. It repeats the TitContab personal and fiscal-address
        /// layout with identical limits and identical constructor defaults: "F", "M", empty strings
        /// and 1 January 1900.
        /// </summary>
        string _RespConserv_CodFiscale;
        string _RespConserv_TipoSoggetto;
        string _RespConserv_Cognome;
        string _RespConserv_Nome;
        string _RespConserv_Sesso;
        string _RespConserv_ComuneStatoNascita;
        string _RespConserv_Provincia;
        DateTime? _RespConserv_DataNascita;
        string _RespConserv_Denominazione;
        string _RespConserv_DomFisc_ComuneStato;
        string _RespConserv_DomFisc_Provincia;
        string _RespConserv_DomFisc_FrazVia;
        string _RespConserv_DomFisc_NumCivico;
        string _RespConserv_DomFisc_Cap;
        /// <summary>
        /// At most 16 characters, empty after construction.
        /// </summary>
        string _DatiTrasm_SoggettoObbTrasm;
        /// <summary>
        /// Intermediary data. The Usato flag starts at "N", the tax code allows 16 characters, and
        /// the registration number allows 5 characters and starts as the text "0".
        /// </summary>
        string _IntermediarioTrasm_Usato;
        string _IntermediarioTrasm_CodFisc;
        string _IntermediarioTrasm_NumIscrCaf;
        /// <summary>
        /// Apart from the dates and the documents, the only non-string column. It is sent as
        /// SmallInt, read with Convert.ToInt16 and starts at 0. Verifica and GetLength ignore it,
        /// so GetLength returns -1 for its name.
        /// </summary>
        short? _IntermediarioTrasm_ImpegnoTrasm;
        DateTime? _IntermediarioTrasm_DataImpegno;
        /// <summary>
        /// Place fields with the same limits as the fiscal addresses: 40, 2, 35, 6 and 5
        /// characters.
        /// </summary>
        string _LuogoCons_ComuneStato;
        string _LuogoCons_Provincia;
        string _LuogoCons_FrazVia;
        string _LuogoCons_NumCivico;
        string _LuogoCons_Cap;
        /// <summary>
        /// Carries the TitContab prefix although it is declared apart from that group. Verifica
        /// caps it at 16 characters.
        /// </summary>
        string _TitContab_PartitaIva;
        /// <summary>
        /// The constructor does not set it, so a new record keeps it null and inserts DBNull unless
        /// it is assigned. Verifica allows 50 characters.
        /// </summary>
        string _UtenteBFResponsabileConservazione;
        /// <summary>
        /// Three plain person fields with no address: name and surname of up to 60 characters and a
        /// tax code of up to 16.
        /// </summary>
        string _RespFormazPdV_Nome;
        string _RespFormazPdV_Cognome;
        string _RespFormazPdV_CodFiscale;
        /// <summary>
        /// Binary attachments, stored as VarBinary. No length check applies to them, and the
        /// constructor leaves them null. Each has its own _NomeFile text field holding up to 260
        /// characters.
        /// </summary>
        byte[] _TitContab_RelevantDocument;
        byte[] _RespConserv_RelevantDocument;
        /// <summary>
        /// AutorizedSigned repeats the personal and address layout with the same limits. Its
        /// constructor defaults differ: subject type and sex start as empty strings rather than "F"
        /// and "M".
        /// </summary>
        string _AutorizedSigned_CodFiscale;
        string _AutorizedSigned_TipoSoggetto;
        string _AutorizedSigned_Cognome;
        string _AutorizedSigned_Nome;
        string _AutorizedSigned_Sesso;
        string _AutorizedSigned_ComuneStatoNascita;
        string _AutorizedSigned_Provincia;
        DateTime? _AutorizedSigned_DataNascita;
        string _AutorizedSigned_Denominazione;
        string _AutorizedSigned_DomFisc_ComuneStato;
        string _AutorizedSigned_DomFisc_Provincia;
        string _AutorizedSigned_DomFisc_FrazVia;
        string _AutorizedSigned_DomFisc_NumCivico;
        string _AutorizedSigned_DomFisc_Cap;
        byte[] _AutorizedSigned_RelevantDocument;
        /// <summary>
        /// Role texts of up to 50 characters for AutorizedSigned and for TitContab.
        /// </summary>
        string _AutorizedSigned_Role;
        string _TitContab_Role;
        /// <summary>
        /// At most 10 characters, empty after construction.
        /// </summary>
        string _TitContab_CodiceUnivoco;
        /// <summary>
        /// File names for the three documents, each up to 260 characters and empty after
        /// construction.
        /// </summary>
        string _TitContab_RelevantDocument_NomeFile;
        string _AutorizedSigned_RelevantDocument_NomeFile;
        string _RespConserv_RelevantDocument_NomeFile;
        /// <summary>
        /// Decides between INSERT and UPDATE in Save and GetSaveCommand. It is true after the
        /// constructor and set to false by GetByReaderRow and both serialization loaders. Insert
        /// does not change it.
        /// </summary>
        bool _IsNew;

        #region Public properties

        /// <summary>
        /// Like every plain property here, both accessors touch only the backing field. An overlong
        /// value is accepted on assignment and fails later, in Verifica, when a command is built.
        /// </summary>
        public string Codice { get { return _Codice; } set { _Codice = value; } }
        /// <summary>
        /// Besides being stored, this value is the search column of GetByDescrizione, which matches
        /// it exactly through AddWhereUguale.
        /// </summary>
        public string Descrizione { get { return _Descrizione; } set { _Descrizione = value; } }
        /// <summary>
        /// Also the search column of GetByTitContab_CodFiscale. Verifica caps it at 16 characters.
        /// </summary>
        public string TitContab_CodFiscale { get { return _TitContab_CodFiscale; } set { _TitContab_CodFiscale = value; } }
        public string TitContab_TipoSoggetto { get { return _TitContab_TipoSoggetto; } set { _TitContab_TipoSoggetto = value; } }
        public string TitContab_Cognome { get { return _TitContab_Cognome; } set { _TitContab_Cognome = value; } }
        public string TitContab_Nome { get { return _TitContab_Nome; } set { _TitContab_Nome = value; } }
        public string TitContab_Sesso { get { return _TitContab_Sesso; } set { _TitContab_Sesso = value; } }
        public string TitContab_ComuneStatoNascita { get { return _TitContab_ComuneStatoNascita; } set { _TitContab_ComuneStatoNascita = value; } }
        public string TitContab_Provincia { get { return _TitContab_Provincia; } set { _TitContab_Provincia = value; } }
        public DateTime? TitContab_DataNascita { get { return _TitContab_DataNascita; } set { _TitContab_DataNascita = value; } }       
        /// <summary>
        /// Text view of _TitContab_DataNascita. The getter formats through TnetConvert.ToDataString
        /// and the setter parses through TnetConvert.ToDatetimeOrNull, and both work on the same
        /// field as TitContab_DataNascita. It maps to no table column; its name is kept in
        /// ColumnsFix rather than Columns.
        /// </summary>
        public string TitContab_DataNascita_Str { get { return TnetConvert.ToDataString(_TitContab_DataNascita); } set { _TitContab_DataNascita = TnetConvert.ToDatetimeOrNull(value); } }
        public string TitContab_Denominazione { get { return _TitContab_Denominazione; } set { _TitContab_Denominazione = value; } }
        public string TitContab_DomFisc_ComuneStato { get { return _TitContab_DomFisc_ComuneStato; } set { _TitContab_DomFisc_ComuneStato = value; } }
        public string TitContab_DomFisc_Provincia { get { return _TitContab_DomFisc_Provincia; } set { _TitContab_DomFisc_Provincia = value; } }
        public string TitContab_DomFisc_FrazVia { get { return _TitContab_DomFisc_FrazVia; } set { _TitContab_DomFisc_FrazVia = value; } }
        public string TitContab_DomFisc_NumCivico { get { return _TitContab_DomFisc_NumCivico; } set { _TitContab_DomFisc_NumCivico = value; } }
        public string TitContab_DomFisc_Cap { get { return _TitContab_DomFisc_Cap; } set { _TitContab_DomFisc_Cap = value; } }
        public string TitContab_FatturazioneElettronica { get { return _TitContab_FatturazioneElettronica; } set { _TitContab_FatturazioneElettronica = value; } }
        /// <summary>
        /// RespConserv properties mirror the TitContab ones one for one; each reads and writes only
        /// its own backing field.
        /// </summary>
        public string RespConserv_CodFiscale { get { return _RespConserv_CodFiscale; } set { _RespConserv_CodFiscale = value; } }
        public string RespConserv_TipoSoggetto { get { return _RespConserv_TipoSoggetto; } set { _RespConserv_TipoSoggetto = value; } }
        public string RespConserv_Cognome { get { return _RespConserv_Cognome; } set { _RespConserv_Cognome = value; } }
        public string RespConserv_Nome { get { return _RespConserv_Nome; } set { _RespConserv_Nome = value; } }
        public string RespConserv_Sesso { get { return _RespConserv_Sesso; } set { _RespConserv_Sesso = value; } }
        public string RespConserv_ComuneStatoNascita { get { return _RespConserv_ComuneStatoNascita; } set { _RespConserv_ComuneStatoNascita = value; } }
        public string RespConserv_Provincia { get { return _RespConserv_Provincia; } set { _RespConserv_Provincia = value; } }
        public DateTime? RespConserv_DataNascita { get { return _RespConserv_DataNascita; } set { _RespConserv_DataNascita = value; } }       
        /// <summary>
        /// Same text view as TitContab_DataNascita_Str, but over _RespConserv_DataNascita.
        /// Assigning either property changes the value AddParameters sends.
        /// </summary>
        public string RespConserv_DataNascita_Str { get { return TnetConvert.ToDataString(_RespConserv_DataNascita); } set { _RespConserv_DataNascita = TnetConvert.ToDatetimeOrNull(value); } }
        public string RespConserv_Denominazione { get { return _RespConserv_Denominazione; } set { _RespConserv_Denominazione = value; } }
        public string RespConserv_DomFisc_ComuneStato { get { return _RespConserv_DomFisc_ComuneStato; } set { _RespConserv_DomFisc_ComuneStato = value; } }
        public string RespConserv_DomFisc_Provincia { get { return _RespConserv_DomFisc_Provincia; } set { _RespConserv_DomFisc_Provincia = value; } }
        public string RespConserv_DomFisc_FrazVia { get { return _RespConserv_DomFisc_FrazVia; } set { _RespConserv_DomFisc_FrazVia = value; } }
        public string RespConserv_DomFisc_NumCivico { get { return _RespConserv_DomFisc_NumCivico; } set { _RespConserv_DomFisc_NumCivico = value; } }
        public string RespConserv_DomFisc_Cap { get { return _RespConserv_DomFisc_Cap; } set { _RespConserv_DomFisc_Cap = value; } }
        /// <summary>
        /// Plain pass-through. The 16-character limit is applied only in Verifica.
        /// </summary>
        public string DatiTrasm_SoggettoObbTrasm { get { return _DatiTrasm_SoggettoObbTrasm; } set { _DatiTrasm_SoggettoObbTrasm = value; } }
        public string IntermediarioTrasm_Usato { get { return _IntermediarioTrasm_Usato; } set { _IntermediarioTrasm_Usato = value; } }
        public string IntermediarioTrasm_CodFisc { get { return _IntermediarioTrasm_CodFisc; } set { _IntermediarioTrasm_CodFisc = value; } }
        public string IntermediarioTrasm_NumIscrCaf { get { return _IntermediarioTrasm_NumIscrCaf; } set { _IntermediarioTrasm_NumIscrCaf = value; } }
        /// <summary>
        /// Assigning null here makes AddParameters send DBNull. GetByReaderRow keeps the
        /// constructor's 0 when the column is NULL.
        /// </summary>
        public short? IntermediarioTrasm_ImpegnoTrasm { get { return _IntermediarioTrasm_ImpegnoTrasm; } set { _IntermediarioTrasm_ImpegnoTrasm = value; } }
        public DateTime? IntermediarioTrasm_DataImpegno { get { return _IntermediarioTrasm_DataImpegno; } set { _IntermediarioTrasm_DataImpegno = value; } }
        /// <summary>
        /// Text view over _IntermediarioTrasm_DataImpegno, converted in both directions by
        /// TnetConvert. Assigning it replaces the DateTime? value that AddParameters sends as
        /// SqlDbType.DateTime.
        /// </summary>
        public string IntermediarioTrasm_DataImpegno_Str { get { return TnetConvert.ToDataString(_IntermediarioTrasm_DataImpegno); } set { _IntermediarioTrasm_DataImpegno = TnetConvert.ToDatetimeOrNull(value); } }
        public string LuogoCons_ComuneStato { get { return _LuogoCons_ComuneStato; } set { _LuogoCons_ComuneStato = value; } }
        public string LuogoCons_Provincia { get { return _LuogoCons_Provincia; } set { _LuogoCons_Provincia = value; } }
        public string LuogoCons_FrazVia { get { return _LuogoCons_FrazVia; } set { _LuogoCons_FrazVia = value; } }
        public string LuogoCons_NumCivico { get { return _LuogoCons_NumCivico; } set { _LuogoCons_NumCivico = value; } }
        public string LuogoCons_Cap { get { return _LuogoCons_Cap; } set { _LuogoCons_Cap = value; } }
        /// <summary>
        /// Pass-through for the VAT-number column. Verifica limits it to 16 characters.
        /// </summary>
        public string TitContab_PartitaIva { get { return _TitContab_PartitaIva; } set { _TitContab_PartitaIva = value; } }
        public string UtenteBFResponsabileConservazione { get { return _UtenteBFResponsabileConservazione; } set { _UtenteBFResponsabileConservazione = value; } }
        public string RespFormazPdV_Nome { get { return _RespFormazPdV_Nome; } set { _RespFormazPdV_Nome = value; } }
        public string RespFormazPdV_Cognome { get { return _RespFormazPdV_Cognome; } set { _RespFormazPdV_Cognome = value; } }
        public string RespFormazPdV_CodFiscale { get { return _RespFormazPdV_CodFiscale; } set { _RespFormazPdV_CodFiscale = value; } }
        /// <summary>
        /// The getter returns the stored array reference and the setter keeps the caller's array.
        /// Later changes to those bytes therefore show up in the entity and in the next insert or
        /// update.
        /// </summary>
        public byte[] TitContab_RelevantDocument { get { return _TitContab_RelevantDocument; } set { _TitContab_RelevantDocument = value; } }
        public byte[] RespConserv_RelevantDocument { get { return _RespConserv_RelevantDocument; } set { _RespConserv_RelevantDocument = value; } }
        public string AutorizedSigned_CodFiscale { get { return _AutorizedSigned_CodFiscale; } set { _AutorizedSigned_CodFiscale = value; } }
        public string AutorizedSigned_TipoSoggetto { get { return _AutorizedSigned_TipoSoggetto; } set { _AutorizedSigned_TipoSoggetto = value; } }
        public string AutorizedSigned_Cognome { get { return _AutorizedSigned_Cognome; } set { _AutorizedSigned_Cognome = value; } }
        public string AutorizedSigned_Nome { get { return _AutorizedSigned_Nome; } set { _AutorizedSigned_Nome = value; } }
        public string AutorizedSigned_Sesso { get { return _AutorizedSigned_Sesso; } set { _AutorizedSigned_Sesso = value; } }
        public string AutorizedSigned_ComuneStatoNascita { get { return _AutorizedSigned_ComuneStatoNascita; } set { _AutorizedSigned_ComuneStatoNascita = value; } }
        public string AutorizedSigned_Provincia { get { return _AutorizedSigned_Provincia; } set { _AutorizedSigned_Provincia = value; } }
        public DateTime? AutorizedSigned_DataNascita { get { return _AutorizedSigned_DataNascita; } set { _AutorizedSigned_DataNascita = value; } }       
        /// <summary>
        /// Text view over _AutorizedSigned_DataNascita, written and read through the same
        /// TnetConvert pair as the other three _Str properties.
        /// </summary>
        public string AutorizedSigned_DataNascita_Str { get { return TnetConvert.ToDataString(_AutorizedSigned_DataNascita); } set { _AutorizedSigned_DataNascita = TnetConvert.ToDatetimeOrNull(value); } }
        public string AutorizedSigned_Denominazione { get { return _AutorizedSigned_Denominazione; } set { _AutorizedSigned_Denominazione = value; } }
        public string AutorizedSigned_DomFisc_ComuneStato { get { return _AutorizedSigned_DomFisc_ComuneStato; } set { _AutorizedSigned_DomFisc_ComuneStato = value; } }
        public string AutorizedSigned_DomFisc_Provincia { get { return _AutorizedSigned_DomFisc_Provincia; } set { _AutorizedSigned_DomFisc_Provincia = value; } }
        public string AutorizedSigned_DomFisc_FrazVia { get { return _AutorizedSigned_DomFisc_FrazVia; } set { _AutorizedSigned_DomFisc_FrazVia = value; } }
        public string AutorizedSigned_DomFisc_NumCivico { get { return _AutorizedSigned_DomFisc_NumCivico; } set { _AutorizedSigned_DomFisc_NumCivico = value; } }
        public string AutorizedSigned_DomFisc_Cap { get { return _AutorizedSigned_DomFisc_Cap; } set { _AutorizedSigned_DomFisc_Cap = value; } }
        /// <summary>
        /// The same reference semantics as the other two document properties apply. The file name
        /// lives in AutorizedSigned_RelevantDocument_NomeFile and is set independently.
        /// </summary>
        public byte[] AutorizedSigned_RelevantDocument { get { return _AutorizedSigned_RelevantDocument; } set { _AutorizedSigned_RelevantDocument = value; } }
        public string AutorizedSigned_Role { get { return _AutorizedSigned_Role; } set { _AutorizedSigned_Role = value; } }
        public string TitContab_Role { get { return _TitContab_Role; } set { _TitContab_Role = value; } }
        /// <summary>
        /// Pass-through. Verifica allows at most 10 characters.
        /// </summary>
        public string TitContab_CodiceUnivoco { get { return _TitContab_CodiceUnivoco; } set { _TitContab_CodiceUnivoco = value; } }
        /// <summary>
        /// File name stored beside TitContab_RelevantDocument in its own column. Either can be
        /// assigned without the other.
        /// </summary>
        public string TitContab_RelevantDocument_NomeFile { get { return _TitContab_RelevantDocument_NomeFile; } set { _TitContab_RelevantDocument_NomeFile = value; } }
        public string AutorizedSigned_RelevantDocument_NomeFile { get { return _AutorizedSigned_RelevantDocument_NomeFile; } set { _AutorizedSigned_RelevantDocument_NomeFile = value; } }
        public string RespConserv_RelevantDocument_NomeFile { get { return _RespConserv_RelevantDocument_NomeFile; } set { _RespConserv_RelevantDocument_NomeFile = value; } }

        /// <summary>
        /// Ritorna la data non nullable, se la data nullable ha valore lascia inalterato in caso contrario ritorna la data 1900-1-1
        /// per rappresentare un valore nullo
        /// Da usare in tutti gli elaborativi in cui non si vogliono gestire le date nullable
        /// </summary>
        public DateTime NN_TitContab_DataNascita { get { try { return Convert.ToDateTime(_TitContab_DataNascita); } catch { return new DateTime(1900, 01, 01); } } }
        /// <summary>
        /// Ritorna la data non nullable, se la data nullable ha valore lascia inalterato in caso contrario ritorna la data 1900-1-1
        /// per rappresentare un valore nullo
        /// Da usare in tutti gli elaborativi in cui non si vogliono gestire le date nullable
        /// </summary>
        public DateTime NN_RespConserv_DataNascita { get { try { return Convert.ToDateTime(_RespConserv_DataNascita); } catch { return new DateTime(1900, 01, 01); } } }
        /// <summary>
        /// Ritorna il valore non nullable, se il valore nullable ha valore lascia inalterato in caso contrario ritorna 0
        /// per rappresentare un valore nullo
        /// Da usare in tutti gli elaborativi in cui non si vogliono gestire i valori nullable
        /// </summary>
        public short NN_IntermediarioTrasm_ImpegnoTrasm { get { try { return Convert.ToInt16(_IntermediarioTrasm_ImpegnoTrasm); } catch { return 0; } } }
        /// <summary>
        /// Ritorna la data non nullable, se la data nullable ha valore lascia inalterato in caso contrario ritorna la data 1900-1-1
        /// per rappresentare un valore nullo
        /// Da usare in tutti gli elaborativi in cui non si vogliono gestire le date nullable
        /// </summary>
        public DateTime NN_IntermediarioTrasm_DataImpegno { get { try { return Convert.ToDateTime(_IntermediarioTrasm_DataImpegno); } catch { return new DateTime(1900, 01, 01); } } }
        /// <summary>
        /// Ritorna la data non nullable, se la data nullable ha valore lascia inalterato in caso contrario ritorna la data 1900-1-1
        /// per rappresentare un valore nullo
        /// Da usare in tutti gli elaborativi in cui non si vogliono gestire le date nullable
        /// </summary>
        public DateTime NN_AutorizedSigned_DataNascita { get { try { return Convert.ToDateTime(_AutorizedSigned_DataNascita); } catch { return new DateTime(1900, 01, 01); } } }

        /// <summary>
        /// Public setter, so a caller can mark an instance as stored, for example after Insert, or
        /// as new to force an INSERT on the next Save.
        /// </summary>
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }

        #endregion

        #region Constructor

        /// <summary>
        /// Builds an unsaved record. IsNew is true, and most text fields become empty strings so
        /// that AddParameters sends empty text rather than DBNull. GetByReaderRow also starts from
        /// this constructor, so these defaults are what a loaded record shows for NULL columns.
        /// </summary>
        public AS_ZalveNix_AnagrafiDitte()
        {
            // The constructor sets this first, so every instance built here and never loaded is
            // treated as new by Save.
            _IsNew = true;
            // Empty string rather than null, so an untouched description is written as empty text.
            _Descrizione = "";
            _TitContab_CodFiscale = "";
            // "F" and "M" are the starting one-character codes for TitContab subject type and sex.
            // RespConserv gets the same pair; AutorizedSigned gets empty strings.
            _TitContab_TipoSoggetto = "F";
            _TitContab_Cognome = "";
            _TitContab_Nome = "";
            _TitContab_Sesso = "M";
            _TitContab_ComuneStatoNascita = "";
            _TitContab_Provincia = "";
            // Parsing with the it-IT culture fixes the day/month order regardless of the machine's
            // culture; with "01/01/1900" both orders give 1 January 1900. The value lies inside
            // the SQL datetime range, which starts in 1753, so it can be sent as
            // SqlDbType.DateTime.
            _TitContab_DataNascita = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
            _TitContab_Denominazione = "";
            _TitContab_DomFisc_ComuneStato = "";
            _TitContab_DomFisc_Provincia = "";
            _TitContab_DomFisc_FrazVia = "";
            _TitContab_DomFisc_NumCivico = "";
            _TitContab_DomFisc_Cap = "";
            // "N" is the starting value of the one-character flag.
            _TitContab_FatturazioneElettronica = "N";
            _RespConserv_CodFiscale = "";
            // Same "F" default as for TitContab, so both groups start with the same subject type.
            _RespConserv_TipoSoggetto = "F";
            _RespConserv_Cognome = "";
            _RespConserv_Nome = "";
            _RespConserv_Sesso = "M";
            _RespConserv_ComuneStatoNascita = "";
            _RespConserv_Provincia = "";
            // The RespConserv birth date gets the same 1 January 1900 value, parsed the same way.
            _RespConserv_DataNascita = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
            _RespConserv_Denominazione = "";
            _RespConserv_DomFisc_ComuneStato = "";
            _RespConserv_DomFisc_Provincia = "";
            _RespConserv_DomFisc_FrazVia = "";
            _RespConserv_DomFisc_NumCivico = "";
            _RespConserv_DomFisc_Cap = "";
            _DatiTrasm_SoggettoObbTrasm = "";
            // The Usato flag starts at "N", matching the other one-character flags.
            _IntermediarioTrasm_Usato = "N";
            _IntermediarioTrasm_CodFisc = "";
            // Stored as the text "0", not an empty string. At one character it is within the
            // 5-character limit Verifica applies.
            _IntermediarioTrasm_NumIscrCaf = "0";
            // Starts at 0 rather than null, so an untouched record writes 0 to the SmallInt
            // column.
            _IntermediarioTrasm_ImpegnoTrasm = Convert.ToInt16(0);
            // The commitment date also starts at 1 January 1900 instead of null.
            _IntermediarioTrasm_DataImpegno = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
            _LuogoCons_ComuneStato = "";
            _LuogoCons_Provincia = "";
            _LuogoCons_FrazVia = "";
            _LuogoCons_NumCivico = "";
            _LuogoCons_Cap = "";
            _TitContab_PartitaIva = "";
            _RespFormazPdV_Nome = "";
            _RespFormazPdV_Cognome = "";
            _RespFormazPdV_CodFiscale = "";
            _AutorizedSigned_CodFiscale = "";
            // Unlike the other two subject groups, type starts empty here. Verifica skips empty
            // strings, so these pass validation and are written as empty text.
            _AutorizedSigned_TipoSoggetto = "";
            _AutorizedSigned_Cognome = "";
            _AutorizedSigned_Nome = "";
            _AutorizedSigned_Sesso = "";
            _AutorizedSigned_ComuneStatoNascita = "";
            _AutorizedSigned_Provincia = "";
            // AutorizedSigned birth date gets the same 1900 default even though its text fields
            // start empty.
            _AutorizedSigned_DataNascita = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
            _AutorizedSigned_Denominazione = "";
            _AutorizedSigned_DomFisc_ComuneStato = "";
            _AutorizedSigned_DomFisc_Provincia = "";
            _AutorizedSigned_DomFisc_FrazVia = "";
            _AutorizedSigned_DomFisc_NumCivico = "";
            _AutorizedSigned_DomFisc_Cap = "";
            _AutorizedSigned_Role = "";
            _TitContab_Role = "";
            _TitContab_CodiceUnivoco = "";
            _TitContab_RelevantDocument_NomeFile = "";
            _AutorizedSigned_RelevantDocument_NomeFile = "";
            // Last default in the body. Fields this body does not assign (Codice,
            // UtenteBFResponsabileConservazione and the three byte arrays) keep the language
            // default null.
            _RespConserv_RelevantDocument_NomeFile = "";
        }
        #endregion

        #region Db accessor metods

        /// <summary>
        /// Wraps the SQL text in a parameterless SqlCommand and delegates. The text is pasted into
        /// a larger statement, so it must be a single SELECT that can stand as a subquery.
        /// </summary>
        public static List<AS_ZalveNix_AnagrafiDitte> GetBySerialization(string sql)
        {
            return GetBySerialization(new SqlCommand(sql));
        }
        
        /// <summary>
        /// Rewrites cmd.CommandText in place, so passing the same command twice wraps the query
        /// twice. Parameters already on cmd stay attached and still apply to the inner query. The
        /// result list has one element per row, and each element comes back with IsNew false.
        /// </summary>
        public static List<AS_ZalveNix_AnagrafiDitte> GetBySerialization(SqlCommand cmd)
        {
            // The caller's query becomes a subquery that SQL Server renders as one XML string, one
            // AS_ZalveNix_AnagrafiDitte element per row with each column as a child element.
            // ISNULL turns a result with no rows into an empty array element, so the deserializer
            // returns an empty list rather than failing on NULL.
            cmd.CommandText = "SELECT '<ArrayOfAS_ZalveNix_AnagrafiDitte>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_ZalveNix_AnagrafiDitte'), ELEMENTS), '') + '</ArrayOfAS_ZalveNix_AnagrafiDitte>' array";

            // TnetSql.ExecuteScalar yields the single column aliased array, which holds the whole
            // XML document as one string.
            string xml = Convert.ToString (TnetSql.ExecuteScalar(cmd));

            // A root ArrayOfAS_ZalveNix_AnagrafiDitte with one AS_ZalveNix_AnagrafiDitte child per
            // row is the shape XmlSerializer uses for a List of this type. ELEMENTS writes each
            // column as a child named after the column, so column names must equal property names
            // to be filled. Under ELEMENTS a NULL column produces no child element at all.
            // Example: a row with Codice A1 becomes
            // <AS_ZalveNix_AnagrafiDitte><Codice>A1</Codice>…</AS_ZalveNix_AnagrafiDitte>.
            List<AS_ZalveNix_AnagrafiDitte> list = (List<AS_ZalveNix_AnagrafiDitte>)TnetByteArray.StringToObject(typeof(List<AS_ZalveNix_AnagrafiDitte>), xml);
            // Loaded rows already exist in the table. Marking them stored makes a later Save issue
            // UPDATE … WHERE Codice = @Codice instead of INSERT.
            list.ForEach(a => { a.IsNew = false; });

            return list;
        }

        /// <summary>
        /// Same path as GetBySerialization(string), except that it ends in
        /// TnetSql.ExecuteScalarNoTimeout.
        /// </summary>
        public static List<AS_ZalveNix_AnagrafiDitte> GetBySerializationNoTimeout(string sql)
        {
            return GetBySerializationNoTimeout(new SqlCommand(sql));
        }

        /// <summary>
        /// Identical to GetBySerialization(SqlCommand) except for the TnetSql call that runs the
        /// command. A change to the XML wrapping must be made in both.
        /// </summary>
        public static List<AS_ZalveNix_AnagrafiDitte> GetBySerializationNoTimeout(SqlCommand cmd)
        {
            // Same wrapping as in GetBySerialization; the change is made to the text on cmd
            // itself.
            cmd.CommandText = "SELECT '<ArrayOfAS_ZalveNix_AnagrafiDitte>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_ZalveNix_AnagrafiDitte'), ELEMENTS), '') + '</ArrayOfAS_ZalveNix_AnagrafiDitte>' array";

            string xml = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));

            List<AS_ZalveNix_AnagrafiDitte> list = (List<AS_ZalveNix_AnagrafiDitte>)TnetByteArray.StringToObject(typeof(List<AS_ZalveNix_AnagrafiDitte>), xml);
            // As in the other serialization loader, each deserialized row is marked as stored.
            list.ForEach(a => { a.IsNew = false; });

            return list;
        }

        /// <summary>
        /// Copies one reader row into a new entity. Each column is read by name, so the reader must
        /// expose all of them, as SELECT * or SELECT AS_ZalveNix_AnagrafiDitte.* does; a missing
        /// name makes the indexer throw IndexOutOfRangeException. A NULL column is skipped and the
        /// constructor default survives. For example, a NULL TitContab_Sesso reads back as "M", a
        /// NULL date as 1 January 1900 and a NULL Codice as null.
        /// </summary>
        private static AS_ZalveNix_AnagrafiDitte GetByReaderRow (SqlDataReader rd)
        {
            AS_ZalveNix_AnagrafiDitte obj = new AS_ZalveNix_AnagrafiDitte();

            // Codice has no constructor default, so a NULL key stays null here.
            if (rd["Codice"] != DBNull.Value)
                obj.Codice = Convert.ToString (rd["Codice"]);
            if (rd["Descrizione"] != DBNull.Value)
                obj.Descrizione = Convert.ToString (rd["Descrizione"]);
            if (rd["TitContab_CodFiscale"] != DBNull.Value)
                obj.TitContab_CodFiscale = Convert.ToString (rd["TitContab_CodFiscale"]);
            if (rd["TitContab_TipoSoggetto"] != DBNull.Value)
                obj.TitContab_TipoSoggetto = Convert.ToString (rd["TitContab_TipoSoggetto"]);
            if (rd["TitContab_Cognome"] != DBNull.Value)
                obj.TitContab_Cognome = Convert.ToString (rd["TitContab_Cognome"]);
            if (rd["TitContab_Nome"] != DBNull.Value)
                obj.TitContab_Nome = Convert.ToString (rd["TitContab_Nome"]);
            if (rd["TitContab_Sesso"] != DBNull.Value)
                obj.TitContab_Sesso = Convert.ToString (rd["TitContab_Sesso"]);
            if (rd["TitContab_ComuneStatoNascita"] != DBNull.Value)
                obj.TitContab_ComuneStatoNascita = Convert.ToString (rd["TitContab_ComuneStatoNascita"]);
            if (rd["TitContab_Provincia"] != DBNull.Value)
                obj.TitContab_Provincia = Convert.ToString (rd["TitContab_Provincia"]);
            // Date columns arrive as DateTime boxed in object, and Convert.ToDateTime unboxes
            // them. Only non-NULL values reach this call.
            if (rd["TitContab_DataNascita"] != DBNull.Value)
                obj.TitContab_DataNascita = Convert.ToDateTime(rd["TitContab_DataNascita"]);
            if (rd["TitContab_Denominazione"] != DBNull.Value)
                obj.TitContab_Denominazione = Convert.ToString (rd["TitContab_Denominazione"]);
            if (rd["TitContab_DomFisc_ComuneStato"] != DBNull.Value)
                obj.TitContab_DomFisc_ComuneStato = Convert.ToString (rd["TitContab_DomFisc_ComuneStato"]);
            if (rd["TitContab_DomFisc_Provincia"] != DBNull.Value)
                obj.TitContab_DomFisc_Provincia = Convert.ToString (rd["TitContab_DomFisc_Provincia"]);
            if (rd["TitContab_DomFisc_FrazVia"] != DBNull.Value)
                obj.TitContab_DomFisc_FrazVia = Convert.ToString (rd["TitContab_DomFisc_FrazVia"]);
            if (rd["TitContab_DomFisc_NumCivico"] != DBNull.Value)
                obj.TitContab_DomFisc_NumCivico = Convert.ToString (rd["TitContab_DomFisc_NumCivico"]);
            if (rd["TitContab_DomFisc_Cap"] != DBNull.Value)
                obj.TitContab_DomFisc_Cap = Convert.ToString (rd["TitContab_DomFisc_Cap"]);
            // Flags are copied as text. A stored value of any length is accepted here, because
            // Verifica runs only when writing.
            if (rd["TitContab_FatturazioneElettronica"] != DBNull.Value)
                obj.TitContab_FatturazioneElettronica = Convert.ToString (rd["TitContab_FatturazioneElettronica"]);
            if (rd["RespConserv_CodFiscale"] != DBNull.Value)
                obj.RespConserv_CodFiscale = Convert.ToString (rd["RespConserv_CodFiscale"]);
            if (rd["RespConserv_TipoSoggetto"] != DBNull.Value)
                obj.RespConserv_TipoSoggetto = Convert.ToString (rd["RespConserv_TipoSoggetto"]);
            if (rd["RespConserv_Cognome"] != DBNull.Value)
                obj.RespConserv_Cognome = Convert.ToString (rd["RespConserv_Cognome"]);
            if (rd["RespConserv_Nome"] != DBNull.Value)
                obj.RespConserv_Nome = Convert.ToString (rd["RespConserv_Nome"]);
            if (rd["RespConserv_Sesso"] != DBNull.Value)
                obj.RespConserv_Sesso = Convert.ToString (rd["RespConserv_Sesso"]);
            if (rd["RespConserv_ComuneStatoNascita"] != DBNull.Value)
                obj.RespConserv_ComuneStatoNascita = Convert.ToString (rd["RespConserv_ComuneStatoNascita"]);
            if (rd["RespConserv_Provincia"] != DBNull.Value)
                obj.RespConserv_Provincia = Convert.ToString (rd["RespConserv_Provincia"]);
            // Same NULL rule as the other dates: a NULL keeps 1 January 1900, not null.
            if (rd["RespConserv_DataNascita"] != DBNull.Value)
                obj.RespConserv_DataNascita = Convert.ToDateTime(rd["RespConserv_DataNascita"]);
            if (rd["RespConserv_Denominazione"] != DBNull.Value)
                obj.RespConserv_Denominazione = Convert.ToString (rd["RespConserv_Denominazione"]);
            if (rd["RespConserv_DomFisc_ComuneStato"] != DBNull.Value)
                obj.RespConserv_DomFisc_ComuneStato = Convert.ToString (rd["RespConserv_DomFisc_ComuneStato"]);
            if (rd["RespConserv_DomFisc_Provincia"] != DBNull.Value)
                obj.RespConserv_DomFisc_Provincia = Convert.ToString (rd["RespConserv_DomFisc_Provincia"]);
            if (rd["RespConserv_DomFisc_FrazVia"] != DBNull.Value)
                obj.RespConserv_DomFisc_FrazVia = Convert.ToString (rd["RespConserv_DomFisc_FrazVia"]);
            if (rd["RespConserv_DomFisc_NumCivico"] != DBNull.Value)
                obj.RespConserv_DomFisc_NumCivico = Convert.ToString (rd["RespConserv_DomFisc_NumCivico"]);
            if (rd["RespConserv_DomFisc_Cap"] != DBNull.Value)
                obj.RespConserv_DomFisc_Cap = Convert.ToString (rd["RespConserv_DomFisc_Cap"]);
            if (rd["DatiTrasm_SoggettoObbTrasm"] != DBNull.Value)
                obj.DatiTrasm_SoggettoObbTrasm = Convert.ToString (rd["DatiTrasm_SoggettoObbTrasm"]);
            if (rd["IntermediarioTrasm_Usato"] != DBNull.Value)
                obj.IntermediarioTrasm_Usato = Convert.ToString (rd["IntermediarioTrasm_Usato"]);
            if (rd["IntermediarioTrasm_CodFisc"] != DBNull.Value)
                obj.IntermediarioTrasm_CodFisc = Convert.ToString (rd["IntermediarioTrasm_CodFisc"]);
            if (rd["IntermediarioTrasm_NumIscrCaf"] != DBNull.Value)
                obj.IntermediarioTrasm_NumIscrCaf = Convert.ToString (rd["IntermediarioTrasm_NumIscrCaf"]);
            // Convert.ToInt16 accepts the boxed SmallInt value. A numeric outside the short range
            // would throw OverflowException.
            if (rd["IntermediarioTrasm_ImpegnoTrasm"] != DBNull.Value)
                obj.IntermediarioTrasm_ImpegnoTrasm = Convert.ToInt16(rd["IntermediarioTrasm_ImpegnoTrasm"]);
            if (rd["IntermediarioTrasm_DataImpegno"] != DBNull.Value)
                obj.IntermediarioTrasm_DataImpegno = Convert.ToDateTime(rd["IntermediarioTrasm_DataImpegno"]);
            if (rd["LuogoCons_ComuneStato"] != DBNull.Value)
                obj.LuogoCons_ComuneStato = Convert.ToString (rd["LuogoCons_ComuneStato"]);
            if (rd["LuogoCons_Provincia"] != DBNull.Value)
                obj.LuogoCons_Provincia = Convert.ToString (rd["LuogoCons_Provincia"]);
            if (rd["LuogoCons_FrazVia"] != DBNull.Value)
                obj.LuogoCons_FrazVia = Convert.ToString (rd["LuogoCons_FrazVia"]);
            if (rd["LuogoCons_NumCivico"] != DBNull.Value)
                obj.LuogoCons_NumCivico = Convert.ToString (rd["LuogoCons_NumCivico"]);
            if (rd["LuogoCons_Cap"] != DBNull.Value)
                obj.LuogoCons_Cap = Convert.ToString (rd["LuogoCons_Cap"]);
            if (rd["TitContab_PartitaIva"] != DBNull.Value)
                obj.TitContab_PartitaIva = Convert.ToString (rd["TitContab_PartitaIva"]);
            if (rd["UtenteBFResponsabileConservazione"] != DBNull.Value)
                obj.UtenteBFResponsabileConservazione = Convert.ToString (rd["UtenteBFResponsabileConservazione"]);
            if (rd["RespFormazPdV_Nome"] != DBNull.Value)
                obj.RespFormazPdV_Nome = Convert.ToString (rd["RespFormazPdV_Nome"]);
            if (rd["RespFormazPdV_Cognome"] != DBNull.Value)
                obj.RespFormazPdV_Cognome = Convert.ToString (rd["RespFormazPdV_Cognome"]);
            if (rd["RespFormazPdV_CodFiscale"] != DBNull.Value)
                obj.RespFormazPdV_CodFiscale = Convert.ToString (rd["RespFormazPdV_CodFiscale"]);
            // VarBinary columns come back as byte[], so a direct cast is used instead of Convert.
            if (rd["TitContab_RelevantDocument"] != DBNull.Value)
                obj.TitContab_RelevantDocument = (byte[])rd["TitContab_RelevantDocument"];
            if (rd["RespConserv_RelevantDocument"] != DBNull.Value)
                obj.RespConserv_RelevantDocument = (byte[])rd["RespConserv_RelevantDocument"];
            if (rd["AutorizedSigned_CodFiscale"] != DBNull.Value)
                obj.AutorizedSigned_CodFiscale = Convert.ToString (rd["AutorizedSigned_CodFiscale"]);
            if (rd["AutorizedSigned_TipoSoggetto"] != DBNull.Value)
                obj.AutorizedSigned_TipoSoggetto = Convert.ToString (rd["AutorizedSigned_TipoSoggetto"]);
            if (rd["AutorizedSigned_Cognome"] != DBNull.Value)
                obj.AutorizedSigned_Cognome = Convert.ToString (rd["AutorizedSigned_Cognome"]);
            if (rd["AutorizedSigned_Nome"] != DBNull.Value)
                obj.AutorizedSigned_Nome = Convert.ToString (rd["AutorizedSigned_Nome"]);
            if (rd["AutorizedSigned_Sesso"] != DBNull.Value)
                obj.AutorizedSigned_Sesso = Convert.ToString (rd["AutorizedSigned_Sesso"]);
            if (rd["AutorizedSigned_ComuneStatoNascita"] != DBNull.Value)
                obj.AutorizedSigned_ComuneStatoNascita = Convert.ToString (rd["AutorizedSigned_ComuneStatoNascita"]);
            if (rd["AutorizedSigned_Provincia"] != DBNull.Value)
                obj.AutorizedSigned_Provincia = Convert.ToString (rd["AutorizedSigned_Provincia"]);
            // The AutorizedSigned date follows the same pattern; a NULL column leaves the 1900
            // default in place.
            if (rd["AutorizedSigned_DataNascita"] != DBNull.Value)
                obj.AutorizedSigned_DataNascita = Convert.ToDateTime(rd["AutorizedSigned_DataNascita"]);
            if (rd["AutorizedSigned_Denominazione"] != DBNull.Value)
                obj.AutorizedSigned_Denominazione = Convert.ToString (rd["AutorizedSigned_Denominazione"]);
            if (rd["AutorizedSigned_DomFisc_ComuneStato"] != DBNull.Value)
                obj.AutorizedSigned_DomFisc_ComuneStato = Convert.ToString (rd["AutorizedSigned_DomFisc_ComuneStato"]);
            if (rd["AutorizedSigned_DomFisc_Provincia"] != DBNull.Value)
                obj.AutorizedSigned_DomFisc_Provincia = Convert.ToString (rd["AutorizedSigned_DomFisc_Provincia"]);
            if (rd["AutorizedSigned_DomFisc_FrazVia"] != DBNull.Value)
                obj.AutorizedSigned_DomFisc_FrazVia = Convert.ToString (rd["AutorizedSigned_DomFisc_FrazVia"]);
            if (rd["AutorizedSigned_DomFisc_NumCivico"] != DBNull.Value)
                obj.AutorizedSigned_DomFisc_NumCivico = Convert.ToString (rd["AutorizedSigned_DomFisc_NumCivico"]);
            if (rd["AutorizedSigned_DomFisc_Cap"] != DBNull.Value)
                obj.AutorizedSigned_DomFisc_Cap = Convert.ToString (rd["AutorizedSigned_DomFisc_Cap"]);
            // Third document column, cast the same way. A NULL leaves the property null, because
            // the constructor sets no array.
            if (rd["AutorizedSigned_RelevantDocument"] != DBNull.Value)
                obj.AutorizedSigned_RelevantDocument = (byte[])rd["AutorizedSigned_RelevantDocument"];
            if (rd["AutorizedSigned_Role"] != DBNull.Value)
                obj.AutorizedSigned_Role = Convert.ToString (rd["AutorizedSigned_Role"]);
            if (rd["TitContab_Role"] != DBNull.Value)
                obj.TitContab_Role = Convert.ToString (rd["TitContab_Role"]);
            if (rd["TitContab_CodiceUnivoco"] != DBNull.Value)
                obj.TitContab_CodiceUnivoco = Convert.ToString (rd["TitContab_CodiceUnivoco"]);
            if (rd["TitContab_RelevantDocument_NomeFile"] != DBNull.Value)
                obj.TitContab_RelevantDocument_NomeFile = Convert.ToString (rd["TitContab_RelevantDocument_NomeFile"]);
            if (rd["AutorizedSigned_RelevantDocument_NomeFile"] != DBNull.Value)
                obj.AutorizedSigned_RelevantDocument_NomeFile = Convert.ToString (rd["AutorizedSigned_RelevantDocument_NomeFile"]);
            // Last column read. The order of these reads does not matter, because each is looked
            // up by name.
            if (rd["RespConserv_RelevantDocument_NomeFile"] != DBNull.Value)
                obj.RespConserv_RelevantDocument_NomeFile = Convert.ToString (rd["RespConserv_RelevantDocument_NomeFile"]);
            // The row came from the table, so a Save on this instance updates rather than inserts.
            obj.IsNew = false;

            return obj;
        } 

        /// <summary>
        /// Accepts only a comma-separated list of column names (plain, dotted or bracketed), each
        /// optionally followed by ASC or DESC, such as "Codice, [Descrizione] DESC". Anything else
        /// makes it throw ArgumentException. Null or empty input
        /// is returned unchanged.
        /// </summary>
        private static string CheckColsOrder(string colsOrder)
        {
            // Validation runs before the text is concatenated into ORDER BY in
            // GetAllCollection_Ord and GetAllDatatable_Ord. The message carries the rejected text
            // back to the caller.
            if (!String.IsNullOrEmpty(colsOrder) && !Regex.IsMatch(colsOrder, TnetSql.ColonneOrdinamento))
                throw new ArgumentException("Ordinamento non valido: " + colsOrder);
            return colsOrder;
        }

        /// <summary>
        /// Reads every row with SELECT *, which supplies all the columns GetByReaderRow asks for by
        /// name.
        /// </summary>
        public static AS_ZalveNix_AnagrafiDitte_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_ZalveNix_AnagrafiDitte "));
        }
        /// <summary>
        /// ColsOrder passes through CheckColsOrder first. An accepted value such as "Codice DESC"
        /// yields SELECT * FROM AS_ZalveNix_AnagrafiDitte ORDER BY Codice DESC, and a rejected one
        /// throws ArgumentException before any database access.
        /// </summary>
        public static AS_ZalveNix_AnagrafiDitte_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_ZalveNix_AnagrafiDitte ORDER BY " + CheckColsOrder(ColsOrder) + " "));
        }
        /// <summary>
        /// Returns raw rows through TnetSql.ExecuteReader, with no entity mapping and no IsNew
        /// handling.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_ZalveNix_AnagrafiDitte");
        }
        /// <summary>
        /// DataTable variant of GetAllCollection_Ord, behind the same CheckColsOrder check.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_ZalveNix_AnagrafiDitte ORDER BY " + CheckColsOrder(ColsOrder) + " ");
        }
        /// <summary>
        /// Runs cmd on a new connection built from TnetSql.ConnectionString and maps every row
        /// through GetByReaderRow into a new collection. The collection is returned even when no
        /// row matched, so callers test Count rather than null. The finally block closes the reader
        /// and connection whether reading succeeds or throws.
        /// </summary>
        public static AS_ZalveNix_AnagrafiDitte_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_ZalveNix_AnagrafiDitte_Collection coll = new AS_ZalveNix_AnagrafiDitte_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            // Any connection already on cmd is replaced, so callers only need to set the text and
            // parameters.
            cmd.Connection = cn;

            // Open is outside the try, so a connection failure propagates as thrown, without the
            // Exception wrapping applied below.
            cn.Open();
            // Limits the totaleRigheQuery lookup to the first row.
            bool firstRead = true;


            try
            {

                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (firstRead)
                    {
                        firstRead = false;
                        try
                        {
                            // A paging query may add a totaleRigheQuery column holding the full
                            // count. It is read once, from the first row, and cast straight to
                            // int. If the column is missing or not an int, the empty catch
                            // swallows the error and TotaleRighePerPaginazione keeps whatever
                            // value the collection starts with. Example: a page of 10 rows from a
                            // 250-row result, with totaleRigheQuery = 250 on each row, sets it to
                            // 250.
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }

                    // Rows are added in reader order, so any ORDER BY in cmd carries into the
                    // collection.
                    coll.Add(GetByReaderRow(rd));
                }

                // Returned from inside the try, so the finally block still closes the reader and
                // connection before the caller gets the collection.
                return coll;
            }
            catch (SqlException exs)
            {
                // Both handlers rethrow a plain Exception with the same message and the original
                // as InnerException. Callers that need the SqlException must look at
                // InnerException, because a catch for SqlException around this method will not
                // match.
                throw new Exception(exs.Message, exs);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed before the connection. rd stays null if ExecuteReader
                // threw, which is why it is tested.
                if (rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();
            }
        }
        
        /// <summary>
        /// Searches on Codice through AS_ZalveNix_AnagrafiDitte_Query and returns the first match,
        /// or null when there is none.
        /// </summary>
        public static AS_ZalveNix_AnagrafiDitte GetByPk( object par_Codice) 
        {
            AS_ZalveNix_AnagrafiDitte_Query qry = new AS_ZalveNix_AnagrafiDitte_Query();
            qry.AddWhereUguale("Codice", par_Codice);
            AS_ZalveNix_AnagrafiDitte_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll[0];
            }
            return null;
        }
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter p;
            
            
            // Only null becomes DBNull. An empty string is sent as an empty string, so the
            // constructor's "" defaults store empty text, not NULL.
            if (_Codice == null)
                p = new SqlParameter("@Codice", DBNull.Value);
            else
                p = new SqlParameter("@Codice", _Codice);
            
            // The type is set after the parameter is built. With no Size given, SqlClient takes
            // the size from the value.
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_Descrizione == null)
                p = new SqlParameter("@Descrizione", DBNull.Value);
            else
                p = new SqlParameter("@Descrizione", _Descrizione);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            // Text parameters from here on repeat the Codice pattern unchanged; only the name and
            // the backing field differ.
            if (_TitContab_CodFiscale == null)
                p = new SqlParameter("@TitContab_CodFiscale", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_CodFiscale", _TitContab_CodFiscale);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_TipoSoggetto == null)
                p = new SqlParameter("@TitContab_TipoSoggetto", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_TipoSoggetto", _TitContab_TipoSoggetto);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_Cognome == null)
                p = new SqlParameter("@TitContab_Cognome", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_Cognome", _TitContab_Cognome);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_Nome == null)
                p = new SqlParameter("@TitContab_Nome", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_Nome", _TitContab_Nome);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_Sesso == null)
                p = new SqlParameter("@TitContab_Sesso", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_Sesso", _TitContab_Sesso);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_ComuneStatoNascita == null)
                p = new SqlParameter("@TitContab_ComuneStatoNascita", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_ComuneStatoNascita", _TitContab_ComuneStatoNascita);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_Provincia == null)
                p = new SqlParameter("@TitContab_Provincia", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_Provincia", _TitContab_Provincia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            // When set, the nullable DateTime is passed as its value, so its 1 January 1900
            // default is written as a real date.
            if (_TitContab_DataNascita == null)
                p = new SqlParameter("@TitContab_DataNascita", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_DataNascita", _TitContab_DataNascita);
            
            // SqlDbType.DateTime accepts dates only from 1753 onward. A DateTime.MinValue here
            // would fail at execution, while 1900 dates pass.
            p.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(p);
            
            if (_TitContab_Denominazione == null)
                p = new SqlParameter("@TitContab_Denominazione", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_Denominazione", _TitContab_Denominazione);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_DomFisc_ComuneStato == null)
                p = new SqlParameter("@TitContab_DomFisc_ComuneStato", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_DomFisc_ComuneStato", _TitContab_DomFisc_ComuneStato);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_DomFisc_Provincia == null)
                p = new SqlParameter("@TitContab_DomFisc_Provincia", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_DomFisc_Provincia", _TitContab_DomFisc_Provincia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_DomFisc_FrazVia == null)
                p = new SqlParameter("@TitContab_DomFisc_FrazVia", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_DomFisc_FrazVia", _TitContab_DomFisc_FrazVia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_DomFisc_NumCivico == null)
                p = new SqlParameter("@TitContab_DomFisc_NumCivico", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_DomFisc_NumCivico", _TitContab_DomFisc_NumCivico);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_DomFisc_Cap == null)
                p = new SqlParameter("@TitContab_DomFisc_Cap", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_DomFisc_Cap", _TitContab_DomFisc_Cap);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_FatturazioneElettronica == null)
                p = new SqlParameter("@TitContab_FatturazioneElettronica", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_FatturazioneElettronica", _TitContab_FatturazioneElettronica);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_CodFiscale == null)
                p = new SqlParameter("@RespConserv_CodFiscale", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_CodFiscale", _RespConserv_CodFiscale);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_TipoSoggetto == null)
                p = new SqlParameter("@RespConserv_TipoSoggetto", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_TipoSoggetto", _RespConserv_TipoSoggetto);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_Cognome == null)
                p = new SqlParameter("@RespConserv_Cognome", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_Cognome", _RespConserv_Cognome);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_Nome == null)
                p = new SqlParameter("@RespConserv_Nome", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_Nome", _RespConserv_Nome);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_Sesso == null)
                p = new SqlParameter("@RespConserv_Sesso", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_Sesso", _RespConserv_Sesso);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_ComuneStatoNascita == null)
                p = new SqlParameter("@RespConserv_ComuneStatoNascita", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_ComuneStatoNascita", _RespConserv_ComuneStatoNascita);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_Provincia == null)
                p = new SqlParameter("@RespConserv_Provincia", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_Provincia", _RespConserv_Provincia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            // RespConserv date, sent with the same DateTime type and the same null rule.
            if (_RespConserv_DataNascita == null)
                p = new SqlParameter("@RespConserv_DataNascita", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_DataNascita", _RespConserv_DataNascita);
            
            p.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_Denominazione == null)
                p = new SqlParameter("@RespConserv_Denominazione", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_Denominazione", _RespConserv_Denominazione);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_DomFisc_ComuneStato == null)
                p = new SqlParameter("@RespConserv_DomFisc_ComuneStato", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_DomFisc_ComuneStato", _RespConserv_DomFisc_ComuneStato);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_DomFisc_Provincia == null)
                p = new SqlParameter("@RespConserv_DomFisc_Provincia", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_DomFisc_Provincia", _RespConserv_DomFisc_Provincia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_DomFisc_FrazVia == null)
                p = new SqlParameter("@RespConserv_DomFisc_FrazVia", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_DomFisc_FrazVia", _RespConserv_DomFisc_FrazVia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_DomFisc_NumCivico == null)
                p = new SqlParameter("@RespConserv_DomFisc_NumCivico", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_DomFisc_NumCivico", _RespConserv_DomFisc_NumCivico);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_DomFisc_Cap == null)
                p = new SqlParameter("@RespConserv_DomFisc_Cap", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_DomFisc_Cap", _RespConserv_DomFisc_Cap);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_DatiTrasm_SoggettoObbTrasm == null)
                p = new SqlParameter("@DatiTrasm_SoggettoObbTrasm", DBNull.Value);
            else
                p = new SqlParameter("@DatiTrasm_SoggettoObbTrasm", _DatiTrasm_SoggettoObbTrasm);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_IntermediarioTrasm_Usato == null)
                p = new SqlParameter("@IntermediarioTrasm_Usato", DBNull.Value);
            else
                p = new SqlParameter("@IntermediarioTrasm_Usato", _IntermediarioTrasm_Usato);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_IntermediarioTrasm_CodFisc == null)
                p = new SqlParameter("@IntermediarioTrasm_CodFisc", DBNull.Value);
            else
                p = new SqlParameter("@IntermediarioTrasm_CodFisc", _IntermediarioTrasm_CodFisc);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_IntermediarioTrasm_NumIscrCaf == null)
                p = new SqlParameter("@IntermediarioTrasm_NumIscrCaf", DBNull.Value);
            else
                p = new SqlParameter("@IntermediarioTrasm_NumIscrCaf", _IntermediarioTrasm_NumIscrCaf);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_IntermediarioTrasm_ImpegnoTrasm == null)
                p = new SqlParameter("@IntermediarioTrasm_ImpegnoTrasm", DBNull.Value);
            else
                p = new SqlParameter("@IntermediarioTrasm_ImpegnoTrasm", _IntermediarioTrasm_ImpegnoTrasm);
            
            // SmallInt carries the short? value; null goes as DBNull.
            p.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(p);
            
            if (_IntermediarioTrasm_DataImpegno == null)
                p = new SqlParameter("@IntermediarioTrasm_DataImpegno", DBNull.Value);
            else
                p = new SqlParameter("@IntermediarioTrasm_DataImpegno", _IntermediarioTrasm_DataImpegno);
            
            p.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(p);
            
            if (_LuogoCons_ComuneStato == null)
                p = new SqlParameter("@LuogoCons_ComuneStato", DBNull.Value);
            else
                p = new SqlParameter("@LuogoCons_ComuneStato", _LuogoCons_ComuneStato);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_LuogoCons_Provincia == null)
                p = new SqlParameter("@LuogoCons_Provincia", DBNull.Value);
            else
                p = new SqlParameter("@LuogoCons_Provincia", _LuogoCons_Provincia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_LuogoCons_FrazVia == null)
                p = new SqlParameter("@LuogoCons_FrazVia", DBNull.Value);
            else
                p = new SqlParameter("@LuogoCons_FrazVia", _LuogoCons_FrazVia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_LuogoCons_NumCivico == null)
                p = new SqlParameter("@LuogoCons_NumCivico", DBNull.Value);
            else
                p = new SqlParameter("@LuogoCons_NumCivico", _LuogoCons_NumCivico);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_LuogoCons_Cap == null)
                p = new SqlParameter("@LuogoCons_Cap", DBNull.Value);
            else
                p = new SqlParameter("@LuogoCons_Cap", _LuogoCons_Cap);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_PartitaIva == null)
                p = new SqlParameter("@TitContab_PartitaIva", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_PartitaIva", _TitContab_PartitaIva);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_UtenteBFResponsabileConservazione == null)
                p = new SqlParameter("@UtenteBFResponsabileConservazione", DBNull.Value);
            else
                p = new SqlParameter("@UtenteBFResponsabileConservazione", _UtenteBFResponsabileConservazione);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespFormazPdV_Nome == null)
                p = new SqlParameter("@RespFormazPdV_Nome", DBNull.Value);
            else
                p = new SqlParameter("@RespFormazPdV_Nome", _RespFormazPdV_Nome);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespFormazPdV_Cognome == null)
                p = new SqlParameter("@RespFormazPdV_Cognome", DBNull.Value);
            else
                p = new SqlParameter("@RespFormazPdV_Cognome", _RespFormazPdV_Cognome);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_RespFormazPdV_CodFiscale == null)
                p = new SqlParameter("@RespFormazPdV_CodFiscale", DBNull.Value);
            else
                p = new SqlParameter("@RespFormazPdV_CodFiscale", _RespFormazPdV_CodFiscale);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_RelevantDocument == null)
                p = new SqlParameter("@TitContab_RelevantDocument", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_RelevantDocument", _TitContab_RelevantDocument);
            
            // VarBinary without a Size lets the parameter take the length of the array.
            p.SqlDbType = SqlDbType.VarBinary;
            cmd.Parameters.Add(p);
            
            if (_RespConserv_RelevantDocument == null)
                p = new SqlParameter("@RespConserv_RelevantDocument", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_RelevantDocument", _RespConserv_RelevantDocument);
            
            p.SqlDbType = SqlDbType.VarBinary;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_CodFiscale == null)
                p = new SqlParameter("@AutorizedSigned_CodFiscale", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_CodFiscale", _AutorizedSigned_CodFiscale);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_TipoSoggetto == null)
                p = new SqlParameter("@AutorizedSigned_TipoSoggetto", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_TipoSoggetto", _AutorizedSigned_TipoSoggetto);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_Cognome == null)
                p = new SqlParameter("@AutorizedSigned_Cognome", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_Cognome", _AutorizedSigned_Cognome);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_Nome == null)
                p = new SqlParameter("@AutorizedSigned_Nome", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_Nome", _AutorizedSigned_Nome);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_Sesso == null)
                p = new SqlParameter("@AutorizedSigned_Sesso", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_Sesso", _AutorizedSigned_Sesso);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_ComuneStatoNascita == null)
                p = new SqlParameter("@AutorizedSigned_ComuneStatoNascita", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_ComuneStatoNascita", _AutorizedSigned_ComuneStatoNascita);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_Provincia == null)
                p = new SqlParameter("@AutorizedSigned_Provincia", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_Provincia", _AutorizedSigned_Provincia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            // AutorizedSigned date, the last DateTime parameter, handled like the other three.
            if (_AutorizedSigned_DataNascita == null)
                p = new SqlParameter("@AutorizedSigned_DataNascita", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_DataNascita", _AutorizedSigned_DataNascita);
            
            p.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_Denominazione == null)
                p = new SqlParameter("@AutorizedSigned_Denominazione", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_Denominazione", _AutorizedSigned_Denominazione);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_DomFisc_ComuneStato == null)
                p = new SqlParameter("@AutorizedSigned_DomFisc_ComuneStato", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_DomFisc_ComuneStato", _AutorizedSigned_DomFisc_ComuneStato);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_DomFisc_Provincia == null)
                p = new SqlParameter("@AutorizedSigned_DomFisc_Provincia", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_DomFisc_Provincia", _AutorizedSigned_DomFisc_Provincia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_DomFisc_FrazVia == null)
                p = new SqlParameter("@AutorizedSigned_DomFisc_FrazVia", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_DomFisc_FrazVia", _AutorizedSigned_DomFisc_FrazVia);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_DomFisc_NumCivico == null)
                p = new SqlParameter("@AutorizedSigned_DomFisc_NumCivico", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_DomFisc_NumCivico", _AutorizedSigned_DomFisc_NumCivico);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_DomFisc_Cap == null)
                p = new SqlParameter("@AutorizedSigned_DomFisc_Cap", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_DomFisc_Cap", _AutorizedSigned_DomFisc_Cap);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            // The third document follows the same VarBinary rule; a null array is written as NULL.
            if (_AutorizedSigned_RelevantDocument == null)
                p = new SqlParameter("@AutorizedSigned_RelevantDocument", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_RelevantDocument", _AutorizedSigned_RelevantDocument);
            
            p.SqlDbType = SqlDbType.VarBinary;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_Role == null)
                p = new SqlParameter("@AutorizedSigned_Role", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_Role", _AutorizedSigned_Role);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_Role == null)
                p = new SqlParameter("@TitContab_Role", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_Role", _TitContab_Role);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_CodiceUnivoco == null)
                p = new SqlParameter("@TitContab_CodiceUnivoco", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_CodiceUnivoco", _TitContab_CodiceUnivoco);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_TitContab_RelevantDocument_NomeFile == null)
                p = new SqlParameter("@TitContab_RelevantDocument_NomeFile", DBNull.Value);
            else
                p = new SqlParameter("@TitContab_RelevantDocument_NomeFile", _TitContab_RelevantDocument_NomeFile);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            if (_AutorizedSigned_RelevantDocument_NomeFile == null)
                p = new SqlParameter("@AutorizedSigned_RelevantDocument_NomeFile", DBNull.Value);
            else
                p = new SqlParameter("@AutorizedSigned_RelevantDocument_NomeFile", _AutorizedSigned_RelevantDocument_NomeFile);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            // Last parameter. Its name is the final entry in both the INSERT and the UPDATE text.
            if (_RespConserv_RelevantDocument_NomeFile == null)
                p = new SqlParameter("@RespConserv_RelevantDocument_NomeFile", DBNull.Value);
            else
                p = new SqlParameter("@RespConserv_RelevantDocument_NomeFile", _RespConserv_RelevantDocument_NomeFile);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
        }

        /// <summary>
        /// Validates lengths with Verifica, then builds an INSERT for every column from
        /// AddParameters. The command carries no connection: Insert hands it to
        /// TnetSql.ExecuteNonQuery, and GetSaveCommand returns it to callers that run it
        /// themselves. A Verifica failure throws before any SqlCommand exists.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            
            AddParameters(cmd);
            
            // The column list and the VALUES list are in the same order, and each value is a
            // parameter from AddParameters. Adding a column means touching the field, property,
            // constructor, GetByReaderRow, AddParameters, this INSERT, the UPDATE, Verifica,
            // GetLength and Columns.
            cmd.CommandText = "INSERT INTO AS_ZalveNix_AnagrafiDitte(Codice, Descrizione, TitContab_CodFiscale, TitContab_TipoSoggetto, TitContab_Cognome, TitContab_Nome, TitContab_Sesso, TitContab_ComuneStatoNascita, TitContab_Provincia, TitContab_DataNascita, TitContab_Denominazione, TitContab_DomFisc_ComuneStato, TitContab_DomFisc_Provincia, TitContab_DomFisc_FrazVia, TitContab_DomFisc_NumCivico, TitContab_DomFisc_Cap, TitContab_FatturazioneElettronica, RespConserv_CodFiscale, RespConserv_TipoSoggetto, RespConserv_Cognome, RespConserv_Nome, RespConserv_Sesso, RespConserv_ComuneStatoNascita, RespConserv_Provincia, RespConserv_DataNascita, RespConserv_Denominazione, RespConserv_DomFisc_ComuneStato, RespConserv_DomFisc_Provincia, RespConserv_DomFisc_FrazVia, RespConserv_DomFisc_NumCivico, RespConserv_DomFisc_Cap, DatiTrasm_SoggettoObbTrasm, IntermediarioTrasm_Usato, IntermediarioTrasm_CodFisc, IntermediarioTrasm_NumIscrCaf, IntermediarioTrasm_ImpegnoTrasm, IntermediarioTrasm_DataImpegno, LuogoCons_ComuneStato, LuogoCons_Provincia, LuogoCons_FrazVia, LuogoCons_NumCivico, LuogoCons_Cap, TitContab_PartitaIva, UtenteBFResponsabileConservazione, RespFormazPdV_Nome, RespFormazPdV_Cognome, RespFormazPdV_CodFiscale, TitContab_RelevantDocument, RespConserv_RelevantDocument, AutorizedSigned_CodFiscale, AutorizedSigned_TipoSoggetto, AutorizedSigned_Cognome, AutorizedSigned_Nome, AutorizedSigned_Sesso, AutorizedSigned_ComuneStatoNascita, AutorizedSigned_Provincia, AutorizedSigned_DataNascita, AutorizedSigned_Denominazione, AutorizedSigned_DomFisc_ComuneStato, AutorizedSigned_DomFisc_Provincia, AutorizedSigned_DomFisc_FrazVia, AutorizedSigned_DomFisc_NumCivico, AutorizedSigned_DomFisc_Cap, AutorizedSigned_RelevantDocument, AutorizedSigned_Role, TitContab_Role, TitContab_CodiceUnivoco, TitContab_RelevantDocument_NomeFile, AutorizedSigned_RelevantDocument_NomeFile, RespConserv_RelevantDocument_NomeFile) VALUES (@Codice, @Descrizione, @TitContab_CodFiscale, @TitContab_TipoSoggetto, @TitContab_Cognome, @TitContab_Nome, @TitContab_Sesso, @TitContab_ComuneStatoNascita, @TitContab_Provincia, @TitContab_DataNascita, @TitContab_Denominazione, @TitContab_DomFisc_ComuneStato, @TitContab_DomFisc_Provincia, @TitContab_DomFisc_FrazVia, @TitContab_DomFisc_NumCivico, @TitContab_DomFisc_Cap, @TitContab_FatturazioneElettronica, @RespConserv_CodFiscale, @RespConserv_TipoSoggetto, @RespConserv_Cognome, @RespConserv_Nome, @RespConserv_Sesso, @RespConserv_ComuneStatoNascita, @RespConserv_Provincia, @RespConserv_DataNascita, @RespConserv_Denominazione, @RespConserv_DomFisc_ComuneStato, @RespConserv_DomFisc_Provincia, @RespConserv_DomFisc_FrazVia, @RespConserv_DomFisc_NumCivico, @RespConserv_DomFisc_Cap, @DatiTrasm_SoggettoObbTrasm, @IntermediarioTrasm_Usato, @IntermediarioTrasm_CodFisc, @IntermediarioTrasm_NumIscrCaf, @IntermediarioTrasm_ImpegnoTrasm, @IntermediarioTrasm_DataImpegno, @LuogoCons_ComuneStato, @LuogoCons_Provincia, @LuogoCons_FrazVia, @LuogoCons_NumCivico, @LuogoCons_Cap, @TitContab_PartitaIva, @UtenteBFResponsabileConservazione, @RespFormazPdV_Nome, @RespFormazPdV_Cognome, @RespFormazPdV_CodFiscale, @TitContab_RelevantDocument, @RespConserv_RelevantDocument, @AutorizedSigned_CodFiscale, @AutorizedSigned_TipoSoggetto, @AutorizedSigned_Cognome, @AutorizedSigned_Nome, @AutorizedSigned_Sesso, @AutorizedSigned_ComuneStatoNascita, @AutorizedSigned_Provincia, @AutorizedSigned_DataNascita, @AutorizedSigned_Denominazione, @AutorizedSigned_DomFisc_ComuneStato, @AutorizedSigned_DomFisc_Provincia, @AutorizedSigned_DomFisc_FrazVia, @AutorizedSigned_DomFisc_NumCivico, @AutorizedSigned_DomFisc_Cap, @AutorizedSigned_RelevantDocument, @AutorizedSigned_Role, @TitContab_Role, @TitContab_CodiceUnivoco, @TitContab_RelevantDocument_NomeFile, @AutorizedSigned_RelevantDocument_NomeFile, @RespConserv_RelevantDocument_NomeFile)";
            return cmd;
        }       

        /// <summary>
        /// Returns whatever TnetSql.ExecuteNonQuery returns for the command. IsNew is left as it
        /// was, so set it to false before calling Save again on the same instance if an UPDATE is
        /// wanted.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        /// <summary>
        /// Same validation and parameters as the insert, but Codice appears only in the WHERE
        /// clause, so this command never changes the key itself. If no row has that Codice, the
        /// statement affects no rows and raises no error.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            
            AddParameters(cmd);
            
            // Every non-key column is overwritten, so values the instance holds at their defaults
            // replace what the row had. A partially filled instance therefore resets the other
            // columns.
            cmd.CommandText = "UPDATE AS_ZalveNix_AnagrafiDitte SET Descrizione = @Descrizione,TitContab_CodFiscale = @TitContab_CodFiscale,TitContab_TipoSoggetto = @TitContab_TipoSoggetto,TitContab_Cognome = @TitContab_Cognome,TitContab_Nome = @TitContab_Nome,TitContab_Sesso = @TitContab_Sesso,TitContab_ComuneStatoNascita = @TitContab_ComuneStatoNascita,TitContab_Provincia = @TitContab_Provincia,TitContab_DataNascita = @TitContab_DataNascita,TitContab_Denominazione = @TitContab_Denominazione,TitContab_DomFisc_ComuneStato = @TitContab_DomFisc_ComuneStato,TitContab_DomFisc_Provincia = @TitContab_DomFisc_Provincia,TitContab_DomFisc_FrazVia = @TitContab_DomFisc_FrazVia,TitContab_DomFisc_NumCivico = @TitContab_DomFisc_NumCivico,TitContab_DomFisc_Cap = @TitContab_DomFisc_Cap,TitContab_FatturazioneElettronica = @TitContab_FatturazioneElettronica,RespConserv_CodFiscale = @RespConserv_CodFiscale,RespConserv_TipoSoggetto = @RespConserv_TipoSoggetto,RespConserv_Cognome = @RespConserv_Cognome,RespConserv_Nome = @RespConserv_Nome,RespConserv_Sesso = @RespConserv_Sesso,RespConserv_ComuneStatoNascita = @RespConserv_ComuneStatoNascita,RespConserv_Provincia = @RespConserv_Provincia,RespConserv_DataNascita = @RespConserv_DataNascita,RespConserv_Denominazione = @RespConserv_Denominazione,RespConserv_DomFisc_ComuneStato = @RespConserv_DomFisc_ComuneStato,RespConserv_DomFisc_Provincia = @RespConserv_DomFisc_Provincia,RespConserv_DomFisc_FrazVia = @RespConserv_DomFisc_FrazVia,RespConserv_DomFisc_NumCivico = @RespConserv_DomFisc_NumCivico,RespConserv_DomFisc_Cap = @RespConserv_DomFisc_Cap,DatiTrasm_SoggettoObbTrasm = @DatiTrasm_SoggettoObbTrasm,IntermediarioTrasm_Usato = @IntermediarioTrasm_Usato,IntermediarioTrasm_CodFisc = @IntermediarioTrasm_CodFisc,IntermediarioTrasm_NumIscrCaf = @IntermediarioTrasm_NumIscrCaf,IntermediarioTrasm_ImpegnoTrasm = @IntermediarioTrasm_ImpegnoTrasm,IntermediarioTrasm_DataImpegno = @IntermediarioTrasm_DataImpegno,LuogoCons_ComuneStato = @LuogoCons_ComuneStato,LuogoCons_Provincia = @LuogoCons_Provincia,LuogoCons_FrazVia = @LuogoCons_FrazVia,LuogoCons_NumCivico = @LuogoCons_NumCivico,LuogoCons_Cap = @LuogoCons_Cap,TitContab_PartitaIva = @TitContab_PartitaIva,UtenteBFResponsabileConservazione = @UtenteBFResponsabileConservazione,RespFormazPdV_Nome = @RespFormazPdV_Nome,RespFormazPdV_Cognome = @RespFormazPdV_Cognome,RespFormazPdV_CodFiscale = @RespFormazPdV_CodFiscale,TitContab_RelevantDocument = @TitContab_RelevantDocument,RespConserv_RelevantDocument = @RespConserv_RelevantDocument,AutorizedSigned_CodFiscale = @AutorizedSigned_CodFiscale,AutorizedSigned_TipoSoggetto = @AutorizedSigned_TipoSoggetto,AutorizedSigned_Cognome = @AutorizedSigned_Cognome,AutorizedSigned_Nome = @AutorizedSigned_Nome,AutorizedSigned_Sesso = @AutorizedSigned_Sesso,AutorizedSigned_ComuneStatoNascita = @AutorizedSigned_ComuneStatoNascita,AutorizedSigned_Provincia = @AutorizedSigned_Provincia,AutorizedSigned_DataNascita = @AutorizedSigned_DataNascita,AutorizedSigned_Denominazione = @AutorizedSigned_Denominazione,AutorizedSigned_DomFisc_ComuneStato = @AutorizedSigned_DomFisc_ComuneStato,AutorizedSigned_DomFisc_Provincia = @AutorizedSigned_DomFisc_Provincia,AutorizedSigned_DomFisc_FrazVia = @AutorizedSigned_DomFisc_FrazVia,AutorizedSigned_DomFisc_NumCivico = @AutorizedSigned_DomFisc_NumCivico,AutorizedSigned_DomFisc_Cap = @AutorizedSigned_DomFisc_Cap,AutorizedSigned_RelevantDocument = @AutorizedSigned_RelevantDocument,AutorizedSigned_Role = @AutorizedSigned_Role,TitContab_Role = @TitContab_Role,TitContab_CodiceUnivoco = @TitContab_CodiceUnivoco,TitContab_RelevantDocument_NomeFile = @TitContab_RelevantDocument_NomeFile,AutorizedSigned_RelevantDocument_NomeFile = @AutorizedSigned_RelevantDocument_NomeFile,RespConserv_RelevantDocument_NomeFile = @RespConserv_RelevantDocument_NomeFile WHERE Codice = @Codice";
            return cmd;
        }

        /// <summary>
        /// Passes the command from GetUpdateCommand to TnetSql.ExecuteNonQuery and returns its
        /// result.
        /// </summary>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Builds the delete from Codice alone and skips Verifica, so overlong text in other fields
        /// does not block it. With Codice null the condition becomes Codice = NULL, which under
        /// default ANSI_NULLS matches no row.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            
            SqlCommand cmd = new SqlCommand();
            SqlParameter p;
            
            if (_Codice == null)
                p = new SqlParameter("@Codice", DBNull.Value);
            else
                p = new SqlParameter("@Codice", _Codice);
            
            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);
            
            cmd.CommandText = "DELETE AS_ZalveNix_AnagrafiDitte WHERE Codice = @Codice";
            return cmd;
        }

        /// <summary>
        /// Runs GetDeleteCommand through TnetSql.ExecuteNonQuery. IsNew is not changed afterwards.
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Chooses INSERT when IsNew is true and UPDATE otherwise, and discards the int either one
        /// returns. Both paths run Verifica first.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                this.Insert();
            } 
            else 
            {
                this.Update();
            }
        }

        /// <summary>
        /// Makes the same choice as Save but returns the command unexecuted, so the caller can run
        /// it on a connection of its own choosing.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
            {
                return this.GetInsertCommand();
            }
            else
            {
                return this.GetUpdateCommand();
            }
        }

        #endregion
        /// <summary>
        /// Checks each text field against its column length and throws a plain Exception naming the
        /// first field over the limit; null and empty values skip the check. Length counts UTF-16
        /// characters. Dates, ImpegnoTrasm and the byte arrays are not checked. Example:
        /// TitContab_Provincia = "ROM" has length 3, exceeds 2 and stops validation with the
        /// TitContab_Provincia message. Limits here and in GetLength are kept separately, so both
        /// must change together.
        /// </summary>
        private void Verifica()
        {
            // Key and description share the 20-character limit.
            if (!String.IsNullOrEmpty(_Codice) && _Codice.Length > 20)
                throw new Exception ("Campo Codice: la lunghezza eccede i 20 caratteri consentiti");
            if (!String.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 20)
                throw new Exception ("Campo Descrizione: la lunghezza eccede i 20 caratteri consentiti");
            // TitContab checks run in declaration order, so when several fields are too long, the
            // earliest one is reported.
            if (!String.IsNullOrEmpty(_TitContab_CodFiscale) && _TitContab_CodFiscale.Length > 16)
                throw new Exception ("Campo TitContab_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_TipoSoggetto) && _TitContab_TipoSoggetto.Length > 1)
                throw new Exception ("Campo TitContab_TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_Cognome) && _TitContab_Cognome.Length > 60)
                throw new Exception ("Campo TitContab_Cognome: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_Nome) && _TitContab_Nome.Length > 60)
                throw new Exception ("Campo TitContab_Nome: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_Sesso) && _TitContab_Sesso.Length > 1)
                throw new Exception ("Campo TitContab_Sesso: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_ComuneStatoNascita) && _TitContab_ComuneStatoNascita.Length > 40)
                throw new Exception ("Campo TitContab_ComuneStatoNascita: la lunghezza eccede i 40 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_Provincia) && _TitContab_Provincia.Length > 2)
                throw new Exception ("Campo TitContab_Provincia: la lunghezza eccede i 2 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_Denominazione) && _TitContab_Denominazione.Length > 60)
                throw new Exception ("Campo TitContab_Denominazione: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_DomFisc_ComuneStato) && _TitContab_DomFisc_ComuneStato.Length > 40)
                throw new Exception ("Campo TitContab_DomFisc_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_DomFisc_Provincia) && _TitContab_DomFisc_Provincia.Length > 2)
                throw new Exception ("Campo TitContab_DomFisc_Provincia: la lunghezza eccede i 2 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_DomFisc_FrazVia) && _TitContab_DomFisc_FrazVia.Length > 35)
                throw new Exception ("Campo TitContab_DomFisc_FrazVia: la lunghezza eccede i 35 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_DomFisc_NumCivico) && _TitContab_DomFisc_NumCivico.Length > 6)
                throw new Exception ("Campo TitContab_DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_DomFisc_Cap) && _TitContab_DomFisc_Cap.Length > 5)
                throw new Exception ("Campo TitContab_DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_FatturazioneElettronica) && _TitContab_FatturazioneElettronica.Length > 1)
                throw new Exception ("Campo TitContab_FatturazioneElettronica: la lunghezza eccede i 1 caratteri consentiti");
            // The RespConserv checks repeat the TitContab limits field for field.
            if (!String.IsNullOrEmpty(_RespConserv_CodFiscale) && _RespConserv_CodFiscale.Length > 16)
                throw new Exception ("Campo RespConserv_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_TipoSoggetto) && _RespConserv_TipoSoggetto.Length > 1)
                throw new Exception ("Campo RespConserv_TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_Cognome) && _RespConserv_Cognome.Length > 60)
                throw new Exception ("Campo RespConserv_Cognome: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_Nome) && _RespConserv_Nome.Length > 60)
                throw new Exception ("Campo RespConserv_Nome: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_Sesso) && _RespConserv_Sesso.Length > 1)
                throw new Exception ("Campo RespConserv_Sesso: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_ComuneStatoNascita) && _RespConserv_ComuneStatoNascita.Length > 40)
                throw new Exception ("Campo RespConserv_ComuneStatoNascita: la lunghezza eccede i 40 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_Provincia) && _RespConserv_Provincia.Length > 2)
                throw new Exception ("Campo RespConserv_Provincia: la lunghezza eccede i 2 caratteri consentiti");           
            if (!String.IsNullOrEmpty(_RespConserv_Denominazione) && _RespConserv_Denominazione.Length > 60)
                throw new Exception ("Campo RespConserv_Denominazione: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_DomFisc_ComuneStato) && _RespConserv_DomFisc_ComuneStato.Length > 40)
                throw new Exception ("Campo RespConserv_DomFisc_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_DomFisc_Provincia) && _RespConserv_DomFisc_Provincia.Length > 2)
                throw new Exception ("Campo RespConserv_DomFisc_Provincia: la lunghezza eccede i 2 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_DomFisc_FrazVia) && _RespConserv_DomFisc_FrazVia.Length > 35)
                throw new Exception ("Campo RespConserv_DomFisc_FrazVia: la lunghezza eccede i 35 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_DomFisc_NumCivico) && _RespConserv_DomFisc_NumCivico.Length > 6)
                throw new Exception ("Campo RespConserv_DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_DomFisc_Cap) && _RespConserv_DomFisc_Cap.Length > 5)
                throw new Exception ("Campo RespConserv_DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti");

            // Transmission and intermediary fields: limits of 16, 1, 16 and 5 characters.
            if (!String.IsNullOrEmpty(_DatiTrasm_SoggettoObbTrasm) && _DatiTrasm_SoggettoObbTrasm.Length > 16)
                throw new Exception("Campo DatiTrasm_SoggettoObbTrasm: la lunghezza eccede i 16 caratteri consentiti");
            if (!String.IsNullOrEmpty(_IntermediarioTrasm_Usato) && _IntermediarioTrasm_Usato.Length > 1)
                throw new Exception ("Campo IntermediarioTrasm_Usato: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_IntermediarioTrasm_CodFisc) && _IntermediarioTrasm_CodFisc.Length > 16)
                throw new Exception ("Campo IntermediarioTrasm_CodFisc: la lunghezza eccede i 16 caratteri consentiti");
            if (!String.IsNullOrEmpty(_IntermediarioTrasm_NumIscrCaf) && _IntermediarioTrasm_NumIscrCaf.Length > 5)
                throw new Exception ("Campo IntermediarioTrasm_NumIscrCaf: la lunghezza eccede i 5 caratteri consentiti");
            // Delivery-place limits: 40, 2, 35, 6 and 5 characters, as for the fiscal addresses.
            if (!String.IsNullOrEmpty(_LuogoCons_ComuneStato) && _LuogoCons_ComuneStato.Length > 40)
                throw new Exception ("Campo LuogoCons_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
            if (!String.IsNullOrEmpty(_LuogoCons_Provincia) && _LuogoCons_Provincia.Length > 2)
                throw new Exception ("Campo LuogoCons_Provincia: la lunghezza eccede i 2 caratteri consentiti");
            if (!String.IsNullOrEmpty(_LuogoCons_FrazVia) && _LuogoCons_FrazVia.Length > 35)
                throw new Exception ("Campo LuogoCons_FrazVia: la lunghezza eccede i 35 caratteri consentiti");
            if (!String.IsNullOrEmpty(_LuogoCons_NumCivico) && _LuogoCons_NumCivico.Length > 6)
                throw new Exception ("Campo LuogoCons_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
            if (!String.IsNullOrEmpty(_LuogoCons_Cap) && _LuogoCons_Cap.Length > 5)
                throw new Exception ("Campo LuogoCons_Cap: la lunghezza eccede i 5 caratteri consentiti");
            // The VAT-number field gets the same 16-character limit as the tax codes.
            if (!String.IsNullOrEmpty(_TitContab_PartitaIva) && _TitContab_PartitaIva.Length > 16)
                throw new Exception ("Campo TitContab_PartitaIva: la lunghezza eccede i 16 caratteri consentiti");
            if (!String.IsNullOrEmpty(_UtenteBFResponsabileConservazione) && _UtenteBFResponsabileConservazione.Length > 50)
                throw new Exception ("Campo UtenteBFResponsabileConservazione: la lunghezza eccede i 50 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespFormazPdV_Nome) && _RespFormazPdV_Nome.Length > 60)
                throw new Exception ("Campo RespFormazPdV_Nome: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespFormazPdV_Cognome) && _RespFormazPdV_Cognome.Length > 60)
                throw new Exception ("Campo RespFormazPdV_Cognome: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespFormazPdV_CodFiscale) && _RespFormazPdV_CodFiscale.Length > 16)
                throw new Exception ("Campo RespFormazPdV_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
            // The AutorizedSigned checks use the same limits as the two other subject groups.
            if (!String.IsNullOrEmpty(_AutorizedSigned_CodFiscale) && _AutorizedSigned_CodFiscale.Length > 16)
                throw new Exception ("Campo AutorizedSigned_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_TipoSoggetto) && _AutorizedSigned_TipoSoggetto.Length > 1)
                throw new Exception ("Campo AutorizedSigned_TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_Cognome) && _AutorizedSigned_Cognome.Length > 60)
                throw new Exception ("Campo AutorizedSigned_Cognome: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_Nome) && _AutorizedSigned_Nome.Length > 60)
                throw new Exception ("Campo AutorizedSigned_Nome: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_Sesso) && _AutorizedSigned_Sesso.Length > 1)
                throw new Exception ("Campo AutorizedSigned_Sesso: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_ComuneStatoNascita) && _AutorizedSigned_ComuneStatoNascita.Length > 40)
                throw new Exception ("Campo AutorizedSigned_ComuneStatoNascita: la lunghezza eccede i 40 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_Provincia) && _AutorizedSigned_Provincia.Length > 2)
                throw new Exception ("Campo AutorizedSigned_Provincia: la lunghezza eccede i 2 caratteri consentiti");           
            if (!String.IsNullOrEmpty(_AutorizedSigned_Denominazione) && _AutorizedSigned_Denominazione.Length > 60)
                throw new Exception ("Campo AutorizedSigned_Denominazione: la lunghezza eccede i 60 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_DomFisc_ComuneStato) && _AutorizedSigned_DomFisc_ComuneStato.Length > 40)
                throw new Exception ("Campo AutorizedSigned_DomFisc_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_DomFisc_Provincia) && _AutorizedSigned_DomFisc_Provincia.Length > 2)
                throw new Exception ("Campo AutorizedSigned_DomFisc_Provincia: la lunghezza eccede i 2 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_DomFisc_FrazVia) && _AutorizedSigned_DomFisc_FrazVia.Length > 35)
                throw new Exception ("Campo AutorizedSigned_DomFisc_FrazVia: la lunghezza eccede i 35 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_DomFisc_NumCivico) && _AutorizedSigned_DomFisc_NumCivico.Length > 6)
                throw new Exception ("Campo AutorizedSigned_DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_DomFisc_Cap) && _AutorizedSigned_DomFisc_Cap.Length > 5)
                throw new Exception ("Campo AutorizedSigned_DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti");

            // Role, unique-code and file-name limits: 50, 50, 10 and 260 characters.
            if (!String.IsNullOrEmpty(_AutorizedSigned_Role) && _AutorizedSigned_Role.Length > 50)
                throw new Exception("Campo AutorizedSigned_Role: la lunghezza eccede i 50 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_Role) && _TitContab_Role.Length > 50)
                throw new Exception("Campo TitContab_Role: la lunghezza eccede i 50 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_CodiceUnivoco) && _TitContab_CodiceUnivoco.Length > 10)
                throw new Exception("Campo TitContab_CodiceUnivoco: la lunghezza eccede i 10 caratteri consentiti");
            if (!String.IsNullOrEmpty(_TitContab_RelevantDocument_NomeFile) && _TitContab_RelevantDocument_NomeFile.Length > 260)
                throw new Exception("Campo TitContab_RelevantDocument_NomeFile: la lunghezza eccede i 260 caratteri consentiti");
            if (!String.IsNullOrEmpty(_AutorizedSigned_RelevantDocument_NomeFile) && _AutorizedSigned_RelevantDocument_NomeFile.Length > 260)
                throw new Exception("Campo AutorizedSigned_RelevantDocument_NomeFile: la lunghezza eccede i 260 caratteri consentiti");
            if (!String.IsNullOrEmpty(_RespConserv_RelevantDocument_NomeFile) && _RespConserv_RelevantDocument_NomeFile.Length > 260)
                throw new Exception("Campo RespConserv_RelevantDocument_NomeFile: la lunghezza eccede i 260 caratteri consentiti");
		}
		#region Metodi di utilità

        ///<summary>
        ///Ritorna la lunghezza massima del campo passato come parametro
        ///</summary>
		public static int GetLength(string campo)
		{
				// Returns the same limits Verifica enforces, found by exact, case-sensitive
				// comparison of the column name. Example: GetLength("TitContab_Provincia") gives
				// 2, while "titcontab_provincia" falls through every test to -1.
				if (campo == "Codice")
					return 20;
				// The tests run in declaration order and stop at the first match; each name
				// appears once, so the order does not change the result.
				if (campo == "Descrizione")
					return 20;
				if (campo == "TitContab_CodFiscale")
					return 16;
				if (campo == "TitContab_TipoSoggetto")
					return 1;
				if (campo == "TitContab_Cognome")
					return 60;
				if (campo == "TitContab_Nome")
					return 60;
				if (campo == "TitContab_Sesso")
					return 1;
				if (campo == "TitContab_ComuneStatoNascita")
					return 40;
				if (campo == "TitContab_Provincia")
					return 2;
				if (campo == "TitContab_Denominazione")
					return 60;
				if (campo == "TitContab_DomFisc_ComuneStato")
					return 40;
				if (campo == "TitContab_DomFisc_Provincia")
					return 2;
				if (campo == "TitContab_DomFisc_FrazVia")
					return 35;
				if (campo == "TitContab_DomFisc_NumCivico")
					return 6;
				if (campo == "TitContab_DomFisc_Cap")
					return 5;
				if (campo == "TitContab_FatturazioneElettronica")
					return 1;
				if (campo == "RespConserv_CodFiscale")
					return 16;
				if (campo == "RespConserv_TipoSoggetto")
					return 1;
				if (campo == "RespConserv_Cognome")
					return 60;
				if (campo == "RespConserv_Nome")
					return 60;
				if (campo == "RespConserv_Sesso")
					return 1;
				if (campo == "RespConserv_ComuneStatoNascita")
					return 40;
				if (campo == "RespConserv_Provincia")
					return 2;
				if (campo == "RespConserv_Denominazione")
					return 60;
				if (campo == "RespConserv_DomFisc_ComuneStato")
					return 40;
				if (campo == "RespConserv_DomFisc_Provincia")
					return 2;
				if (campo == "RespConserv_DomFisc_FrazVia")
					return 35;
				if (campo == "RespConserv_DomFisc_NumCivico")
					return 6;
				if (campo == "RespConserv_DomFisc_Cap")
					return 5;
				// Transmission and intermediary limits, matching the Verifica block for the same
				// fields.
				if (campo == "DatiTrasm_SoggettoObbTrasm")
					return 16;
				if (campo == "IntermediarioTrasm_Usato")
					return 1;
				if (campo == "IntermediarioTrasm_CodFisc")
					return 16;
				if (campo == "IntermediarioTrasm_NumIscrCaf")
					return 5;
				if (campo == "LuogoCons_ComuneStato")
					return 40;
				if (campo == "LuogoCons_Provincia")
					return 2;
				if (campo == "LuogoCons_FrazVia")
					return 35;
				if (campo == "LuogoCons_NumCivico")
					return 6;
				if (campo == "LuogoCons_Cap")
					return 5;
				if (campo == "TitContab_PartitaIva")
					return 16;
				if (campo == "UtenteBFResponsabileConservazione")
					return 50;
				if (campo == "RespFormazPdV_Nome")
					return 60;
				if (campo == "RespFormazPdV_Cognome")
					return 60;
				if (campo == "RespFormazPdV_CodFiscale")
					return 16;
				if (campo == "AutorizedSigned_CodFiscale")
					return 16;
				if (campo == "AutorizedSigned_TipoSoggetto")
					return 1;
				if (campo == "AutorizedSigned_Cognome")
					return 60;
				if (campo == "AutorizedSigned_Nome")
					return 60;
				if (campo == "AutorizedSigned_Sesso")
					return 1;
				if (campo == "AutorizedSigned_ComuneStatoNascita")
					return 40;
				if (campo == "AutorizedSigned_Provincia")
					return 2;
				if (campo == "AutorizedSigned_Denominazione")
					return 60;
				if (campo == "AutorizedSigned_DomFisc_ComuneStato")
					return 40;
				if (campo == "AutorizedSigned_DomFisc_Provincia")
					return 2;
				if (campo == "AutorizedSigned_DomFisc_FrazVia")
					return 35;
				if (campo == "AutorizedSigned_DomFisc_NumCivico")
					return 6;
				if (campo == "AutorizedSigned_DomFisc_Cap")
					return 5;
				if (campo == "AutorizedSigned_Role")
					return 50;
				if (campo == "TitContab_Role")
					return 50;
				// Ten characters, as in Verifica.
				if (campo == "TitContab_CodiceUnivoco")
					return 10;
				// The three file-name columns share the 260-character limit.
				if (campo == "TitContab_RelevantDocument_NomeFile")
					return 260;
				if (campo == "AutorizedSigned_RelevantDocument_NomeFile")
					return 260;
				if (campo == "RespConserv_RelevantDocument_NomeFile")
					return 260;
				// -1 covers unknown names and the columns with no text limit: the four dates,
				// IntermediarioTrasm_ImpegnoTrasm and the three documents.
				return -1;
		}

        /// <summary>
        /// Finds the company linked to codiceDitta through AS_ZalveNix_DitteBFDitteImpronta and
        /// marked Predefinito = 'S'. If several rows match, the first one the reader returns wins.
        /// It returns null when none match.
        /// </summary>
        public static AS_ZalveNix_AnagrafiDitte GetByPreferitoAssociato(object codiceDitta)
        {
            // Only AS_ZalveNix_AnagrafiDitte.* is selected, so the reader exposes the columns
            // GetByReaderRow reads by name. Predefinito is unqualified and must belong to one of
            // the two joined tables.
            SqlCommand cmd = new SqlCommand("select AS_ZalveNix_AnagrafiDitte.*  from  AS_ZalveNix_DitteBFDitteImpronta inner join AS_ZalveNix_AnagrafiDitte  on AS_ZalveNix_AnagrafiDitte.Codice=AS_ZalveNix_DitteBFDitteImpronta.CodiceAnagrafeDittaImprInf  Where AS_ZalveNix_DitteBFDitteImpronta.CodiceDittaBF=@CodiceDittaBF and Predefinito='S' ");
            SqlParameter p;
            if (codiceDitta == null)
                p = new SqlParameter("@CodiceDittaBF", DBNull.Value);
            else
                p = new SqlParameter("@CodiceDittaBF", codiceDitta);

            // This parameter is VarChar, while every column parameter in AddParameters is
            // NVarChar.
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);


            // The shared reader loop opens its own connection and returns every joined row; only
            // the first is used.
            AS_ZalveNix_AnagrafiDitte_Collection coll = GetByDataReader(cmd);

            if (coll.Count > 0)
            {
                return coll[0];
            }
            return null;
        }

        /// <summary>
        /// Lists every company joined to codiceDitta through AS_ZalveNix_DitteBFDitteImpronta,
        /// without the Predefinito filter. It returns an empty collection, not null, when none
        /// match.
        /// </summary>
        public static AS_ZalveNix_AnagrafiDitte_Collection GetAsDitteAssociate(object codiceDitta)
        {
            SqlCommand cmd = new SqlCommand("select AS_ZalveNix_AnagrafiDitte.*  from  AS_ZalveNix_DitteBFDitteImpronta inner join AS_ZalveNix_AnagrafiDitte  on AS_ZalveNix_AnagrafiDitte.Codice=AS_ZalveNix_DitteBFDitteImpronta.CodiceAnagrafeDittaImprInf  Where AS_ZalveNix_DitteBFDitteImpronta.CodiceDittaBF=@CodiceDittaBF ");
            SqlParameter p;
            if (codiceDitta == null)
                p = new SqlParameter("@CodiceDittaBF", DBNull.Value);
            else
                p = new SqlParameter("@CodiceDittaBF", codiceDitta);

            // Same VarChar parameter as in GetByPreferitoAssociato; a null codiceDitta is sent as
            // DBNull.
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);

            return GetByDataReader(cmd);
        }
        /* Internal fix section, utile per modificare il comportamento degli utilizzatori degli accessori della classe */
        public static AS_ZalveNix_AnagrafiDitte_Collection GetByDescrizione(object par_Descrizione)
        {
            // Unlike GetByPk, this returns the whole matching collection. Unlike
            // GetAsDitteAssociate, it returns null instead of an empty collection when nothing
            // matches, so callers must test for null.
            AS_ZalveNix_AnagrafiDitte_Query qry = new AS_ZalveNix_AnagrafiDitte_Query();
            qry.AddWhereUguale("Descrizione", par_Descrizione);
            AS_ZalveNix_AnagrafiDitte_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll;
            }
            return null;
        }
        /* Internal fix section, utile per modificare il comportamento degli utilizzatori degli accessori della classe */
        public static AS_ZalveNix_AnagrafiDitte_Collection GetByTitContab_CodFiscale(object par_TitContab_CodFiscale)
        {
            // Same pattern on TitContab_CodFiscale: the whole collection of matches, or null when
            // there are none.
            AS_ZalveNix_AnagrafiDitte_Query qry = new AS_ZalveNix_AnagrafiDitte_Query();
            qry.AddWhereUguale("TitContab_CodFiscale", par_TitContab_CodFiscale);
            AS_ZalveNix_AnagrafiDitte_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll;
            }
            return null;
        }

        #endregion

        //Classi innestate
        public struct Columns
        {
            /// <summary>
            /// Constants whose values equal the column names used in the SQL text above, so code
            /// can name a column without a string literal.
            /// </summary>
            public const string Codice = "Codice";
            public const string Descrizione = "Descrizione";
            public const string TitContab_CodFiscale = "TitContab_CodFiscale";
            public const string TitContab_TipoSoggetto = "TitContab_TipoSoggetto";
            public const string TitContab_Cognome = "TitContab_Cognome";
            public const string TitContab_Nome = "TitContab_Nome";
            public const string TitContab_Sesso = "TitContab_Sesso";
            public const string TitContab_ComuneStatoNascita = "TitContab_ComuneStatoNascita";
            public const string TitContab_Provincia = "TitContab_Provincia";
            /// <summary>
            /// Date columns appear here too, although GetLength gives them -1.
            /// </summary>
            public const string TitContab_DataNascita = "TitContab_DataNascita";
            public const string TitContab_Denominazione = "TitContab_Denominazione";
            public const string TitContab_DomFisc_ComuneStato = "TitContab_DomFisc_ComuneStato";
            public const string TitContab_DomFisc_Provincia = "TitContab_DomFisc_Provincia";
            public const string TitContab_DomFisc_FrazVia = "TitContab_DomFisc_FrazVia";
            public const string TitContab_DomFisc_NumCivico = "TitContab_DomFisc_NumCivico";
            public const string TitContab_DomFisc_Cap = "TitContab_DomFisc_Cap";
            public const string TitContab_FatturazioneElettronica = "TitContab_FatturazioneElettronica";
            public const string RespConserv_CodFiscale = "RespConserv_CodFiscale";
            public const string RespConserv_TipoSoggetto = "RespConserv_TipoSoggetto";
            public const string RespConserv_Cognome = "RespConserv_Cognome";
            public const string RespConserv_Nome = "RespConserv_Nome";
            public const string RespConserv_Sesso = "RespConserv_Sesso";
            public const string RespConserv_ComuneStatoNascita = "RespConserv_ComuneStatoNascita";
            public const string RespConserv_Provincia = "RespConserv_Provincia";
            public const string RespConserv_DataNascita = "RespConserv_DataNascita";
            public const string RespConserv_Denominazione = "RespConserv_Denominazione";
            public const string RespConserv_DomFisc_ComuneStato = "RespConserv_DomFisc_ComuneStato";
            public const string RespConserv_DomFisc_Provincia = "RespConserv_DomFisc_Provincia";
            public const string RespConserv_DomFisc_FrazVia = "RespConserv_DomFisc_FrazVia";
            public const string RespConserv_DomFisc_NumCivico = "RespConserv_DomFisc_NumCivico";
            public const string RespConserv_DomFisc_Cap = "RespConserv_DomFisc_Cap";
            public const string DatiTrasm_SoggettoObbTrasm = "DatiTrasm_SoggettoObbTrasm";
            public const string IntermediarioTrasm_Usato = "IntermediarioTrasm_Usato";
            public const string IntermediarioTrasm_CodFisc = "IntermediarioTrasm_CodFisc";
            public const string IntermediarioTrasm_NumIscrCaf = "IntermediarioTrasm_NumIscrCaf";
            /// <summary>
            /// Named here even though it is the SmallInt column without a length limit.
            /// </summary>
            public const string IntermediarioTrasm_ImpegnoTrasm = "IntermediarioTrasm_ImpegnoTrasm";
            public const string IntermediarioTrasm_DataImpegno = "IntermediarioTrasm_DataImpegno";
            public const string LuogoCons_ComuneStato = "LuogoCons_ComuneStato";
            public const string LuogoCons_Provincia = "LuogoCons_Provincia";
            public const string LuogoCons_FrazVia = "LuogoCons_FrazVia";
            public const string LuogoCons_NumCivico = "LuogoCons_NumCivico";
            public const string LuogoCons_Cap = "LuogoCons_Cap";
            public const string TitContab_PartitaIva = "TitContab_PartitaIva";
            public const string UtenteBFResponsabileConservazione = "UtenteBFResponsabileConservazione";
            public const string RespFormazPdV_Nome = "RespFormazPdV_Nome";
            public const string RespFormazPdV_Cognome = "RespFormazPdV_Cognome";
            public const string RespFormazPdV_CodFiscale = "RespFormazPdV_CodFiscale";
            /// <summary>
            /// Binary columns are listed alongside the text ones; the constant is just the column
            /// name.
            /// </summary>
            public const string TitContab_RelevantDocument = "TitContab_RelevantDocument";
            public const string RespConserv_RelevantDocument = "RespConserv_RelevantDocument";
            public const string AutorizedSigned_CodFiscale = "AutorizedSigned_CodFiscale";
            public const string AutorizedSigned_TipoSoggetto = "AutorizedSigned_TipoSoggetto";
            public const string AutorizedSigned_Cognome = "AutorizedSigned_Cognome";
            public const string AutorizedSigned_Nome = "AutorizedSigned_Nome";
            public const string AutorizedSigned_Sesso = "AutorizedSigned_Sesso";
            public const string AutorizedSigned_ComuneStatoNascita = "AutorizedSigned_ComuneStatoNascita";
            public const string AutorizedSigned_Provincia = "AutorizedSigned_Provincia";
            public const string AutorizedSigned_DataNascita = "AutorizedSigned_DataNascita";
            public const string AutorizedSigned_Denominazione = "AutorizedSigned_Denominazione";
            public const string AutorizedSigned_DomFisc_ComuneStato = "AutorizedSigned_DomFisc_ComuneStato";
            public const string AutorizedSigned_DomFisc_Provincia = "AutorizedSigned_DomFisc_Provincia";
            public const string AutorizedSigned_DomFisc_FrazVia = "AutorizedSigned_DomFisc_FrazVia";
            public const string AutorizedSigned_DomFisc_NumCivico = "AutorizedSigned_DomFisc_NumCivico";
            public const string AutorizedSigned_DomFisc_Cap = "AutorizedSigned_DomFisc_Cap";
            public const string AutorizedSigned_RelevantDocument = "AutorizedSigned_RelevantDocument";
            public const string AutorizedSigned_Role = "AutorizedSigned_Role";
            public const string TitContab_Role = "TitContab_Role";
            public const string TitContab_CodiceUnivoco = "TitContab_CodiceUnivoco";
            public const string TitContab_RelevantDocument_NomeFile = "TitContab_RelevantDocument_NomeFile";
            public const string AutorizedSigned_RelevantDocument_NomeFile = "AutorizedSigned_RelevantDocument_NomeFile";
            public const string RespConserv_RelevantDocument_NomeFile = "RespConserv_RelevantDocument_NomeFile";
        }
        /// <summary>
        /// Names of the four _Str properties. They are not table columns, so they are kept apart
        /// from Columns.
        /// </summary>
        public struct ColumnsFix
        {
            public const string TitContab_DataNascita_Str = "TitContab_DataNascita_Str";
            public const string RespConserv_DataNascita_Str = "RespConserv_DataNascita_Str";
            public const string IntermediarioTrasm_DataImpegno_Str = "IntermediarioTrasm_DataImpegno_Str";
            public const string AutorizedSigned_DataNascita_Str = "AutorizedSigned_DataNascita_Str";
        }
    }
}
