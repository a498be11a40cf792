/*
 * A RadBrowseEditor that remembers its last value per user, form and control through ClsRecent.
 * RipristinaUltimoValore stores the container name, and only once that name is set does OnLoad
 * restore the saved value and OnValidated write the current one. The stored entry is keyed by
 * ClsFramework.Login, that name and the control's Name, so for a restore to happen
 * RipristinaUltimoValore must be called before the control loads.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.Utilities
{
    #region RadBrowserEditor

    public class VELTADEX_RadBrowserEditor : RadBrowseEditor, IObjectRestoreValue
    {
        #region Variabili di Classe
        /// <summary>
        /// Null disables both restoring and saving; RipristinaUltimoValore is what sets it.
        /// </summary>
        internal string nomeForm = null;
        #endregion

        #region Proprietà per cambiare il tema
        /// <summary>
        /// Restituisce/imposta il nome della classe di 
        /// tema da applicare al controllo.
        /// </summary>
        public override string ThemeClassName
        {
            get
            {
                // Reporting the base type's name lets the RadBrowseEditor theme styles apply to
                // this subclass.
                return typeof(RadBrowseEditor).FullName;
            }
            // Assigned values are ignored, so the theme class name cannot be changed.
            set
            {
            }
        }
        #endregion

        #region Inizializzazione della classe
        internal ClsRecent rec = new ClsRecent();
        
        /// <summary>
        /// Inizializza una nuova istanza della classe.
        /// </summary>
        public VELTADEX_RadBrowserEditor()
        {
            InitControl();
        }

        internal void InitControl()
        {
            this.nomeForm = null;
        }
        #endregion

        #region Overoide Metodi
        protected override void OnLoad(Size desiredSize)
        {
            base.OnLoad(desiredSize);
            if (this.nomeForm != null)
            {
                // The restored value replaces whatever Value held when the control loaded.
                this.Value = rec.GetRecentValore(ClsFramework.Login, this.nomeForm, this.Name);
            }
        }
        
        protected override void OnValidated(EventArgs e)
        {
            base.OnValidated(e);
            if (this.nomeForm != null)
            {
                // The value is saved each time the control passes validation, so the latest
                // validated value is what the next load restores.
                rec.SetRecentValore(ClsFramework.Login, this.nomeForm, this.Name, this.Value);
            }
        }
        #endregion

        #region Implementazione IObjectRestore
        public void RipristinaUltimoValore(string nomeContenitore)
        {
            // Only the name is recorded here; the actual restore happens in OnLoad.
            this.nomeForm = nomeContenitore;
        }
        #endregion
    }
    #endregion
}
