/*
 * Reads the current Windows identity and queries an LDAP directory through
 * System.DirectoryServices to check credentials by binding, list user account names and list group
 * names. User names can come from the whole directory, or from one named group and every group
 * nested inside it. GetAllADUsers calls Authenticate first and only then binds its search root
 * with the same credentials. For a group, it resolves the group's distinguished name,
 * GetFiltroGruppo recursively gathers nested group names into one shared list, and each group is
 * searched in turn, with AddUsers merging the results. Every value put into a filter passes
 * through EscapeLdapFilter. Failures are caught and become a false result, an error string, or an
 * empty or partial list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.DirectoryServices;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsActiveDirectory
    {
        #region "VARIABILI"

            /// <summary>
            /// Switch for every ClsDebug.ScriviLogActiveDirectory call in the class; it starts
            /// false and nothing here changes it, so logging happens only if this value is edited.
            /// </summary>
            static Boolean B_ATTIVA_LOG = false;

        #endregion

        #region "FUNZIONI E PROCEDURE"

            public static bool GetCurrentUser( ref string Dominio, ref string Name)
            {
                try
                {
                    // Both outputs are cleared first, so a failure while reading the identity
                    // leaves empty strings rather than the caller's previous values.
                    Dominio = "";
                    Name = "";

                    Name = System.Security.Principal.WindowsIdentity.GetCurrent().Name;

                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetCurrentUser- Name: " + Name);

                    if (!String.IsNullOrEmpty(Name))
                    {
                        // Only the first two backslash-separated segments are used; any further
                        // segments are dropped.
                        string[] nameSplit = Name.Split(new char[]{'\\'});
                        if (nameSplit.Length > 0) Dominio = nameSplit[0];

                        if (nameSplit.Length > 1) Name = nameSplit[1];

                        if (B_ATTIVA_LOG == true)
                        {
                            ClsDebug.ScriviLogActiveDirectory("GetCurrentUser- Dominio: " + Dominio);
                            ClsDebug.ScriviLogActiveDirectory("GetCurrentUser- Name: " + Name);
                        }
                    }


                    return true;
                }
                catch (Exception ex)
                {
                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetCurrentUser- errore: " + ex.InnerException.Message);
                    return false;
                }
            }

            public static bool Authenticate(string domain, string userName, string password)
            {
                bool authentic = false;
                if (String.IsNullOrEmpty(password)) return authentic;
                try
                {
                    DirectoryEntry entry = new DirectoryEntry("LDAP://" + domain, userName, password);
                    // Reading NativeObject forces the actual bind with the given credentials; a
                    // rejected bind throws here, leaving authentic false.
                    Object nativeObject = entry.NativeObject;

                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("Authenticate - Dominio: " + domain + " userName: " + userName + "authentic =true");
                    authentic = true;
                }
                catch (DirectoryServicesCOMException ex)
                {
                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("Authenticate- errore: " + ex.InnerException.Message);
                }

                return authentic;
            }

            /// <summary>
            /// Returns directory user account names: all of them when gruppo is empty, otherwise
            /// the members of the named group and of every group nested under it. err stays "" on
            /// success and gets a message when authentication fails, the group is not found or an
            /// exception occurs; after an exception the list still holds any names collected before
            /// it.
            /// </summary>
            public static List<string> GetAllADUsers( string Dominio, string utenteDominio, string passwordDominio, string gruppo, out string err)
            {
                err = "";
                List<string> users = new List<string>();
                try
                {
                    DirectoryEntry root = new DirectoryEntry();
                    // Credentials are checked before the search root is built; if they fail, the
                    // empty list is returned with err set.
                    if (!Authenticate(Dominio, utenteDominio, passwordDominio ))
                    {
                        err = "Utente non abilitato";
                        if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- autenticato = false ");
                        return users;
                    }
                    else
                    {
                        if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- autenticato = true ");
                    }

                    root = new DirectoryEntry( "LDAP://" + Dominio , utenteDominio, passwordDominio);

                    DirectorySearcher ds = new DirectorySearcher(root);

                    // AddUsers reads samaccountname and falls back to displayname, so both must be
                    // loaded for the fallback to work.
                    ds.PropertiesToLoad.Add("samaccountname");
                    ds.PropertiesToLoad.Add("displayname");
                    ds.PropertiesToLoad.Add("userAccountControl");
                    ds.PropertiesToLoad.Add("IsAccountLocked");
                    ds.PropertiesToLoad.Add("memberOf");
                    ds.SearchScope = SearchScope.Subtree;
                    // A nonzero PageSize makes FindAll page through the results 1000 at a time
                    // instead of stopping at the server's size limit.
                    ds.PageSize = 1000;

                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- gruppo =  "+ gruppo);

                    if (!String.IsNullOrEmpty(gruppo))
                    {
                        List<string> ElencoGruppo = new List<string>();

                        DirectorySearcher ldapGroupSearch = new DirectorySearcher(root);
                        // Looks the group up by common name; if several groups share that cn, only
                        // the first result is used.
                        ldapGroupSearch.Filter = string.Format("(&(objectCategory=group)(cn={0}))", EscapeLdapFilter(gruppo));
                        ldapGroupSearch.PropertiesToLoad.Add("distinguishedName");
                        SearchResultCollection res = ldapGroupSearch.FindAll();

                        if (res.Count > 0 )
                        {

                            if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- distinguishedName =  " + res[0].Properties["distinguishedName"][0].ToString());

                            // The starting group is listed before the recursion, so
                            // GetFiltroGruppo's Contains check treats it as already seen and never
                            // adds it twice.
                            ElencoGruppo.Add(res[0].Properties["distinguishedName"][0].ToString());

                            GetFiltroGruppo(root, res[0].Properties["distinguishedName"][0].ToString(), ref ElencoGruppo);
                        }
                        else
                        {
                            err = "Gruppo non trovato";
                            if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- gruppo =  " + err);
                            return users;
                        }

                        // Runs one memberOf search per collected group. A plain memberOf filter
                        // matches direct membership only, which is why the nested groups are
                        // gathered first. A user found through several groups appears once,
                        // because AddUsers skips names already in the list.
                        foreach (string Gruppo in ElencoGruppo)
                        {
                            ds.Filter = string.Format("(&(memberOf={0})(samAccountType=805306368)) ", EscapeLdapFilter(Gruppo));

                            if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- Filtro gruppo =  " + ds.Filter);

                            SearchResultCollection results = ds.FindAll();

                            if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- Risultato ricerca =  " + results.Count.ToString());


                            AddUsers(ref users, results);

                        }
                    }
                    else
                    {
                        // With no group given, the filter covers every entry of this
                        // samAccountType anywhere under the root.
                        ds.Filter = "(samAccountType=805306368)";
                        SearchResultCollection results = ds.FindAll();
                        if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- Risultato ricerca senza gruppo =  " + results.Count.ToString());

                        AddUsers(ref users, results);
                    }

                  

                    

                }
                catch (Exception ex)
                {
                    // The exception message replaces err, and the names gathered so far are still
                    // returned below.
                    err = "Errore nell'estrazione . Err: " + ex.Message;
                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetAllADUsers- errore: " + err);
                }

                return users;
            }

            /// <summary>
            /// Escapes the characters that are special in LDAP search filters as a backslash plus
            /// two hex digits, so "a*(b)" becomes "a\2a\28b\29". Input is scanned one character at
            /// a time, so backslashes added by escaping are never escaped again. Null or empty
            /// input is returned unchanged.
            /// </summary>
            private static string EscapeLdapFilter(string valore)
            {
                if (String.IsNullOrEmpty(valore)) return valore;

                StringBuilder sb = new StringBuilder();
                foreach (char c in valore)
                {
                    switch (c)
                    {
                        case '\\': sb.Append("\\5c"); break;
                        case '*': sb.Append("\\2a"); break;
                        case '(': sb.Append("\\28"); break;
                        case ')': sb.Append("\\29"); break;
                        case '\0': sb.Append("\\00"); break;
                        default: sb.Append(c); break;
                    }
                }
                return sb.ToString();
            }

            /// <summary>
            /// Appends each result's samaccountname to users, or its displayname when
            /// samaccountname is absent. A name already in the list is skipped through
            /// List.Contains, which keeps users free of duplicates across repeated calls. Entries
            /// with neither property are skipped. An exception ends the loop and keeps the names
            /// added before it.
            /// </summary>
            private static void AddUsers( ref List<string> users, SearchResultCollection results)
            {
                try
                {
                    if (results != null)
                    {
                        if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("AddUsers- users count : " + users.Count.ToString());
                        if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("AddUsers- results count : " + results.Count.ToString());

                        foreach (SearchResult search in results)
                        {
                            if (search.Properties.Contains("samaccountname"))
                            {
                                if (!users.Contains((string)search.Properties["samaccountname"][0]))
                                {
                                    users.Add((string)search.Properties["samaccountname"][0]);
                                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("AddUsers- user : " + (string)search.Properties["samaccountname"][0]);
                                }
                            }
                            else if (search.Properties.Contains("displayname"))
                            {
                                if (!users.Contains((string)search.Properties["displayname"][0]))
                                {
                                    users.Add((string)search.Properties["displayname"][0]);
                                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("AddUsers- user : " + (string)search.Properties["displayname"][0]);
                                }
                            }
                            else
                            {
                                if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("AddUsers- user : non trovato ne displayname ne  samaccountname.");
                            }

                        }

                        if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("AddUsers- users count : " + users.Count.ToString());
                    }
                }
                catch (Exception ex)
                {
                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("AddUsers- errore: " + ex.Message);
                }
            }

            /// <summary>
            /// Recursively adds to ElencoGruppi the distinguished name of each group whose memberOf
            /// contains GruppoID, then descends into each newly added group. The Contains check
            /// before adding stops the recursion at groups already listed, so cyclic nesting ends.
            /// An exception is caught at the level where it occurs and abandons only that level's
            /// remaining groups; callers further up continue.
            /// </summary>
            private static void GetFiltroGruppo( DirectoryEntry root , string GruppoID , ref List<string> ElencoGruppi)
            {
                try
                {
                    DirectorySearcher ldapGroupsSearch = new DirectorySearcher(root);
                    ldapGroupsSearch.Filter = string.Format("(&(memberOf={0})(objectClass=group))", EscapeLdapFilter(GruppoID));
                    ldapGroupsSearch.PropertiesToLoad.Add("distinguishedName");
                    SearchResultCollection rgroups = ldapGroupsSearch.FindAll();

                    if (rgroups.Count > 0)
                    {
                        for( int iGruppo = 0;  iGruppo < rgroups.Count ; iGruppo ++)
                        {
                            if (!ElencoGruppi.Contains( rgroups[iGruppo].Properties["distinguishedName"][0].ToString()))
                            {
                                if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetFiltroGruppo- Add Gruppo =  " + rgroups[iGruppo].Properties["distinguishedName"][0].ToString());

                                ElencoGruppi.Add(rgroups[iGruppo].Properties["distinguishedName"][0].ToString());
                                GetFiltroGruppo(root, rgroups[iGruppo].Properties["distinguishedName"][0].ToString(), ref ElencoGruppi);
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    if (B_ATTIVA_LOG == true) ClsDebug.ScriviLogActiveDirectory("GetFiltroGruppo- errore =  " + ex.Message);
                }

            }

            public static List<string> GetElencoGruppo(string Dominio, string utenteDominio, string passwordDominio, bool bUtenteCorrente)
            {
                List<string> Ritorno = new List<string>();

                try
                {
                    DirectoryEntry root = new DirectoryEntry();

                   

                    if (!bUtenteCorrente)
                    {
                        root = new DirectoryEntry("LDAP://" + Dominio, utenteDominio, passwordDominio);
                    }
   
                    else
                    {
                        // RootDSE's defaultNamingContext holds the domain's base distinguished
                        // name, which becomes the LDAP path of the search root.
                        root = new DirectoryEntry("LDAP://" + new DirectoryEntry("LDAP://RootDSE").Properties["defaultNamingContext"][0]?.ToString());
                    }


                    DirectorySearcher ds = new DirectorySearcher(root);
                    // The sort is requested from the server, so results, and therefore Ritorno,
                    // come back ordered by name.
                    ds.Sort = new System.DirectoryServices.SortOption("name", System.DirectoryServices.SortDirection.Ascending);
                    ds.PropertiesToLoad.Add("name");
                    ds.PropertiesToLoad.Add("memberof");
                    ds.PropertiesToLoad.Add("member");
                    ds.Filter = "(&(objectCategory=Group))";
                    ds.PageSize = 1000;

                    SearchResultCollection results = ds.FindAll();
               
                    if (results != null)
                    {
                        foreach (SearchResult search in results)
                        {
                            // If an entry has no name value, indexing it throws and the empty
                            // catch returns the names collected so far.
                            Ritorno.Add((string)search.Properties["name"][0]);
                        }
                    }
                    
                }
                catch
                {
                }

                return Ritorno;
            }

        #endregion
    }
}
