namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gCamNRE {
        
        private string iMotEmiNRField;
        
        private string dDesMotEmiNRField;
        
        private string iRespEmiNRField;
        
        private string dDesRespEmiNRField;
        
        private string dKmRField;
        
        private System.DateTime dFecEmField;
        
        private bool dFecEmFieldSpecified;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iMotEmiNR {
            get {
                return this.iMotEmiNRField;
            }
            set {
                this.iMotEmiNRField = value;
            }
        }
        
        /// <remarks/>
        public string dDesMotEmiNR {
            get {
                return this.dDesMotEmiNRField;
            }
            set {
                this.dDesMotEmiNRField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iRespEmiNR {
            get {
                return this.iRespEmiNRField;
            }
            set {
                this.iRespEmiNRField = value;
            }
        }
        
        /// <remarks/>
        public string dDesRespEmiNR {
            get {
                return this.dDesRespEmiNRField;
            }
            set {
                this.dDesRespEmiNRField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dKmR {
            get {
                return this.dKmRField;
            }
            set {
                this.dKmRField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime dFecEm {
            get {
                return this.dFecEmField;
            }
            set {
                this.dFecEmField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dFecEmSpecified {
            get {
                return this.dFecEmFieldSpecified;
            }
            set {
                this.dFecEmFieldSpecified = value;
            }
        }
    }
}
