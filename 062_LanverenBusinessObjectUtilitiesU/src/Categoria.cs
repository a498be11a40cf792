/*
 * Holds a category's numeric id, its description and a count of the documents in it.
 */
using System;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class Categoria
    {
        public Int32 numDocInCat { get; set; }
        public Int32 idCategoria { get; set; }
        public string DescrizioneCategoria { get; set; } 
    }
}
