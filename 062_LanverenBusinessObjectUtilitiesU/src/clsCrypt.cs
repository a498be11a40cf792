using System;
using System.Security.Cryptography;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class ClsCrypt
    {
        private static Random randomClass = new Random();

        private static string VeltadexCodifica(string str)
        {
            var strConFinale = "";
            string strConCar;
            bool bRandom = true;
            for (int i = 0; i < str.Length; i++)
            {
                strConCar = str.Substring(i, 1);
                if (bRandom)
                    strConCar = ((char)(strConCar[0] + 2)).ToString();
                else
                    strConCar = ((char)(strConCar[0] - 3)).ToString();
                int iRandom = 32 + randomClass.Next(90);
                if (iRandom == 92)
                    iRandom = 93;//perchè ho un problema su 92
                strConFinale = strConFinale + strConCar + ((char)iRandom).ToString();
                bRandom = !bRandom;
            }
            strConCar = "";
            for (int i = 1; i <= 5; i++)
            {
                int iRandom = 32 + randomClass.Next(90);
                if (iRandom == 92)
                    iRandom = 93;//perchè ho un problema su 92
                strConCar += ((char)iRandom).ToString();
            }
            strConFinale = strConCar + strConFinale;
            return strConFinale;
        }

        private static string VeltadexDecodifica(string str)
        {
            var strConRiesc = "";
            string strConFinale = "";

            if (str.Trim() != "")
            {
                if (str.Length >= 5)
                    strConRiesc = str.Substring(5);
                else
                    strConRiesc = str;
                bool bRandom = true;
                for (int i = 0; i < strConRiesc.Length; i++)
                {
                    if (bRandom)
                        strConFinale = strConFinale + strConRiesc.Substring(i, 1);
                    bRandom = !bRandom;
                }
                strConRiesc = strConFinale;
                strConFinale = "";
                bRandom = true;
                for (int i = 0; i < strConRiesc.Length; i++)
                {
                    string strConCar = strConRiesc.Substring(i, 1);
                    if (bRandom)
                    {
                        char caracter = (char)(strConCar[0] - 2);
                        strConFinale = strConFinale + caracter.ToString();
                    }
                    else
                    {
                        char caracter = (char)(strConCar[0] + 3);
                        strConFinale = strConFinale + caracter.ToString();
                    }
                    bRandom = !bRandom;
                }
            }
            return strConFinale;
        }

        /// <summary>
        /// Esegue la decodifica del codice alfanumerico che è stata precedentemente codificata con il metodo GetPasswordEncrypt;
        /// </summary>
        /// <param name="username">Utente del database</param>
        /// <param name="password">Alfanumerico da decodificare</param>
        /// <returns>Stringa decodificata</returns>
        public static string GetPasswordDecrypt(string username, string password)
        {
            string strReturn = "";
            if (password != string.Empty)
            {
                strReturn = VeltadexDecodifica(password);
            }
            return strReturn;
        }


        /// <summary>
        /// Metodo pubblico che permette di codificare una stringa in base all'utente che sto elaborando,in questo caso viene codificata la password
        /// Pensata per la codifica di stringhe alfanumeriche non inferiore ai 6 caratteri e comprese la @ e l'underscore_
        /// </summary>
        /// <param name="username">Utente</param>
        /// <param name="password">Alfanumerico da codificare</param>
        /// <returns>Parola codificata</returns>
        public static string GetPasswordEncrypt(string username, string password)
        {
            return VeltadexCodifica(password);
        }

        public static string GetPasswordDecrypt(string password)
        {
            string strReturn = "";
            if (password != string.Empty)
            {
                strReturn = VeltadexDecodifica(password);
            }
            return strReturn;
        }


        /// <summary>
        /// Metodo pubblico che permette di codificare una stringa in base all'utente che sto elaborando,in questo caso viene codificata la password
        /// Pensata per la codifica di stringhe alfanumeriche non inferiore ai 6 caratteri e comprese la @ e l'underscore_
        /// </summary>
        /// <param name="password">Alfanumerico da codificare</param>
        /// <returns>Parola codificata</returns>
        public static string GetPasswordEncrypt(string password)
        {
            return VeltadexCodifica(password);
        }

        //------------------------------------------
        // Description: 
        // Inparam stringaDaDecriptare:  Stringa da decriptare
        // OutParam stringaDecriptata: Stringa decriptata
        //------------------------------------------
        public static bool Decrypt(string stringaDaDecriptare, out string stringaDecriptata, bool bVisMsg)
        {
            try
            {
                stringaDecriptata = string.Empty;
                if (stringaDaDecriptare.Equals(string.Empty))
                {
                    stringaDecriptata = string.Empty;
                    return true;
                }

                stringaDecriptata = VeltadexDecodifica(stringaDaDecriptare);
                return true;
            }
            catch
            {
                stringaDecriptata = string.Empty;
                return false;
            }
        }

        //------------------------------------------
        // Description:  
        // Inparam stringaDaCriptare:  Stringa da criptare
        // OutParam stringaCriptata: Stringa criptata
        //------------------------------------------
        public static bool Crypta(string stringaDaCriptare, out string stringaCriptata, bool bVisMsg)
        {
            try
            {
                stringaCriptata = string.Empty;

                if (stringaDaCriptare.Equals(string.Empty))
                {
                    stringaCriptata = string.Empty;
                    return true;
                }

                stringaCriptata = VeltadexCodifica(stringaDaCriptare);

                return true;
            }
            catch
            {
                stringaCriptata = string.Empty;
                return false;
            }
        }
    }
}
