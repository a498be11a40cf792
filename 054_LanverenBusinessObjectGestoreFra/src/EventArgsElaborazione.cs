/*
 * Carries progress data for processing events: either a total and a processed count with an
 * optional phase text, or an id with a phase text capped at 255 characters.
 */
using System;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class EventArgsElaborazione : EventArgs
    {
        public int TotaleDaElaborare { get; set; }
        public int NumeroElaborati { get; set; }
        public int IdElaborazione { get; set; }
        public string DescrizioneFase { get; set; }
        public EventArgsElaborazione(int _TotaleDaElaborare, int _NumeroElaborati)
        {
            TotaleDaElaborare = _TotaleDaElaborare;
            NumeroElaborati = _NumeroElaborati;
        }
        public EventArgsElaborazione(int _TotaleDaElaborare, int _NumeroElaborati, string _DescrizioneFase)
        {
            TotaleDaElaborare = _TotaleDaElaborare;
            NumeroElaborati = _NumeroElaborati;
            DescrizioneFase = _DescrizioneFase;
        }

        /// <summary>
        /// A longer description is cut to its first 255 characters, e.g. 300 becomes 255, and a
        /// null one throws on Length. The other constructors store the text unchanged and leave
        /// IdElaborazione at 0.
        /// </summary>
        public EventArgsElaborazione(int _IdElaborazione, string _DescrizioneFase)
        {
            IdElaborazione = _IdElaborazione;
            if (_DescrizioneFase.Length > 255)
                DescrizioneFase = _DescrizioneFase.Substring(0, 255);
            else
                DescrizioneFase = _DescrizioneFase;
        }
    }
}
