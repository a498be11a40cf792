/*
 * Groups constant strings for workflow forms, nested first by form class and then in a Label
 * class. Each entry is a pair: a control-style name holding a GUID-format string, and the same
 * name with the suffix _lc_it holding Italian text. Because each form has its own nested scope,
 * the same name can appear under several forms with different values. The classes hold no state
 * and no logic; the only constructors are empty.
 */
namespace Lanveren.BusinessObject.Utilities
{
    public partial class MsgEnum
    {
        public partial class WorkFlow
        {
            public partial class FrmWF_Email
            {
                /// <summary>
                /// Holds only compile-time constants. C# copies const string values into each
                /// assembly that uses them at build time, so changing a value here means rebuilding
                /// the assemblies that depend on it.
                /// </summary>
                public class Label
                {
                    /// <summary>
                    /// Pairing rule kept in every Label class: the base constant holds a
                    /// GUID-format string, and base plus _lc_it holds the Italian text for the same
                    /// entry. Adding an entry means adding both constants.
                    /// </summary>
                    public const string FormText = "AE652713-4D87-49CA-AC75-0B83B7C1FDDF";
                    public const string FormText_lc_it = "Tipologia e-mail";

                    public const string radLabel3 = "DA3FD35F-E0DB-4991-8868-2C452B014C28";
                    public const string radLabel3_lc_it = "Test e-mail";

                    /// <summary>
                    /// The Italian text is not derived from the constant name: btnAnnulla maps to
                    /// "Ripristina". Read the _lc_it value rather than inferring it from the name.
                    /// </summary>
                    public const string btnAnnulla = "BF0A0496-E374-482E-BDF9-42725DF0B587";
                    public const string btnAnnulla_lc_it = "Ripristina";

                    /// <summary>
                    /// btnElimina also exists under FrmWF_TaskGestione.Label with the same text but
                    /// a different GUID string, so callers must qualify the form class.
                    /// </summary>
                    public const string btnElimina = "0EB59293-D62A-4B47-98C2-7CD7B4A4D713";
                    public const string btnElimina_lc_it = "Elimina";

                    /// <summary>
                    /// radLabel2 and radLabel1 also exist under FrmWF_SelezionaAttivitaLibera.Label
                    /// with different values. For radLabel2 the text is "Oggetto" here and "Note"
                    /// there.
                    /// </summary>
                    public const string radLabel2 = "D39DB518-C620-429C-974F-C34BDE3FD4FD";
                    public const string radLabel2_lc_it = "Oggetto";

                    public const string radLabel1 = "F33E28C6-8EC8-41CB-94A9-E298BDACCA82";
                    public const string radLabel1_lc_it = "Campi utilizzabili";

                    public const string lblCodice = "2E81003A-E390-45CB-9189-E7C1400A3A87";
                    public const string lblCodice_lc_it = "Codice";
                }
            }

            /// <summary>
            /// Not declared partial, so every member of this class is in this declaration.
            /// </summary>
            public class FrmWF_ModGestione
            {
                /// <summary>
                /// An explicit empty public constructor behaves the same as the default one the
                /// compiler would supply.
                /// </summary>
                public FrmWF_ModGestione()
                {
                }

                public class Label
                {
                    public const string groupTask = "4AC629A4-A07B-4096-915F-120A31F2D7B3";
                    public const string groupTask_lc_it = "Attività";

                    public const string cbModelli = "B95B428E-4B3C-4A30-BAC2-1A2F456946E5";
                    public const string cbModelli_lc_it = "radDropDownList1";

                    public const string groupCat = "0A582FA0-5B57-4FFD-AAFB-2E8D9456CAF3";
                    public const string groupCat_lc_it = "Categorie";

                    public const string lbDescAtt = "3E0BC665-9EA1-43F9-8CAF-3311F334016A";
                    public const string lbDescAtt_lc_it = "Descr. Attività";

                    /// <summary>
                    /// ckAbilitaNote has the same Italian text here and in
                    /// FrmWF_TaskGestione.Label, but a different GUID string; shared text does not
                    /// mean a shared identifier.
                    /// </summary>
                    public const string ckAbilitaNote = "7646B8A9-BB1A-40CF-A4F2-4129798494D1";
                    public const string ckAbilitaNote_lc_it = "Obbliga note utente";

                    public const string FormText = "0F0C1A6B-A6A8-43CC-B3C0-47F0C99089CF";
                    public const string FormText_lc_it = "Gestione modelli";

                    public const string lbPadre = "B35D8C69-A0D5-4B40-BCE3-4A8ACB225841";
                    public const string lbPadre_lc_it = "Padre";

                    public const string groupDettaglio = "461617BD-5AA5-49AC-BF36-7038AC28F4D6";
                    public const string groupDettaglio_lc_it = "Elenco Task";

                    public const string chkDisableControlloCategoria = "E1210624-EBA8-4F5F-A828-78D95C07114D";
                    public const string chkDisableControlloCategoria_lc_it = "Disabilita controllo categorie";

                    public const string btnDuplica = "894C704B-C0D6-4296-ACF3-79A18CEC5939";
                    public const string btnDuplica_lc_it = "Duplica";

                    public const string lbTipoMail = "9C2397F8-A10F-45A1-9854-9BA1BA912F4F";
                    public const string lbTipoMail_lc_it = "Tipo e-mail";

                    public const string ckAbilAnnullRiapertTask = "1998B9FA-66F9-4B83-B4C3-9BEBBA714CAE";
                    public const string ckAbilAnnullRiapertTask_lc_it = "Abilita respinta task";

                    /// <summary>
                    /// Declaration order has no effect on constants: lblGGScosData2 is declared
                    /// before lblGGScosData1 here without consequence.
                    /// </summary>
                    public const string lblGGScosData2 = "338F8554-4A5A-4F02-ABB1-9C041D0F6479";
                    public const string lblGGScosData2_lc_it = "GG. Scost. 2";

                    public const string ckAbilitaAttPers = "46D7FF43-8CBA-48AF-9A63-9DA74426F41E";
                    public const string ckAbilitaAttPers_lc_it = "Task personalizzati";

                    public const string lbModelli = "50FE9896-DB66-4B22-B69F-9EB8DD5D51C5";
                    public const string lbModelli_lc_it = "Modelli";

                    public const string lbMail = "D1AAAC80-4E20-4243-B559-9F458A8E2828";
                    public const string lbMail_lc_it = "E-mail";

                    public const string ckAggArticoloDocFull = "B8CCD045-9CE7-4F43-AD5A-A3D1B3F84617";
                    public const string ckAggArticoloDocFull_lc_it = "Agg. Articolo doc. completa";

                    public const string lbGGStima = "1CC22D44-869A-47EE-B65C-B3FFA99C7AE0";
                    public const string lbGGStima_lc_it = "GG. Stima";

                    public const string lbGruppo = "ECD9B3E9-EFD8-4E99-9EE5-BEA89F2A5682";
                    public const string lbGruppo_lc_it = "Gruppo utenti";

                    public const string lbNome = "82E6334C-A183-4456-91DF-E10EB4014AD5";
                    public const string lbNome_lc_it = "Nome attività";

                    public const string ckChiusura = "25C0C5BD-0049-4D75-A947-E6FCF7772BA0";
                    public const string ckChiusura_lc_it = "Task di chiusura";

                    public const string chkBloccaMod = "2D40F725-76FE-44CF-81FF-ED26B7173FDB";
                    public const string chkBloccaMod_lc_it = "Blocca fasc. chiuso";

                    public const string lblNomeSp = "C1C95D76-8765-4543-9F39-F3244F8794C3";
                    public const string lblNomeSp_lc_it = "Store Proc. (POST)";

                    public const string lblGGScosData1 = "B057AF83-FC52-4A9B-AA8A-FA1502B931DA";
                    public const string lblGGScosData1_lc_it = "GG. Scost. 1";
                }
            }

            /// <summary>
            /// Holds only its Label constants and an empty constructor.
            /// </summary>
            public class FrmWF_SelezionaAttivitaLibera
            {
                public FrmWF_SelezionaAttivitaLibera()
                {
                }

                public class Label
                {
                    public const string radLabel2 = "8C7D8710-E9A8-4B06-85EF-31F9206BB75D";
                    public const string radLabel2_lc_it = "Note";

                    public const string FormText = "C9BE7F28-B468-430C-8C56-3C661E07A68A";
                    public const string FormText_lc_it = "Seleziona attività libera";

                    public const string btnElabora = "EFD4E8E2-A208-4DEC-A99F-4B3AA548EAD9";
                    public const string btnElabora_lc_it = "Elabora";

                    public const string radLabel1 = "C8DAA697-6D84-47FA-B87C-B7B722512B5C";
                    public const string radLabel1_lc_it = "Password";

                    public const string chForzaChiusura = "8D677805-F35B-4D3E-B4A8-C07FA109BCF2";
                    public const string chForzaChiusura_lc_it = "Forza chiusura";
                }
            }

            /// <summary>
            /// Many entry names here also appear in FrmWF_ModGestione.Label (lbGruppo, lbNome,
            /// lbMail, ckChiusura, groupDettaglio and others). Each shared name has a different
            /// GUID string in this form, so entries cannot be swapped between the two forms.
            /// </summary>
            public class FrmWF_TaskGestione
            {
                public FrmWF_TaskGestione()
                {
                }

                public class Label
                {
                    public const string lbGruppo = "0700186E-C963-4BE7-ADED-0B9EFD49C621";
                    public const string lbGruppo_lc_it = "Gruppo utenti";

                    public const string lbNome = "C0DE98A1-0EC0-4066-B16D-11C11942E399";
                    public const string lbNome_lc_it = "Nome attività";

                    public const string lbMail = "22628135-B554-45A7-AD8F-1B22D883B62B";
                    public const string lbMail_lc_it = "E-mail";

                    public const string lbTipoMail = "5863CBDF-CAB0-4065-8D8E-3CC8C445A00B";
                    public const string lbTipoMail_lc_it = "Tipo e-mail";

                    public const string lbTask = "6A235154-37D0-4A38-9E45-48E335CD2A42";
                    public const string lbTask_lc_it = "Task";

                    public const string ckAggArticoloDocFull = "B6B04A26-04B3-45EB-B11C-538974546FFB";
                    public const string ckAggArticoloDocFull_lc_it = "Agg. Articolo doc. completa";

                    public const string lbDescAtt = "C68C5883-7907-480E-8B23-81038DE3B1EB";
                    public const string lbDescAtt_lc_it = "Descr. Attività";

                    public const string btnVisibilita = "E7770CFD-1815-4F2D-9E0D-96667FE0FF07";
                    public const string btnVisibilita_lc_it = "Visibilità";

                    public const string FormText = "F5E1BCCB-E039-4965-8C12-96827F02182A";
                    public const string FormText_lc_it = "Gestione task workflow";

                    public const string ckAbilitaNote = "4372773E-3EFC-43FA-93D2-B25B2F8FF9E8";
                    public const string ckAbilitaNote_lc_it = "Obbliga note utente";

                    /// <summary>
                    /// The text "Ripristina" also belongs to btnAnnulla in FrmWF_Email, under a
                    /// different name and GUID string. The Italian text alone therefore does not
                    /// identify an entry.
                    /// </summary>
                    public const string radMenuCatCampoSelAll = "14F50864-C611-4EA1-A9CC-B6263DB2F79C";
                    public const string radMenuCatCampoSelAll_lc_it = "Ripristina";

                    public const string ckAbilAnnullRiapertTask = "C8C8239C-22BD-4510-9990-B7CD6736009B";
                    public const string ckAbilAnnullRiapertTask_lc_it = "Abilita respinta task";

                    public const string ckChiusura = "D9E10FA1-9D82-45C7-BD1B-B96A0CB72FA5";
                    public const string ckChiusura_lc_it = "Task di chiusura";

                    public const string btnElimina = "8E2AA4A4-5205-462C-AFB0-C71501F3B2A9";
                    public const string btnElimina_lc_it = "Elimina";

                    public const string groupDettaglio = "07152EA5-638E-4920-BCC9-CAFFA73D60C2";
                    public const string groupDettaglio_lc_it = "Elenco Task";

                    public const string lbGGStima = "EB075E3F-7FA2-42CA-BE52-D4A21909E4DA";
                    public const string lbGGStima_lc_it = "GG. Stima";

                    public const string radMenuCatCampoElimina = "85CBD9E0-6442-4230-8B4D-E80706D66795";
                    public const string radMenuCatCampoElimina_lc_it = "Cancella";

                    public const string cbTask = "DD6B8324-D216-4E78-9296-E94C4E10E518";
                    public const string cbTask_lc_it = "radDropDownList1";

                    public const string ckDisabilita = "4C8922F8-3B58-43CD-8B6A-EC47F3E6B8CD";
                    public const string ckDisabilita_lc_it = "Disabilita";
                }
            }
        }
    }
}
