/// <summary>
/// Keeps a row mode string exactly as given and derives one read-only flag for each constant. A
/// flag is true only when the string equals its constant exactly, so at most one flag is set. Null
/// or an unrecognised value leaves all flags false.
/// </summary>
public class ModoRiga
{

	// costanti stringa
	public const string Ins = "Ins";
	public const string Upd = "Upd";
	public const string InsOua = "InsOua";
	public const string UpdOua = "UpdOua";
	public const string Del = "Del";
	public const string Vis = "Vis";
	public const string VisEst = "VisEst"; //Visualizzazione da estrazione

	// variabili private
	private string _text;
	private bool _isIns;
	private bool _isUpd;
    private bool _isInsOua;
    private bool _isUpdOua;
	private bool _isDel;
	private bool _isVis;
	private bool _isVisEst;

	//property pubbliche
	public string text
	{
		get { return _text; }
	}
	public bool isIns
	{
		get { return _isIns; }
	}
    
	public bool isUpd
	{
		get { return _isUpd; }
	}
	
    public bool isInsOua
	{
		get { return _isInsOua; }
	}
	
    public bool isUpdOua
	{
		get { return _isUpdOua; }
	}
	
	public bool isDel
	{
		get { return _isDel; }
	}
	
	public bool isVis
	{
		get { return _isVis; }
	}
	
	public bool isVisEst
	{
		get { return _isVisEst; }
	}

	// costruttori
	public ModoRiga(string modoriga)
	{
		// text stores the input unchanged, including null or a value that matches no constant.
		_text = modoriga;
		_isIns = (modoriga == Ins);
		_isUpd = (modoriga == Upd);
        _isInsOua = (modoriga == InsOua);
        _isUpdOua = (modoriga == UpdOua);
        _isDel = (modoriga == Del);
        _isVis = (modoriga == Vis);
		_isVisEst = (modoriga == VisEst);
    }

}
