// What Visual Studio generates for an Outlook add-in beside its ribbon: the factory of its ribbons.
namespace IntegrazioneBusinessFile
{
    internal sealed partial class Globals
    {
        internal static Microsoft.Office.Tools.Outlook.Factory Factory { get; } = new Microsoft.Office.Tools.Outlook.Factory();
    }
}
