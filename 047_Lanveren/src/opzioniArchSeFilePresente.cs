using System;

/// <remarks/>
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
[System.SerializableAttribute()]
public enum opzioniArchSeFilePresente
{

    /// <remarks/>
    NON_ARCHIVIARE,

    /// <remarks/>
    SOSTITUISCI_SE_PRESENTE,

    /// <remarks/>
    AGGIUNGI_FILE,
}
