using System;
using System.ComponentModel;
using System.Configuration;
using System.Web.Services;
using System.Web.Services.Protocols;

namespace Lanveren.BusinessObject.GestoreFramework.WS;

/// <summary>
/// Client SOAP del servizio di aggiornamento (BF Live), nella forma generata da wsdl: l'indirizzo
/// si legge dall'impostazione "AggiornamentoBF" del file di configurazione del programma; senza
/// indirizzo la chiamata solleva un'eccezione, che i chiamanti trattano come errore.
/// </summary>
[WebServiceBinding(Name = "AggiornamentoBFSoap", Namespace = "http://tempuri.org/")]
[DesignerCategory("code")]
public partial class AggiornamentoBF : SoapHttpClientProtocol
{
    public AggiornamentoBF()
    {
        Url = ConfigurationManager.AppSettings["AggiornamentoBF"];
    }

    [SoapDocumentMethod("http://tempuri.org/InviaDatiVersione", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
    public string InviaDatiVersione(string licenza, string versioneMaster, string versioneReale, int tipo, string par1, string par2, string par3, bool bfLiveAttivo)
    {
        if (string.IsNullOrEmpty(Url))
            throw new InvalidOperationException("Indirizzo del servizio AggiornamentoBF non impostato.");
        object[] results = Invoke("InviaDatiVersione", new object[] { licenza, versioneMaster, versioneReale, tipo, par1, par2, par3, bfLiveAttivo });
        return (string)results[0];
    }
}

/// <summary>
/// Esito di una chiamata asincrona di GeneraXMLCompatibilita: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class GeneraXMLCompatibilitaCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal GeneraXMLCompatibilitaCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di GeneraXMLCompatibilitaUltimaRelease: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class GeneraXMLCompatibilitaUltimaReleaseCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal GeneraXMLCompatibilitaUltimaReleaseCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di InviaDatiVersione: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class InviaDatiVersioneCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal InviaDatiVersioneCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di ScaricaAggiornamento: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class ScaricaAggiornamentoCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal ScaricaAggiornamentoCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di ScaricaAggiornamentoComponenti: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class ScaricaAggiornamentoComponentiCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal ScaricaAggiornamentoComponentiCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di ScaricaAggiornamentoTest: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class ScaricaAggiornamentoTestCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal ScaricaAggiornamentoTestCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di VerificaAggiornamenti: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class VerificaAggiornamentiCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal VerificaAggiornamentiCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di VerificaAggiornamentiComponenti: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class VerificaAggiornamentiComponentiCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal VerificaAggiornamentiComponentiCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di VerificaCompatibilita: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class VerificaCompatibilitaCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal VerificaCompatibilitaCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}

/// <summary>
/// Esito di una chiamata asincrona di WhatsMyIP: Result solleva l'errore della chiamata, se c'è stato.
/// </summary>
public partial class WhatsMyIPCompletedEventArgs : AsyncCompletedEventArgs
{
    private readonly object[] results;

    internal WhatsMyIPCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
        : base(exception, cancelled, userState)
    {
        this.results = results;
    }

    public object Result
    {
        get
        {
            RaiseExceptionIfNecessary();
            return results[0];
        }
    }
}
