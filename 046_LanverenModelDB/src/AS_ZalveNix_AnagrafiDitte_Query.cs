/*
 * Maps the AS_ZalveNix_AnagrafiDitte table to its query object. The constructor fills in the
 * inherited SELECT texts and the typed column map. Both fetch methods then let the inherited
 * EntityQuery logic build a SqlCommand, plain or paged, and hand that command to
 * AS_ZalveNix_AnagrafiDitte.GetByDataReader, which turns the rows into an
 * AS_ZalveNix_AnagrafiDitte_Collection. The constructor sets up all of this state, so commands
 * built later come from the texts and map set here, plus whatever else the base class holds.
 */
using System;
using System.Data;
using System.Linq.Expressions;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB {
    /// <summary>
    /// Classe di tipo Query utilizzato per la gestione delle query SQL specifiche sulla tabella [AS_ZalveNix_AnagrafiDitte]
    /// </summary>
    public class AS_ZalveNix_AnagrafiDitte_Query : EntityQuery
    {
        /// <summary>
        /// Costruttore dell'oggetto 'Query' che contiene le varie personalizzazioni per le query specifiche
        /// </summary>
        public AS_ZalveNix_AnagrafiDitte_Query() : base()
        {
            // The table is wrapped in a derived table that keeps the table's own name as its
            // alias, so any text added after this SELECT can still refer to columns as
            // AS_ZalveNix_AnagrafiDitte.Column.
            this.select = "SELECT * FROM (SELECT * FROM AS_ZalveNix_AnagrafiDitte) AS AS_ZalveNix_AnagrafiDitte";
            // TOP 1 sits outside the subquery, so any condition added after this text is applied
            // first and the row returned is one that matches.
            this.selectTop1 = "SELECT Top 1 * FROM (SELECT * FROM AS_ZalveNix_AnagrafiDitte) AS AS_ZalveNix_AnagrafiDitte";

            // The map is filled in a local variable and given to the base class only once at the
            // end. Each key is a column name matched as a plain string, so a misspelled name here
            // stays out of step with the table without any compile-time error.
            EntityQuery_ColumnSqlDbType tempSqlDbType = new EntityQuery_ColumnSqlDbType();
            tempSqlDbType.Add("Codice", SqlDbType.NVarChar);
            tempSqlDbType.Add("Descrizione", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_CodFiscale", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_TipoSoggetto", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_Cognome", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_Nome", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_Sesso", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_ComuneStatoNascita", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_Provincia", SqlDbType.NVarChar);
            // Date columns use SqlDbType.DateTime. There are four of them: this one,
            // RespConserv_DataNascita, IntermediarioTrasm_DataImpegno and
            // AutorizedSigned_DataNascita.
            tempSqlDbType.Add("TitContab_DataNascita", SqlDbType.DateTime);
            tempSqlDbType.Add("TitContab_Denominazione", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_DomFisc_ComuneStato", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_DomFisc_Provincia", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_DomFisc_FrazVia", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_DomFisc_NumCivico", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_DomFisc_Cap", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_FatturazioneElettronica", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_CodFiscale", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_TipoSoggetto", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_Cognome", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_Nome", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_Sesso", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_ComuneStatoNascita", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_Provincia", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_DataNascita", SqlDbType.DateTime);
            tempSqlDbType.Add("RespConserv_Denominazione", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_DomFisc_ComuneStato", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_DomFisc_Provincia", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_DomFisc_FrazVia", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_DomFisc_NumCivico", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_DomFisc_Cap", SqlDbType.NVarChar);
            tempSqlDbType.Add("DatiTrasm_SoggettoObbTrasm", SqlDbType.NVarChar);
            tempSqlDbType.Add("IntermediarioTrasm_Usato", SqlDbType.NVarChar);
            tempSqlDbType.Add("IntermediarioTrasm_CodFisc", SqlDbType.NVarChar);
            tempSqlDbType.Add("IntermediarioTrasm_NumIscrCaf", SqlDbType.NVarChar);
            // IntermediarioTrasm_ImpegnoTrasm is the only column in the map typed SmallInt, so a
            // value stored here has to fit in a 16-bit signed range, from -32768 to 32767.
            tempSqlDbType.Add("IntermediarioTrasm_ImpegnoTrasm", SqlDbType.SmallInt);
            tempSqlDbType.Add("IntermediarioTrasm_DataImpegno", SqlDbType.DateTime);
            tempSqlDbType.Add("LuogoCons_ComuneStato", SqlDbType.NVarChar);
            tempSqlDbType.Add("LuogoCons_Provincia", SqlDbType.NVarChar);
            tempSqlDbType.Add("LuogoCons_FrazVia", SqlDbType.NVarChar);
            tempSqlDbType.Add("LuogoCons_NumCivico", SqlDbType.NVarChar);
            tempSqlDbType.Add("LuogoCons_Cap", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_PartitaIva", SqlDbType.NVarChar);
            tempSqlDbType.Add("UtenteBFResponsabileConservazione", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespFormazPdV_Nome", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespFormazPdV_Cognome", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespFormazPdV_CodFiscale", SqlDbType.NVarChar);
            // Binary columns are typed VarBinary. There are three: TitContab_RelevantDocument,
            // RespConserv_RelevantDocument and AutorizedSigned_RelevantDocument. Each has a
            // matching NVarChar column ending in _NomeFile, added near the end of the map.
            tempSqlDbType.Add("TitContab_RelevantDocument", SqlDbType.VarBinary);
            tempSqlDbType.Add("RespConserv_RelevantDocument", SqlDbType.VarBinary);
            tempSqlDbType.Add("AutorizedSigned_CodFiscale", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_TipoSoggetto", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_Cognome", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_Nome", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_Sesso", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_ComuneStatoNascita", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_Provincia", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_DataNascita", SqlDbType.DateTime);
            tempSqlDbType.Add("AutorizedSigned_Denominazione", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_DomFisc_ComuneStato", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_DomFisc_Provincia", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_DomFisc_FrazVia", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_DomFisc_NumCivico", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_DomFisc_Cap", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_RelevantDocument", SqlDbType.VarBinary);
            tempSqlDbType.Add("AutorizedSigned_Role", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_Role", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_CodiceUnivoco", SqlDbType.NVarChar);
            tempSqlDbType.Add("TitContab_RelevantDocument_NomeFile", SqlDbType.NVarChar);
            tempSqlDbType.Add("AutorizedSigned_RelevantDocument_NomeFile", SqlDbType.NVarChar);
            tempSqlDbType.Add("RespConserv_RelevantDocument_NomeFile", SqlDbType.NVarChar);
            // The map is assigned only after every Add call, so the base class gets it complete.
            // When a column is added to the table, its Add line belongs above this assignment,
            // with the SqlDbType that matches the database column.
            this.ColumnCollectionSqldbtype = tempSqlDbType;
        }

        /// <summary>
        /// Metodo di popolamento dei risultati di una query strutturata tramite una collezione di oggetti 'AS_ZalveNix_AnagrafiDitte' 
        /// </summary>	
        public AS_ZalveNix_AnagrafiDitte_Collection GetCollection()
        {
            // Builds the command from the query's current state, through the inherited
            // GetSqlCommand, and passes it unchanged to the entity's GetByDataReader. The
            // collection that method returns is handed straight back, with no extra filtering or
            // ordering here.
            return AS_ZalveNix_AnagrafiDitte.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// Metodo di popolamento dei risultati di una query strutturata tramite una collezione di oggetti 'AS_ZalveNix_AnagrafiDitte' paginati
        /// </summary>
        /// <param name="numPagina">Numero della pagina</param>
        /// <param name="dimPagina">Dimensione pagina</param>
        /// <param name="ordineGriglia">Ordinamento</param>
        public AS_ZalveNix_AnagrafiDitte_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // numPagina is nullable and goes on to GetSqlCommandPaged unchanged, along with
            // dimPagina and ordineGriglia, so the base class alone decides what a null page or a
            // given ordering string means. This method does not itself set
            // TotaleRighePerPaginazione on the collection it returns.
            return AS_ZalveNix_AnagrafiDitte.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
