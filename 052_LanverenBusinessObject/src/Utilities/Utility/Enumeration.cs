using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// States of a lot on the outside archives (the text its header stores), read with GetDescription.
    /// </summary>
    public enum enumAVArchiviaLista
    {
        [Description("ATTESA")] STATO_ATTESA,
        [Description("INVIATO")] STATO_INVIATO,
        [Description("ARCHIVIATO")] STATO_ARCHIVIATO
    }

    public enum enumAVDocEasyStatoLotto
    {
        [Description("INVIATO")] STATO_INVIATO
    }

    /// <summary>
    /// Values of an enum as number (Key) and description (Value), for the lists of the screens.
    /// </summary>
    public static class Enumeration
    {
        public static List<KeyValuePair<int, string>> GetAll<T>() where T : struct, Enum
        {
            List<KeyValuePair<int, string>> lista = new List<KeyValuePair<int, string>>();
            foreach (T valore in Enum.GetValues(typeof(T)))
                lista.Add(new KeyValuePair<int, string>(Convert.ToInt32(valore), ((Enum)(object)valore).GetDescription()));
            return lista;
        }
    }
}
