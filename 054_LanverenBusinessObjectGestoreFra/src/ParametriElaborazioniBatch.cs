using System;
using System.Xml.Serialization;

// File di configurazione (XML) delle elaborazioni batch: aggiornamento attributi da file di testo
// (ClsAggiornaAttributiFileSystem: PARAMETRI, PARAMETRI_PROFILO) e archiviazione massiva
// (ClsArchiviazioneMassiva: ELAB, CATEGORIA_ELAB). I nomi degli elementi sono quelli delle proprietà.

/// <summary>
/// Parametri dell'interfaccia di aggiornamento attributi.
/// </summary>
[Serializable]
[XmlRoot("PARAMETRI")]
public partial class PARAMETRI
{
    public string CODICEDITTA { get; set; }
    public string UTENTE { get; set; }
    public string CARTELLAINPUT { get; set; }
    public string CARTELLALOG { get; set; }
    public string FILEPROFILO { get; set; }
    public string FILEFITTIZIO { get; set; }

    /// <summary>I = inserisci, S = scarta.</summary>
    public string RECORDMANCANTI { get; set; }

    /// <summary>Comportamento sui record trovati più volte.</summary>
    public string RECORDMULTIPLI { get; set; }
}

/// <summary>
/// Profilo del file di testo: categoria, separatore, prima riga dei dati e colonne.
/// </summary>
[Serializable]
[XmlRoot("PARAMETRI_PROFILO")]
public partial class PARAMETRI_PROFILO
{
    public int CODCATEGORIA { get; set; }
    public string SEPARATORE { get; set; }
    public int RIGAINIZIO { get; set; }

    [XmlArrayItem("ITEM", IsNullable = false)]
    public PARAMETRI_PROFILOITEM[] LISTA_ATTRIBUTI { get; set; }
}

/// <summary>
/// Una colonna del file: il numero del campo della categoria e se è chiave ("S").
/// </summary>
[Serializable]
public partial class PARAMETRI_PROFILOITEM
{
    public int ATTRIBUTO { get; set; }
    public string COLONNA { get; set; }
    public string PK { get; set; }
}

/// <summary>
/// Un valore letto dal file per un campo della categoria.
/// </summary>
public partial class Attributo
{
    public int numeroCampo { get; set; }
    public string nomeCampo { get; set; }
    public string TipoCampo { get; set; }
    public string valoreCampo { get; set; }
    public bool KeyCampo { get; set; }
}

/// <summary>
/// Parametri dell'archiviazione massiva.
/// </summary>
[Serializable]
[XmlRoot("ELAB")]
public partial class ELAB
{
    public string LOGIN { get; set; }
    public string CODDITTABF { get; set; }
    public string PATH { get; set; }
    public string FILEMAPPA { get; set; }
    public int CODCAT { get; set; }

    /// <summary>S = salta i documenti già presenti, A = aggiornali.</summary>
    public string OPERAZIONESUESISTENTE { get; set; }
    public string ELIMINAORIGINALE { get; set; }
}

/// <summary>
/// Mappatura del nome dei file sui campi della categoria.
/// </summary>
[Serializable]
[XmlRoot("CATEGORIA_ELAB")]
public partial class CATEGORIA_ELAB
{
    public int CODCAT { get; set; }
    public string SEPARATORE { get; set; }
    public int SCHESICNUMCAMPOFIDEA { get; set; }

    [XmlArrayItem("ITEM", IsNullable = false)]
    public CATEGORIA_ELABITEM[] ITEMS { get; set; }
}

/// <summary>
/// Una parte del nome del file (INDICE a base zero) e i campi che ne ricavano il valore.
/// </summary>
[Serializable]
public partial class CATEGORIA_ELABITEM
{
    public int INDICE { get; set; }

    [XmlArrayItem("ATTRIBUTO", IsNullable = false)]
    public CATEGORIA_ELABITEMATTRIBUTO[] ATTRIBUTI { get; set; }
}

[Serializable]
public partial class CATEGORIA_ELABITEMATTRIBUTO
{
    public int CODCAMPO { get; set; }
    public string VALORECAMPO { get; set; }
    public string OBBLIGATORIO { get; set; }
    public int INIZIO { get; set; }

    [XmlIgnore]
    public bool INIZIOSpecified { get; set; }

    public int LUNGHEZZA { get; set; }

    [XmlIgnore]
    public bool LUNGHEZZASpecified { get; set; }
}
