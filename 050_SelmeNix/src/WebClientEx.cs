/*
 * Extends WebClient so that each request it creates carries a settable timeout, given in
 * milliseconds.
 */
using System;
using System.Net;

namespace SelmeNix
{
    public class WebClientEx : WebClient
    {
        private int timeout;
        public int Timeout
        {
            get
            {
                return timeout;
            }
            set
            {
                timeout = value;
            }
        }
        public WebClientEx()
        {
            // The default timeout is 60000 ms, which is one minute.
            this.timeout = 60000;
        }
        public WebClientEx(int timeout)
        {
            this.timeout = timeout;
        }

        protected override WebRequest GetWebRequest(Uri address)
        {
            var lWebRequest = base.GetWebRequest(address);
            // The timeout is read each time a request is built, so changing Timeout affects later
            // requests.
            lWebRequest.Timeout = this.timeout;
            return lWebRequest;
        }
    }
}
