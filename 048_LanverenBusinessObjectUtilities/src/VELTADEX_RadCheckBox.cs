/*
 * A RadCheckBox whose checked state is remembered per user, form and control through ClsRecent,
 * stored as the text "S" for checked and "N" for unchecked. RipristinaUltimoValore sets the
 * container name; OnLoad then reads the saved text, and every toggle writes the new state back.
 * The control swaps in VELTADEX_RadCheckBoxElement through CreateButtonElement and handles that
 * element's ToggleStateChanged itself. This handler raises the control's own toggle event and then
 * saves the state.
 */
using System;

using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.Utilities
{
    public class VELTADEX_RadCheckBox : RadCheckBox, IObjectRestoreValue
    {
        #region Variabili di Classe
        /// <summary>
        /// While this is null nothing is read or saved, and OnLoad always sets the box unchecked.
        /// </summary>
        internal string nomeForm = null;
        #endregion

        /// <summary>    
        /// Restituisce il nome della classe di temi applicata al controllo.   
        /// </summary>    
        public override string ThemeClassName
        {
            get
            {
                // The base type's name is returned so that RadCheckBox theme styles apply to this
                // subclass.
                return typeof(RadCheckBox).FullName;
            }
        }
        
        #region Inizializzazione della classe
        internal ClsRecent rec = new ClsRecent();
        
        /// <summary>
        /// Inizializza una nuova istanza della classe.
        /// </summary>
        public VELTADEX_RadCheckBox()
        {
            InitControl();
        }

        internal void InitControl()
        {
            this.nomeForm = null;
        }
        #endregion

        #region Overrides
        protected override void OnLoad(System.Drawing.Size desiredSize)
        {
            base.OnLoad(desiredSize);

            string valoreCampo = null;
            if (this.nomeForm != null)
            {
                valoreCampo = rec.GetRecentValore(ClsFramework.Login, this.nomeForm, this.Name);
            }
            // A missing or empty stored value counts as "N", so the box starts unchecked.
            if (string.IsNullOrEmpty(valoreCampo))
            {
                valoreCampo = "N";
            }
            // Only "S", in any letter case, gives On: "s" becomes checked, while "N", "X" or any
            // other text leaves the box unchecked.
            this.ToggleState = valoreCampo.ToUpper() == "S" ? Telerik.WinControls.Enumerations.ToggleState.On : Telerik.WinControls.Enumerations.ToggleState.Off;
        }

        protected override RadButtonElement CreateButtonElement()
        {
            VELTADEX_RadCheckBoxElement res = new VELTADEX_RadCheckBoxElement();
            // The handler is attached to the element's event, and it re-raises the toggle on this
            // control so that subscribers of the control are still notified.
            res.ToggleStateChanged += new StateChangedEventHandler(VELTADEX_RadCheckBoxElement_ToggleStateChanged);
            return res;
        }

        private void VELTADEX_RadCheckBoxElement_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.OnToggleStateChanged(args);
            
            // The state is converted back into the same "S"/"N" text that OnLoad reads.
            string valoreCampo = (this.ToggleState == Telerik.WinControls.Enumerations.ToggleState.On ? "S" : "N");
            if (this.nomeForm != null)
            {
                rec.SetRecentValore(ClsFramework.Login, this.nomeForm, this.Name, valoreCampo);
            }
        }
        #endregion

        #region Implementazione IObjectRestore
        public void RipristinaUltimoValore(string nomeContenitore)
        {
            // Only the name is recorded here; the value is read in OnLoad.
            this.nomeForm = nomeContenitore;
        }
        #endregion
    }
}
