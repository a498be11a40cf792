/// <summary>
/// Turns one mode string, given to the constructor, into a set of read-only flags, one for each
/// string constant. Each flag is true only when the input equals its constant exactly, using
/// ordinal and case-sensitive string equality. Because the constants all differ, at most one flag
/// is ever true. A null, differently cased or unknown string leaves every flag false. The flags
/// cannot change after construction.
/// </summary>
public class ModoDocumento
{
	// costanti stringa
	public const string Ins = "Ins";
	public const string InsPre = "InsPre";
	public const string EditB = "EditB";
    public const string EditPre = "EditPre";
    public const string EditOUA = "EditOUA"; //Oggetto utilizzato altrove
    public const string Vis = "Vis";
	public const string VisEst = "VisEst"; //Modo visualizzazione da estrazione
	public const string RevOrdNoConf = "RevOrdNoConf"; //Modo visualizazione revisione ordine non confermata
	
	// variabili private
	private bool _isIns;
	private bool _isInsPre;
	private bool _isEditB;
    private bool _isEditPre;
    private bool _isEditOUA; //Oggetto utilizzato altrove
    private bool _isVis;
	private bool _isVisEst;
	private bool _isRevOrdNoConf;
	
	//property pubbliche
	public bool isIns
	{
		get { return _isIns; }
	}
	public bool isInsPre
	{
		get { return _isInsPre; }
	}
    
	public bool isEditB
	{
		get { return _isEditB; }
	}
	
    public bool isEditPre
	{
		get { return _isEditPre; }
	}
	
    //Oggetto utilizzato altrove
    public bool isEditOUA
    {
        get { return _isEditOUA; }
    }  
    
	public bool isVis
	{
		get { return _isVis; }
	}
	
	public bool isVisEst
	{
		get { return _isVisEst; }
	}
	
	public bool isRevOrdNoConf
	{
		get { return _isRevOrdNoConf; }
	}

	// costruttori
	public ModoDocumento(string modo)
	{
		// Each assignment compares against a different constant, so their order does not matter
		// and no two can be true together.
		_isIns = (modo == Ins);
		_isInsPre = (modo == InsPre);
		_isEditB = (modo == EditB);
        _isEditPre = (modo == EditPre);
        _isEditOUA = (modo == EditOUA);
        _isVis = (modo == Vis);
		_isVisEst = (modo == VisEst);
		_isRevOrdNoConf = (modo == RevOrdNoConf);
    }

}
