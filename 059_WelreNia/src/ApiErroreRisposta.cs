/*
 * Plain data holder with two settable strings, Messaggio and CallStack, and no behavior.
 */
namespace WelreNia
{
	public class ApiErroreRisposta
	{
		public string Messaggio { get; set; }
		public string CallStack { get; set; }
	}
}
