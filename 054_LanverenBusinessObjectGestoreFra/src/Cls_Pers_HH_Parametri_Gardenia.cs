/*
 * Reads the IntegrazioneHHveloce personalisation value for the current company and login, and
 * reports whether it equals "S", compared without regard to case through ToUpper.
 */
using System;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class Cls_Pers_HH_Parametri_Gardenia : Cls_Base
    {

        #region Public Method

        public static bool IsPersonalizzazioniGardenia()
        {
            string PersonalizzazioneGARDENIA = String.Empty;

            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.IntegrazioneHHveloce, ClsFramework.CodiceDitta, ClsFramework.Login, out PersonalizzazioneGARDENIA);

            return PersonalizzazioneGARDENIA.ToUpper() == "S";
        }
     
        #endregion

    }
}
