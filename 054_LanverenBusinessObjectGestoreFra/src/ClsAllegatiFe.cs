/*
 * Holds one attachment as a name, compression algorithm, format, description and raw bytes, plus a
 * list type that also carries a total row count for paging.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAllegatiFe : Cls_Base
    {
        public string NomeAttachment { get; set; }
        public string AlgoritmoCompressione { get; set; }
        public string FormatoAttachment { get; set; }
        public string DescrizioneAttachment { get; set; }
        public byte[] Attachment { get; set; }

#region Constructors
    /// <summary>
    /// Passes the sender to Cls_Base and then assigns it to senderPerGestore again, so the field
    /// holds this object whatever the base constructor does with it.
    /// </summary>
    public ClsAllegatiFe(object senderPerGestore) : base(senderPerGestore)
    {
        /*Costruttore parametrico che va a sostituire il sender appena passato alla nuova istanza
        della classe appena creata.*/

        this.senderPerGestore = senderPerGestore;
    }
    /// <summary>
    /// This constructor takes no sender, so Cls_Base's parameterless constructor runs implicitly.
    /// The five values are stored as given, without checks, and the byte array is kept by reference
    /// rather than copied.
    /// </summary>
    public ClsAllegatiFe(string _NomeAttachment,
                        string _AlgoritmoCompressione,
                        string _FormatoAttachment,
            string _DescrizioneAttachment,
            byte[] _Attachment)
    {
        NomeAttachment = _NomeAttachment;
        AlgoritmoCompressione = _AlgoritmoCompressione;
        FormatoAttachment = _FormatoAttachment;
        DescrizioneAttachment = _DescrizioneAttachment;
        Attachment = _Attachment;
    }

    #endregion Constructors
    }

    [Serializable]
    public class ClsAllegatiFe_Collection : List<ClsAllegatiFe>
    {
#region Fields (1) 

        /// <summary>
        /// Backs TotaleRighePerPaginazione; it is stored apart from Count and does not change when
        /// items are added or removed.
        /// </summary>
        private int _totaleRighePerPaginazione;

#endregion Fields 

#region Constructors (1) 

        public ClsAllegatiFe_Collection()
            : base()
        {
        }


#endregion Constructors 
#region Properties (1) 

        /// <summary>
        /// Can differ from the number of items in the list, since nothing in this type ties the two
        /// together.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

#endregion Properties 

    }
}
