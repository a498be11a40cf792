/*
 * Declares, in one part of the partial ClsIntegrazioneSdk class, a private parameterless delegate
 * type and a nested three-member enumeration.
 */
using System;

using System.Windows.Forms;

using UtilitySDK = Lanveren.BusinessObject.Utilities.Utility;
using FrameWorkSDK = Lanveren.BusinessObject.GestoreFramework;
using GestoreFilesSDK = Lanveren.BusinessObject.GestoreFiles;
using GestoreArchivioSostitutivoSDK = Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region Delegati
        /// <summary>
        /// Matches any method that takes no arguments and returns nothing.
        /// </summary>
        private delegate void MyTaskWorkerDelegate();
        #endregion

        #region Enumerati
        
        /// <summary>
        /// With no access modifier, the nested enum is private to the class; its members get the
        /// default values 0, 1 and 2 in order.
        /// </summary>
        enum enumTipoXml
        {
            INGRESSO,
            USCITA,
            FINALE
        }

        #endregion
    }
}
