using System.Security.Principal;

namespace Lanveren.BusinessObject.Utilities.Utility
{
	/// <summary>
	/// Runs the following file operations as the security user of the parameters: the Windows logon
	/// of GestoreFramework.Impersonator; the context it returns is the one to undo.
	/// </summary>
	public static class ClsUtilityImpesonate
	{
		/// <summary>False (and no context) when the logon fails, for instance where Windows logon is missing.</summary>
		public static bool ImpersonateValidUser(string utente, string dominio, string password, ref WindowsImpersonationContext impersonationContext)
		{
			Lanveren.BusinessObject.GestoreFramework.Impersonator imp = new Lanveren.BusinessObject.GestoreFramework.Impersonator(utente, dominio, password);
			if (!imp.bUtenteValido)
				return false;
			impersonationContext = imp.impersonationContext;
			return true;
		}
	}
}
