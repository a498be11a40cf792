/*
 * A serializable List of TestaTabellaBase. Its only addition is TotaleRighePerPaginazione, a row
 * total kept apart from Count that defaults to 0.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    [Serializable()]
    public class TestaTabellaBase_Collection : List<Lanveren.BusinessObject.GestoreFramework.TestaTabellaBase>
    {
        //constructors
        public TestaTabellaBase_Collection()
        {
            
        }

        #region "Attibutes & Properties"
        /// <summary>
        /// Nothing here ties this value to Count, so whoever fills the list must set it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion

       

    }
}
