/*
 * Filters a list of file paths, dropping any whose file name is thumbs.dll in any letter case.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace Lanveren.BusinessObject
{
    static class Extension
    {
        public static string[] TogliFileEsclusi(this string[] args)
        {
            List<string> lista = new List<string>();
            foreach (string S in args)
            {
                // Only the name part is compared, so C:\x\THUMBS.DLL is dropped and thumbs.dll.bak
                // is kept.
                if (String.Compare("thumbs.dll", Path.GetFileName(S), true) != 0)
                    lista.Add(S);
            }
            return lista.ToArray();
        }
    }
}
