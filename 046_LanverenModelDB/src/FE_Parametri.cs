/*
 * Maps FE_Parametri rows, keyed by DittaZalveNix, onto an entity holding the Cedente_,
 * Rappresent_, Terzo_ and transmitter column groups, provider ids, API credentials and mail and
 * IMAP settings. GetByPk fetches a company's row, and the small getters build on it or on
 * Seleziona to return one value, falling back to an empty string when no row is found. The empty
 * collection and query classes only bind the generic base types to this entity.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Electronic-invoicing parameters of a company.
	/// </summary>
	public partial class FE_Parametri : EntityTabella<FE_Parametri, FE_Parametri_Collection>
	{
		protected override string NomeTabella { get { return "FE_Parametri"; } }
		/// <summary>
		/// One key column, so each DittaZalveNix value has at most one parameter row, which is what
		/// lets the getters below rely on GetByPk.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "DittaZalveNix" }; } }

		public string DittaZalveNix { get; set; }
		/// <summary>
		/// Every column here, the numeric, date and flag ones included, is nullable, so a new or
		/// partly filled row leaves unset values null rather than 0 or false.
		/// </summary>
		public string CartellaPadre { get; set; }
		public string Cedente_AlboProfessionale { get; set; }
		public string Cedente_Cap { get; set; }
		public string Cedente_CodEori { get; set; }
		public string Cedente_CodiceFiscale { get; set; }
		public string Cedente_Cognome { get; set; }
		public string Cedente_Comune { get; set; }
		public string Cedente_Contatti_Email { get; set; }
		public string Cedente_Contatti_Fax { get; set; }
		/// <summary>
		/// The _Presente flags are bool?, so each has three states, true, false and null for never
		/// set, and code testing them must decide how null counts.
		/// </summary>
		public bool? Cedente_Contatti_Presente { get; set; }
		public string Cedente_Contatti_Telefono { get; set; }
		public DateTime? Cedente_DataIscrizioneAlbo { get; set; }
		public string Cedente_Denominazione { get; set; }
		public string Cedente_IdCodice { get; set; }
		public string Cedente_IdPaese { get; set; }
		public string Cedente_Indirizzo { get; set; }
		public string Cedente_Nazione { get; set; }
		public string Cedente_Nome { get; set; }
		public string Cedente_NumeroCivico { get; set; }
		public string Cedente_NumeroIscrizioneAlbo { get; set; }
		/// <summary>
		/// The Cedente_Organiz_ columns form a second address block beside Cedente_Indirizzo,
		/// Cedente_Cap, Cedente_Comune and the rest, with the same set of parts plus its own
		/// _Presente flag.
		/// </summary>
		public string Cedente_Organiz_Cap { get; set; }
		public string Cedente_Organiz_Comune { get; set; }
		public string Cedente_Organiz_Indirizzo { get; set; }
		public string Cedente_Organiz_Nazione { get; set; }
		public string Cedente_Organiz_NumeroCivico { get; set; }
		public bool? Cedente_Organiz_Presente { get; set; }
		public string Cedente_Organiz_Provincia { get; set; }
		public string Cedente_Provincia { get; set; }
		public string Cedente_ProvinciaAlbo { get; set; }
		/// <summary>
		/// Cedente_Rea_Capitale is the only decimal column; it stays null until set.
		/// </summary>
		public decimal? Cedente_Rea_Capitale { get; set; }
		public string Cedente_Rea_Numero { get; set; }
		public bool? Cedente_Rea_Presente { get; set; }
		public string Cedente_Rea_SocioUnico { get; set; }
		public string Cedente_Rea_StatoLiquidazione { get; set; }
		public string Cedente_Rea_Ufficio { get; set; }
		public string Cedente_RegimeFiscale { get; set; }
		public string Cedente_RifAmministrazione { get; set; }
		public string Cedente_Titolo { get; set; }
		public int? ConveritaDocEasy { get; set; }
		public int? ConveritaPec { get; set; }
		public int? ConveritaPecPassive { get; set; }
		public string DescrizioneCnpClientArancia { get; set; }
		public string DocEasyApiKey { get; set; }
		public string DocEasyApiSecret { get; set; }
		public string DocEasyUrlApi { get; set; }
		public string FormatoTrasmissione { get; set; }
		/// <summary>
		/// IdProviderInvio and IdProviderRicezione are int?, the same type as FE_Provider.Codice.
		/// </summary>
		public int? IdProviderInvio { get; set; }
		public int? IdProviderRicezione { get; set; }
		public string IdTipoCartella { get; set; }
		public string IdentificativoCnpClientArancia { get; set; }
		/// <summary>
		/// The Passive_ columns repeat most of the unprefixed mail settings under their own names,
		/// e.g. Passive_ImapAddress beside imapAddress and Passive_MaxDimFattInBytes beside
		/// maxDimInBytes; they are separate columns and nothing here copies one set into the other.
		/// </summary>
		public string Passive_CodDest { get; set; }
		public string Passive_ImapAddress { get; set; }
		/// <summary>
		/// Ports are stored as strings, here and in imapPort, portaPec and Passive_PortaPec, so
		/// code needing a number must parse them and handle null or non-numeric text.
		/// </summary>
		public string Passive_ImapPort { get; set; }
		public string Passive_IndirizzoPec { get; set; }
		public string Passive_IndirizzoPecSdi { get; set; }
		public string Passive_Mailbox { get; set; }
		public string Passive_MailboxArchivio { get; set; }
		/// <summary>
		/// As an int? it holds at most 2,147,483,647 bytes, or null when unset.
		/// </summary>
		public int? Passive_MaxDimFattInBytes { get; set; }
		public string Passive_NomeAllegatoCert { get; set; }
		public string Passive_PasswordPec { get; set; }
		public string Passive_PortaPec { get; set; }
		public string Passive_PreavvisoIsNonConsegna { get; set; }
		public int? Passive_ProtocolloSmtp { get; set; }
		public string Passive_SmtpPec { get; set; }
		public string Passive_UsernamePec { get; set; }
		public string PasswordDocEasyApi { get; set; }
		public string ProgressivoInvio { get; set; }
		public int? ProtSMTP { get; set; }
		public string Rappresent_CodEori { get; set; }
		public string Rappresent_CodiceFiscale { get; set; }
		public string Rappresent_Cognome { get; set; }
		public string Rappresent_Denominazione { get; set; }
		public string Rappresent_IdCodice { get; set; }
		public string Rappresent_IdPaese { get; set; }
		public string Rappresent_Nome { get; set; }
		public bool? Rappresent_Presente { get; set; }
		public string Rappresent_Titolo { get; set; }
		public string Terzo_CodEori { get; set; }
		public string Terzo_CodiceFiscale { get; set; }
		public string Terzo_Cognome { get; set; }
		public string Terzo_Denominazione { get; set; }
		public string Terzo_IdCodice { get; set; }
		public string Terzo_IdPaese { get; set; }
		public string Terzo_Nome { get; set; }
		public bool? Terzo_Presente { get; set; }
		public string Terzo_Titolo { get; set; }
		/// <summary>
		/// The Tramisttente_ spelling must match the database columns and the filter text in
		/// GetTramisttente_IdCodice; renaming it in one place only would break the mapping.
		/// </summary>
		public string Tramisttente_IdCodice { get; set; }
		public string Tramisttente_IdPaese { get; set; }
		public string Trasmittente_Email { get; set; }
		public string Trasmittente_Telefono { get; set; }
		public string UtenteDocEasyApi { get; set; }
		public string dominioDocEasy { get; set; }
		public string imapAddress { get; set; }
		public string imapPort { get; set; }
		public string indirizzoMittente { get; set; }
		public string indirizzoPecSdi { get; set; }
		public string mailbox { get; set; }
		public string mailboxArchivio { get; set; }
		public int? maxDimInBytes { get; set; }
		public string nomeXMLAllegatoCertificazione { get; set; }
		public string passwordDocEasy { get; set; }
		public string passwordPec { get; set; }
		public string portaPec { get; set; }
		public string smtpServer { get; set; }
		public string testoPreavvisoIsNonConsegna { get; set; }
		public string userDocEasy { get; set; }
		public string userNamePec { get; set; }

		/// <summary>
		/// Column-name constants, each equal to its member name, for building filters without
		/// typing literals.
		/// </summary>
		public struct Columns
		{
			public const string DittaZalveNix = "DittaZalveNix";
			public const string CartellaPadre = "CartellaPadre";
			public const string Cedente_AlboProfessionale = "Cedente_AlboProfessionale";
			public const string Cedente_Cap = "Cedente_Cap";
			public const string Cedente_CodEori = "Cedente_CodEori";
			public const string Cedente_CodiceFiscale = "Cedente_CodiceFiscale";
			public const string Cedente_Cognome = "Cedente_Cognome";
			public const string Cedente_Comune = "Cedente_Comune";
			public const string Cedente_Contatti_Email = "Cedente_Contatti_Email";
			public const string Cedente_Contatti_Fax = "Cedente_Contatti_Fax";
			public const string Cedente_Contatti_Presente = "Cedente_Contatti_Presente";
			public const string Cedente_Contatti_Telefono = "Cedente_Contatti_Telefono";
			public const string Cedente_DataIscrizioneAlbo = "Cedente_DataIscrizioneAlbo";
			public const string Cedente_Denominazione = "Cedente_Denominazione";
			public const string Cedente_IdCodice = "Cedente_IdCodice";
			public const string Cedente_IdPaese = "Cedente_IdPaese";
			public const string Cedente_Indirizzo = "Cedente_Indirizzo";
			public const string Cedente_Nazione = "Cedente_Nazione";
			public const string Cedente_Nome = "Cedente_Nome";
			public const string Cedente_NumeroCivico = "Cedente_NumeroCivico";
			public const string Cedente_NumeroIscrizioneAlbo = "Cedente_NumeroIscrizioneAlbo";
			public const string Cedente_Organiz_Cap = "Cedente_Organiz_Cap";
			public const string Cedente_Organiz_Comune = "Cedente_Organiz_Comune";
			public const string Cedente_Organiz_Indirizzo = "Cedente_Organiz_Indirizzo";
			public const string Cedente_Organiz_Nazione = "Cedente_Organiz_Nazione";
			public const string Cedente_Organiz_NumeroCivico = "Cedente_Organiz_NumeroCivico";
			public const string Cedente_Organiz_Presente = "Cedente_Organiz_Presente";
			public const string Cedente_Organiz_Provincia = "Cedente_Organiz_Provincia";
			public const string Cedente_Provincia = "Cedente_Provincia";
			public const string Cedente_ProvinciaAlbo = "Cedente_ProvinciaAlbo";
			public const string Cedente_Rea_Capitale = "Cedente_Rea_Capitale";
			public const string Cedente_Rea_Numero = "Cedente_Rea_Numero";
			public const string Cedente_Rea_Presente = "Cedente_Rea_Presente";
			public const string Cedente_Rea_SocioUnico = "Cedente_Rea_SocioUnico";
			public const string Cedente_Rea_StatoLiquidazione = "Cedente_Rea_StatoLiquidazione";
			public const string Cedente_Rea_Ufficio = "Cedente_Rea_Ufficio";
			public const string Cedente_RegimeFiscale = "Cedente_RegimeFiscale";
			public const string Cedente_RifAmministrazione = "Cedente_RifAmministrazione";
			public const string Cedente_Titolo = "Cedente_Titolo";
			public const string ConveritaDocEasy = "ConveritaDocEasy";
			public const string ConveritaPec = "ConveritaPec";
			public const string ConveritaPecPassive = "ConveritaPecPassive";
			public const string DescrizioneCnpClientArancia = "DescrizioneCnpClientArancia";
			public const string DocEasyApiKey = "DocEasyApiKey";
			public const string DocEasyApiSecret = "DocEasyApiSecret";
			public const string DocEasyUrlApi = "DocEasyUrlApi";
			public const string FormatoTrasmissione = "FormatoTrasmissione";
			public const string IdProviderInvio = "IdProviderInvio";
			public const string IdProviderRicezione = "IdProviderRicezione";
			public const string IdTipoCartella = "IdTipoCartella";
			public const string IdentificativoCnpClientArancia = "IdentificativoCnpClientArancia";
			public const string Passive_CodDest = "Passive_CodDest";
			public const string Passive_ImapAddress = "Passive_ImapAddress";
			public const string Passive_ImapPort = "Passive_ImapPort";
			public const string Passive_IndirizzoPec = "Passive_IndirizzoPec";
			public const string Passive_IndirizzoPecSdi = "Passive_IndirizzoPecSdi";
			public const string Passive_Mailbox = "Passive_Mailbox";
			public const string Passive_MailboxArchivio = "Passive_MailboxArchivio";
			public const string Passive_MaxDimFattInBytes = "Passive_MaxDimFattInBytes";
			public const string Passive_NomeAllegatoCert = "Passive_NomeAllegatoCert";
			public const string Passive_PasswordPec = "Passive_PasswordPec";
			public const string Passive_PortaPec = "Passive_PortaPec";
			public const string Passive_PreavvisoIsNonConsegna = "Passive_PreavvisoIsNonConsegna";
			public const string Passive_ProtocolloSmtp = "Passive_ProtocolloSmtp";
			public const string Passive_SmtpPec = "Passive_SmtpPec";
			public const string Passive_UsernamePec = "Passive_UsernamePec";
			public const string PasswordDocEasyApi = "PasswordDocEasyApi";
			public const string ProgressivoInvio = "ProgressivoInvio";
			public const string ProtSMTP = "ProtSMTP";
			public const string Rappresent_CodEori = "Rappresent_CodEori";
			public const string Rappresent_CodiceFiscale = "Rappresent_CodiceFiscale";
			public const string Rappresent_Cognome = "Rappresent_Cognome";
			public const string Rappresent_Denominazione = "Rappresent_Denominazione";
			public const string Rappresent_IdCodice = "Rappresent_IdCodice";
			public const string Rappresent_IdPaese = "Rappresent_IdPaese";
			public const string Rappresent_Nome = "Rappresent_Nome";
			public const string Rappresent_Presente = "Rappresent_Presente";
			public const string Rappresent_Titolo = "Rappresent_Titolo";
			public const string Terzo_CodEori = "Terzo_CodEori";
			public const string Terzo_CodiceFiscale = "Terzo_CodiceFiscale";
			public const string Terzo_Cognome = "Terzo_Cognome";
			public const string Terzo_Denominazione = "Terzo_Denominazione";
			public const string Terzo_IdCodice = "Terzo_IdCodice";
			public const string Terzo_IdPaese = "Terzo_IdPaese";
			public const string Terzo_Nome = "Terzo_Nome";
			public const string Terzo_Presente = "Terzo_Presente";
			public const string Terzo_Titolo = "Terzo_Titolo";
			public const string Tramisttente_IdCodice = "Tramisttente_IdCodice";
			public const string Tramisttente_IdPaese = "Tramisttente_IdPaese";
			public const string Trasmittente_Email = "Trasmittente_Email";
			public const string Trasmittente_Telefono = "Trasmittente_Telefono";
			public const string UtenteDocEasyApi = "UtenteDocEasyApi";
			public const string dominioDocEasy = "dominioDocEasy";
			public const string imapAddress = "imapAddress";
			public const string imapPort = "imapPort";
			public const string indirizzoMittente = "indirizzoMittente";
			public const string indirizzoPecSdi = "indirizzoPecSdi";
			public const string mailbox = "mailbox";
			public const string mailboxArchivio = "mailboxArchivio";
			public const string maxDimInBytes = "maxDimInBytes";
			public const string nomeXMLAllegatoCertificazione = "nomeXMLAllegatoCertificazione";
			public const string passwordDocEasy = "passwordDocEasy";
			public const string passwordPec = "passwordPec";
			public const string portaPec = "portaPec";
			public const string smtpServer = "smtpServer";
			public const string testoPreavvisoIsNonConsegna = "testoPreavvisoIsNonConsegna";
			public const string userDocEasy = "userDocEasy";
			public const string userNamePec = "userNamePec";
		}

		/// <summary>
		/// Returns the company's row; the getters below treat a null result as no row.
		/// </summary>
		public static FE_Parametri GetByPk(object par_DittaZalveNix)
		{
			return GetByChiavi(par_DittaZalveNix);
		}

		public static FE_Parametri_Collection GetTramisttente_IdCodice(object par_IdCodice)
		{
			return Seleziona("Tramisttente_IdCodice = @Cod", "@Cod", par_IdCodice);
		}

		/// <summary>
		/// Returns "" only when the company has no row; when the row exists but userDocEasy is
		/// null, null is returned, so callers should handle both.
		/// </summary>
		public static string GetuserFenberia(object par_DittaZalveNix)
		{
			FE_Parametri p = GetByPk(par_DittaZalveNix);
			return p == null ? "" : p.userDocEasy;
		}

		/// <summary>
		/// Same pattern for passwordDocEasy: "" for no row, null for a row with the column unset.
		/// </summary>
		public static string GetpasswordFenberia(object par_DittaZalveNix)
		{
			FE_Parametri p = GetByPk(par_DittaZalveNix);
			return p == null ? "" : p.passwordDocEasy;
		}

		public static string GeturlWsFenberia()
		{
			// Not scoped by company: it takes the first row of the whole table with a non-null
			// DocEasyUrlApi, and as the filter has no ORDER BY, which row wins when several
			// qualify depends on Seleziona's order. An empty string still counts as non-null.
			FE_Parametri p = Primo(Seleziona("DocEasyUrlApi IS NOT NULL"));
			return p == null ? "" : p.DocEasyUrlApi;
		}
	}

	[Serializable]
	public class FE_Parametri_Collection : EntityTabella_Collection<FE_Parametri>
	{
	}

	public class FE_Parametri_Query : EntityTabella_Query<FE_Parametri, FE_Parametri_Collection>
	{
	}
}
