/*
 * Holds one code string and one value string, each stored and returned unchanged by plain
 * properties with no checks.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
  public class ClsParametroZoomGenerico
  {

    private string codParametro;
    public string CodParametro
    {
      get
      {
        return codParametro;
      }
      set
      {
        codParametro = value;
      }
    }

    private string valoreParametro;
    public string ValoreParametro
    {
      get
      {
        return valoreParametro;
      }
      set
      {
        valoreParametro = value;
      }

    }

    /// <summary>
    /// Both fields stay null until their properties are assigned.
    /// </summary>
    public ClsParametroZoomGenerico()
    {


    }

  }
}
