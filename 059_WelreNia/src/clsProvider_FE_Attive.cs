using System;
using System.Collections.Generic;
using System.Reflection;
using System.Reflection.Emit;

using System.Data.SqlClient;

using Lanveren.BusinessObject.Utilities.Utility;

using Lanveren.BusinessObject.GestoreFramework;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace WelreNia
{
    /// <summary>
    /// Chooses the provider set for a company and passes the call to that provider's class, which
    /// must implement I_ProviderFe.
    /// </summary>
    public class clsProvider_FE_Attive
    {

        public object ProcessInvokeByName(string typeName, string methodName, ref object[] parameteres)
        {
            // The type is looked up only in this assembly, under the WelreNia namespace, by the
            // class name stored for the provider. An unknown name gives a null type, and
            // CreateInstance then throws.
            Type _processType = Assembly.GetExecutingAssembly().GetType("WelreNia." + typeName);
            object _process = Activator.CreateInstance(_processType);
            // The cast throws InvalidCastException when the class does not implement I_ProviderFe,
            // so the null check below never sees a wrong type.
            _process = (I_ProviderFe)_process;
            if (_process == null)
                throw new InvalidOperationException("Activator.CreateInstance returned null. ");
            // InvokeMember writes ref and out results back into parameteres. The callers read them
            // from there by position.
            return typeof(I_ProviderFe).InvokeMember(
                methodName, System.Reflection.BindingFlags.InvokeMethod | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance,
                      null, _process, parameteres);
        }

        #region IO_ProviderFE
        /// <summary>
        /// Esegue il controllo delle fatture inviate e della relativa fase sdi
        /// </summary>
        /// <param name="ltRet"></param>
        /// <param name="codiceDittaImprInf"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool Provider_LetturaStato(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref string err)
        {
            // Both checks use the send direction, although this method reads status.
            int idProvider = -1;
            if (!clsHelperProvider.GetProviderByDittaImp(codiceDittaImprInf, true, ref idProvider, ref err))
                return false;

            //lettura dei dati di lavoro - db t1
            if (!clsHelperProvider.ChkProvider(idProvider, false, ref err))
                return false;

            ClsFE_Provider prov = ClsFE_Provider.GetByPk(idProvider);
            try
            {
                // err is sent in as its current value and read back from index 2. The order must
                // match the provider method's signature.
                object[] parameteres = new object[] { ltRet, codiceDittaImprInf, err };
                bool result = (bool)ProcessInvokeByName(prov.classe, "Provider_LetturaStato", ref parameteres);
                err = (string)parameteres[2];
                return result;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Esegue gli invii delle fatture al provider dedicato
        /// </summary>
        /// <param name="ltRet"></param>
        /// <param name="codiceDittaImprInf"></param>
        /// <param name="numeroFattureInviate"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool Provider_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string err)
        {
            int idProvider = -1;
            if (!clsHelperProvider.GetProviderByDittaImp(codiceDittaImprInf, true, ref idProvider, ref err))
                return false;

            //lettura dei dati di lavoro - db t1
            if (!clsHelperProvider.ChkProvider(idProvider, false, ref err))
                return false;

            ClsFE_Provider prov = ClsFE_Provider.GetByPk(idProvider);
            try
            {
                // The indexes match the signature order: count at 2, error at 3. The provider
                // receives the current count as its starting value.
                object[] parameteres = new object[] { ltRet, codiceDittaImprInf, numeroFattureInviate, err };
                bool result = (bool)ProcessInvokeByName(prov.classe, "Provider_InvioFatture", ref parameteres);
                numeroFattureInviate = (int)parameteres[2];
                err = (string)parameteres[3];
                return result;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }



        #endregion
    }
}
