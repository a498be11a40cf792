/// <summary>
/// Carries one settable flag, ShowIndietro, set first by the constructor.
/// </summary>
public class PageMessage
{
    public bool ShowIndietro { get; set; }

    public PageMessage(bool showIndietro)
    {
        ShowIndietro = showIndietro;
    }
}
