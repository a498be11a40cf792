/*
 * Holds the key and value of a progressive counter row and, through GetMinValueBN, reserves the
 * next negative number from the counter stored under a fixed key by stepping it down and writing
 * it back.
 */
using System;
using System.Security.Cryptography;
using System.Security.Principal;
using System.DirectoryServices;
using System.Windows.Forms;
using Lanveren.Model;
namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Progressivi - classe per la gestione dei progressivi
    /// </summary>
    public class ClsProgressivo : Cls_Base
    {
        private const string NomeClasse = "ClsProgressivo";

        public static object senderStatico;

        string _Tipologia;
        int? _Codice;
        int? _Progressivo;

        #region Constructors

        public ClsProgressivo()
        {
        }

        public ClsProgressivo(object senderPerGestore)
            : base(senderPerGestore)
        { }

        #endregion Constructors

        #region Properties

        /// <summary>
        /// Tipologia
        /// </summary>
        public string Tipologia
        {
            get { return _Tipologia; }
            set { _Tipologia = value; }
        }

        /// <summary>
        /// Codice
        /// </summary>
        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }

        /// <summary>
        /// Progressivo
        /// </summary>
        public int? Progressivo
        {
            get { return _Progressivo; }
            set { _Progressivo = value; }
        }

        #endregion Properties

        #region Methods

        /// <summary>
        /// Decrements the stored value and keeps it strictly negative: -5 becomes -6; 0 or any
        /// positive value becomes -1; -2147483645 becomes -2147483646, whose remainder by
        /// 2147483646 is 0, so it wraps to -1. The new value is saved before it is returned in min.
        /// A missing row or an exception returns false with msg set.
        /// </summary>
        public static bool GetMinValueBN(out int min, out string msg)
        {
            min = 0;
            msg = string.Empty;
            try
            {
                var pro = Model.DB.Progressivi.GetByPk("BN", 0);
                if (pro != null)
                {
                    pro.Progressivo = (pro.Progressivo - 1) % 2147483646;
                    if (pro.Progressivo >= 0)
                        pro.Progressivo = -1;
                    pro.Update();

                    min = pro.Progressivo.Value;
                    return true;
                }
                else
                {
                    msg = "Progressivo per concorrenza bus salvataggio doc non trovato";
                    return false;
                }
            }
            catch (Exception ex)
            {
                msg = ex.Message;
                return false;
            }
        }
        #endregion Methods

    }
}
