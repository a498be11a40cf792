/*
 * Declares the handler signatures for ten asynchronous call completions: compatibility XML
 * generation, version data sending, update download, update checks, compatibility check and
 * WhatsMyIP. Each takes the raising object and its own event-args type, in the standard .NET
 * sender-and-args pattern. A method with matching parameters is attached to the matching
 * completion event.
 */
namespace Lanveren.BusinessObject.GestoreFramework.WS;

/// <summary>
/// The args type in each signature fixes what a handler can read, and a method with a different
/// second parameter type cannot be attached.
/// </summary>
[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void GeneraXMLCompatibilitaCompletedEventHandler(object sender, GeneraXMLCompatibilitaCompletedEventArgs e);

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void GeneraXMLCompatibilitaUltimaReleaseCompletedEventHandler(object sender, GeneraXMLCompatibilitaUltimaReleaseCompletedEventArgs e);

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void InviaDatiVersioneCompletedEventHandler(object sender, InviaDatiVersioneCompletedEventArgs e);

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void ScaricaAggiornamentoCompletedEventHandler(object sender, ScaricaAggiornamentoCompletedEventArgs e);

/// <summary>
/// This is a separate type from ScaricaAggiornamentoCompletedEventHandler because its args type
/// differs, so handlers of the two cannot be swapped.
/// </summary>
[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void ScaricaAggiornamentoComponentiCompletedEventHandler(object sender, ScaricaAggiornamentoComponentiCompletedEventArgs e);

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void ScaricaAggiornamentoTestCompletedEventHandler(object sender, ScaricaAggiornamentoTestCompletedEventArgs e);

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void VerificaAggiornamentiCompletedEventHandler(object sender, VerificaAggiornamentiCompletedEventArgs e);

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void VerificaAggiornamentiComponentiCompletedEventHandler(object sender, VerificaAggiornamentiComponentiCompletedEventArgs e);

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void VerificaCompatibilitaCompletedEventHandler(object sender, VerificaCompatibilitaCompletedEventArgs e);

/// <summary>
/// As in every delegate here, sender is typed object, so a handler must cast it to reach the
/// instance that raised the event.
/// </summary>
[global::System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.6.1055.0")]
public delegate void WhatsMyIPCompletedEventHandler(object sender, WhatsMyIPCompletedEventArgs e);
