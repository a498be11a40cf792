namespace WelreNia.DoceasyWS {
    // Enumerations of the DocEasy V2 gateway data contracts that Doceasy.V2_CLI_Generated.cs refers to.
    // No code reads or sets a member of them, so they are written without members; values received
    // from the service are kept as their numbers.

    [System.Runtime.Serialization.DataContractAttribute(Name="WSGMetadatoTipoEnum", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    public enum WSGMetadatoTipoEnum {
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="WSGDocumentoTipoDocumentoEnum", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    public enum WSGDocumentoTipoDocumentoEnum {
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="WSGFatturaPAStatoFatturaEnum", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    public enum WSGFatturaPAStatoFatturaEnum {
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="WSGFatturaPAStatoInvioEnum", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    public enum WSGFatturaPAStatoInvioEnum {
    }
}
