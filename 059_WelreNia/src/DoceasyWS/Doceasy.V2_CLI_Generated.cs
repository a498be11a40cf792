namespace WelreNia.DoceasyWS {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGEntity", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGCartellaColl))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGCartella))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGClasseDocumentaleColl))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGClasseDocumentale))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGMetadato))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGDocumentoColl))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGDocumento))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGRispostaGenerica))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGFatturaPAStatoInvio))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WSGSessione))]
    public class WSGEntity : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGEntityResponse RispostaField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGEntityResponse Risposta {
            get {
                return this.RispostaField;
            }
            set {
                if ((object.ReferenceEquals(this.RispostaField, value) != true)) {
                    this.RispostaField = value;
                    this.RaisePropertyChanged("Risposta");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGEntityResponse", Namespace="http://schemas.datacontract.org/2004/07/Alias.Talia.R3.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGEntityResponse : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int CodiceErroreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MessaggioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string StackTraceField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool StatoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TransactionIDField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int CodiceErrore {
            get {
                return this.CodiceErroreField;
            }
            set {
                if ((this.CodiceErroreField.Equals(value) != true)) {
                    this.CodiceErroreField = value;
                    this.RaisePropertyChanged("CodiceErrore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Messaggio {
            get {
                return this.MessaggioField;
            }
            set {
                if ((object.ReferenceEquals(this.MessaggioField, value) != true)) {
                    this.MessaggioField = value;
                    this.RaisePropertyChanged("Messaggio");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string StackTrace {
            get {
                return this.StackTraceField;
            }
            set {
                if ((object.ReferenceEquals(this.StackTraceField, value) != true)) {
                    this.StackTraceField = value;
                    this.RaisePropertyChanged("StackTrace");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool Stato {
            get {
                return this.StatoField;
            }
            set {
                if ((this.StatoField.Equals(value) != true)) {
                    this.StatoField = value;
                    this.RaisePropertyChanged("Stato");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string TransactionID {
            get {
                return this.TransactionIDField;
            }
            set {
                if ((object.ReferenceEquals(this.TransactionIDField, value) != true)) {
                    this.TransactionIDField = value;
                    this.RaisePropertyChanged("TransactionID");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGCartellaColl", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGCartellaColl : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGCartella[] CartelleField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGCartella[] Cartelle {
            get {
                return this.CartelleField;
            }
            set {
                if ((object.ReferenceEquals(this.CartelleField, value) != true)) {
                    this.CartelleField = value;
                    this.RaisePropertyChanged("Cartelle");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGCartella", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGCartella : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGCartella[] FigliField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IDField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGCartella[] Figli {
            get {
                return this.FigliField;
            }
            set {
                if ((object.ReferenceEquals(this.FigliField, value) != true)) {
                    this.FigliField = value;
                    this.RaisePropertyChanged("Figli");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ID {
            get {
                return this.IDField;
            }
            set {
                if ((object.ReferenceEquals(this.IDField, value) != true)) {
                    this.IDField = value;
                    this.RaisePropertyChanged("ID");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Nome {
            get {
                return this.NomeField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeField, value) != true)) {
                    this.NomeField = value;
                    this.RaisePropertyChanged("Nome");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGClasseDocumentaleColl", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGClasseDocumentaleColl : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGClasseDocumentale[] ClassiDocumentaliField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGClasseDocumentale[] ClassiDocumentali {
            get {
                return this.ClassiDocumentaliField;
            }
            set {
                if ((object.ReferenceEquals(this.ClassiDocumentaliField, value) != true)) {
                    this.ClassiDocumentaliField = value;
                    this.RaisePropertyChanged("ClassiDocumentali");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGClasseDocumentale", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGClasseDocumentale : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGMetadato[] AttributiField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EstensioniAmmesseField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGMetadato[] Attributi {
            get {
                return this.AttributiField;
            }
            set {
                if ((object.ReferenceEquals(this.AttributiField, value) != true)) {
                    this.AttributiField = value;
                    this.RaisePropertyChanged("Attributi");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Codice {
            get {
                return this.CodiceField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceField, value) != true)) {
                    this.CodiceField = value;
                    this.RaisePropertyChanged("Codice");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string EstensioniAmmesse {
            get {
                return this.EstensioniAmmesseField;
            }
            set {
                if ((object.ReferenceEquals(this.EstensioniAmmesseField, value) != true)) {
                    this.EstensioniAmmesseField = value;
                    this.RaisePropertyChanged("EstensioniAmmesse");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Nome {
            get {
                return this.NomeField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeField, value) != true)) {
                    this.NomeField = value;
                    this.RaisePropertyChanged("Nome");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGMetadato", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(string[]))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGEntityResponse))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGMetadatoTipoEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGDocumentoTipoDocumentoEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGFatturaPAStatoFatturaEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGFatturaPAStatoInvioEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGSessione))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGCartellaColl))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGCartella[]))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGCartella))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGClasseDocumentaleColl))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGClasseDocumentale[]))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGClasseDocumentale))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGMetadato[]))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGDocumentoColl))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGDocumento[]))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGDocumento))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGRispostaGenerica))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(WelreNia.DoceasyWS.WSGFatturaPAStatoInvio))]
    [System.SerializableAttribute()]
    public class WSGMetadato : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EtichettaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGMetadatoTipoEnum TipoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private object ValoreField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Etichetta {
            get {
                return this.EtichettaField;
            }
            set {
                if ((object.ReferenceEquals(this.EtichettaField, value) != true)) {
                    this.EtichettaField = value;
                    this.RaisePropertyChanged("Etichetta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Nome {
            get {
                return this.NomeField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeField, value) != true)) {
                    this.NomeField = value;
                    this.RaisePropertyChanged("Nome");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGMetadatoTipoEnum Tipo {
            get {
                return this.TipoField;
            }
            set {
                if ((this.TipoField.Equals(value) != true)) {
                    this.TipoField = value;
                    this.RaisePropertyChanged("Tipo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public object Valore {
            get {
                return this.ValoreField;
            }
            set {
                if ((object.ReferenceEquals(this.ValoreField, value) != true)) {
                    this.ValoreField = value;
                    this.RaisePropertyChanged("Valore");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGDocumentoColl", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGDocumentoColl : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGDocumento[] DocumentiField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGDocumento[] Documenti {
            get {
                return this.DocumentiField;
            }
            set {
                if ((object.ReferenceEquals(this.DocumentiField, value) != true)) {
                    this.DocumentiField = value;
                    this.RaisePropertyChanged("Documenti");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGDocumento", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGDocumento : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGMetadato[] AttributiField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataCreazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataModificaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private byte[] DatiDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EstensioneDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IDField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsConservatoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsFirmatoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsSolaLetturaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGDocumentoTipoDocumentoEnum TipoDocumentoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGMetadato[] Attributi {
            get {
                return this.AttributiField;
            }
            set {
                if ((object.ReferenceEquals(this.AttributiField, value) != true)) {
                    this.AttributiField = value;
                    this.RaisePropertyChanged("Attributi");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.DateTime DataCreazione {
            get {
                return this.DataCreazioneField;
            }
            set {
                if ((this.DataCreazioneField.Equals(value) != true)) {
                    this.DataCreazioneField = value;
                    this.RaisePropertyChanged("DataCreazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.DateTime DataModifica {
            get {
                return this.DataModificaField;
            }
            set {
                if ((this.DataModificaField.Equals(value) != true)) {
                    this.DataModificaField = value;
                    this.RaisePropertyChanged("DataModifica");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte[] DatiDocumento {
            get {
                return this.DatiDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.DatiDocumentoField, value) != true)) {
                    this.DatiDocumentoField = value;
                    this.RaisePropertyChanged("DatiDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string EstensioneDocumento {
            get {
                return this.EstensioneDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.EstensioneDocumentoField, value) != true)) {
                    this.EstensioneDocumentoField = value;
                    this.RaisePropertyChanged("EstensioneDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ID {
            get {
                return this.IDField;
            }
            set {
                if ((object.ReferenceEquals(this.IDField, value) != true)) {
                    this.IDField = value;
                    this.RaisePropertyChanged("ID");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsConservato {
            get {
                return this.IsConservatoField;
            }
            set {
                if ((this.IsConservatoField.Equals(value) != true)) {
                    this.IsConservatoField = value;
                    this.RaisePropertyChanged("IsConservato");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsFirmato {
            get {
                return this.IsFirmatoField;
            }
            set {
                if ((this.IsFirmatoField.Equals(value) != true)) {
                    this.IsFirmatoField = value;
                    this.RaisePropertyChanged("IsFirmato");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsSolaLettura {
            get {
                return this.IsSolaLetturaField;
            }
            set {
                if ((this.IsSolaLetturaField.Equals(value) != true)) {
                    this.IsSolaLetturaField = value;
                    this.RaisePropertyChanged("IsSolaLettura");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGDocumentoTipoDocumentoEnum TipoDocumento {
            get {
                return this.TipoDocumentoField;
            }
            set {
                if ((this.TipoDocumentoField.Equals(value) != true)) {
                    this.TipoDocumentoField = value;
                    this.RaisePropertyChanged("TipoDocumento");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGRispostaGenerica", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGRispostaGenerica : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OggettoIDField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string OggettoID {
            get {
                return this.OggettoIDField;
            }
            set {
                if ((object.ReferenceEquals(this.OggettoIDField, value) != true)) {
                    this.OggettoIDField = value;
                    this.RaisePropertyChanged("OggettoID");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGFatturaPAStatoInvio", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGFatturaPAStatoInvio : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string FatturaIDField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MessaggioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGFatturaPAStatoFatturaEnum StatoFatturaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGFatturaPAStatoInvioEnum StatoInvioField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string FatturaID {
            get {
                return this.FatturaIDField;
            }
            set {
                if ((object.ReferenceEquals(this.FatturaIDField, value) != true)) {
                    this.FatturaIDField = value;
                    this.RaisePropertyChanged("FatturaID");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Messaggio {
            get {
                return this.MessaggioField;
            }
            set {
                if ((object.ReferenceEquals(this.MessaggioField, value) != true)) {
                    this.MessaggioField = value;
                    this.RaisePropertyChanged("Messaggio");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGFatturaPAStatoFatturaEnum StatoFattura {
            get {
                return this.StatoFatturaField;
            }
            set {
                if ((this.StatoFatturaField.Equals(value) != true)) {
                    this.StatoFatturaField = value;
                    this.RaisePropertyChanged("StatoFattura");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGFatturaPAStatoInvioEnum StatoInvio {
            get {
                return this.StatoInvioField;
            }
            set {
                if ((this.StatoInvioField.Equals(value) != true)) {
                    this.StatoInvioField = value;
                    this.RaisePropertyChanged("StatoInvio");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGSessione", Namespace="http://Alias.DocEasy.WSGateway.V2.Classes")]
    [System.SerializableAttribute()]
    public class WSGSessione : WelreNia.DoceasyWS.WSGEntity {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeUtenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SessioneIDField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string NomeUtente {
            get {
                return this.NomeUtenteField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeUtenteField, value) != true)) {
                    this.NomeUtenteField = value;
                    this.RaisePropertyChanged("NomeUtente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string SessioneID {
            get {
                return this.SessioneIDField;
            }
            set {
                if ((object.ReferenceEquals(this.SessioneIDField, value) != true)) {
                    this.SessioneIDField = value;
                    this.RaisePropertyChanged("SessioneID");
                }
            }
        }
    }
}
