/*
 * Base class that keeps an optional sender object and implements IDisposable through a disposed
 * flag. The explicit IDisposable.Dispose and the finalizer both go through the virtual
 * Dispose(bool), which derived classes can override. In the base class, the flag makes every call
 * after the first do nothing.
 */
using System;
using Frm = System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;

using TRG = Telerik.WinControls.UI; // per telerik.

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class Cls_Base : IDisposable
    {
        #region VARIABILI

            /// <summary>
            /// Whatever object the creator passes in; it is null when the parameterless constructor
            /// is used.
            /// </summary>
            public  object senderPerGestore;
            private bool disposedValue;

        #endregion


        #region FUNZIONI

            public Cls_Base()
            {
                senderPerGestore = null;
            }

            public Cls_Base(object senderPerGestore)
            {
                this.senderPerGestore = senderPerGestore;
            }

            public virtual void Dispose(bool disposing)
            {
                if (!disposedValue)
                {
                    disposedValue = true;
                    GC.SuppressFinalize(this);
                }
            }

            ~Cls_Base()
            {
                Dispose(false);
            }


            void IDisposable.Dispose()
            {
                Dispose(true);
                GC.SuppressFinalize(this);
            }

        #endregion

    }
}
