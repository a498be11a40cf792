/*
 * Extends WebClient with a cookie container and a response-cookie collection, both created empty
 * by the constructor.
 */
using System.Net;
namespace SelmeNix
{
    public class NTSWebClient : WebClient
    {
        public NTSWebClient()
        {
            CookieContainer = new CookieContainer();
            ResponseCookies = new CookieCollection();
        }
        public CookieContainer CookieContainer { get; set; }
        public CookieCollection ResponseCookies { get; set; }
    }
}
