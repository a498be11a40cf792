using System;
using System.ServiceModel;

namespace VELTADEX.Host
{
    // Example host of the service library: opens BFileWcf (contract IBFileWcf) on a basic HTTP endpoint
    // on 127.0.0.1 until Enter is pressed, as a web server or a service would host it.
    static class Program
    {
        static void Main(string[] args)
        {
            string indirizzo = args.Length > 0 ? args[0] : "http://127.0.0.1:8733/BFileWcf";
            using (ServiceHost host = new ServiceHost(typeof(BFileWcf), new Uri(indirizzo)))
            {
                host.AddServiceEndpoint(typeof(IBFileWcf), new BasicHttpBinding(), "");
                host.Open();
                Console.WriteLine("BFileWcf su " + indirizzo + " (Invio per chiudere)");
                Console.ReadLine();
                host.Close();
            }
        }
    }
}
