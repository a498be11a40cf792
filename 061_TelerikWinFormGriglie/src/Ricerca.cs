/*
 * Holds the parameters of one search, whose kind is set by the nested TipoRicerca enum: free text,
 * category, a filter list with ordering and visible fields, or an extended header object. Each of
 * the three constructors fills only the properties its kind of search uses, so the others keep
 * their type defaults (null, 0 or false). Dispose releases nothing: it calls the empty,
 * overridable Dispose(bool) and suppresses finalization.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public class Ricerca : IDisposable
    {
        #region Proprietà Pubbliche
        public int codiceCategoria { get; set; }
        public TipoRicerca tipoRicerca { get; set; }
        public string testoRicerca { get; set; }
        public bool bIsPaginato { get; set; }
        public int iTop { get; set; } // numero di risultati per pagina
        public List<ClsFiltroGenerico> lstFiltro { get; set; }
        public string filtroAndOr { get; set; }  //Filtri agigunti con AND OR
        public string[] ordinamento { get; set; }
        public string campiVisibili { get; set; }
        public ClsRicercaTestata ricercaEsesaTestata { get; set; }

        /// <summary>
        /// The attribute only tells designers and serializers the default; the property starts at 0
        /// because that is the int default, not because of the attribute.
        /// </summary>
        [DefaultValue(0)]
        public int numElementiTrovati  { get; set; }
        #endregion

        #region Tipo ricerca
        public enum TipoRicerca
        {
            FiltroTestuale,
            FiltroCategoria,
            FiltroEsteso,
            Nessuna
        }
        #endregion

        #region Costruttori
        /// <summary>
        /// Text search: lstFiltro, filtroAndOr, ordinamento, campiVisibili and ricercaEsesaTestata
        /// stay null, and bIsPaginato stays false.
        /// </summary>
        public Ricerca(TipoRicerca _tipoRicerca, string _testoRicerca, int _codiceCategoria, int _iTop)
        {
            tipoRicerca = _tipoRicerca;
            testoRicerca = _testoRicerca;
            codiceCategoria = _codiceCategoria;
            iTop = _iTop;
        }

        /// <summary>
        /// Filter-list search: testoRicerca and ricercaEsesaTestata stay null here.
        /// </summary>
        public Ricerca(TipoRicerca _tipoRicerca, int _codiceCategoria, bool _bIsPaginato, int _iTop, List<ClsFiltroGenerico> _lstFiltro, string _filtroAndOr, string[] _ordinamento, string _campiVisibili)
        {
            tipoRicerca = _tipoRicerca;
            codiceCategoria = _codiceCategoria;
            bIsPaginato = _bIsPaginato;
            iTop = _iTop;
            lstFiltro = _lstFiltro;
            filtroAndOr = _filtroAndOr;
            ordinamento = _ordinamento;
            campiVisibili = _campiVisibili;
        }

        /// <summary>
        /// Extended search: the only constructor that sets numElementiTrovati.
        /// </summary>
        public Ricerca(TipoRicerca _tipoRicerca, ClsRicercaTestata _ricercaEsesaTestata, int _codiceCategoria, int _iTop, int _numElementiTrovati)
        {
            tipoRicerca = _tipoRicerca;
            codiceCategoria = _codiceCategoria;
            ricercaEsesaTestata = _ricercaEsesaTestata;
            iTop = _iTop;
            numElementiTrovati = _numElementiTrovati;
        }
        #endregion

        #region Implementazione IDisposable
        public void Dispose()
        {
            Dispose(true);
            // Nothing is left for a finalizer to do once Dispose has run.
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Empty here; an override can release resources when disposing is true.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
        }
        #endregion
    }
}
