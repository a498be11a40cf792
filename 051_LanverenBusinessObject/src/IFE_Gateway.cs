using System;

namespace Lanveren.BusinessObject
{
    /// <summary>
    /// The e-invoice gateway as the service (041 VELTADEX_FEGateway) drives it: folders, settings,
    /// log, and the processing of issued and received invoices.
    /// </summary>
    public interface IFE_Gateway
    {
        bool SDK_CreaRootCartelle(out string err);

        string SDK_GetSetting(string key);

        bool SDK_ScriviLog(string testo);

        bool SDK_ElaboraFattureEmesse(out string err);

        bool SDK_ElaboraFattureRicevute(out string err);
    }
}
