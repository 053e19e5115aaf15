namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gRespDE {
        
        private string iTipIDRespDEField;
        
        private string dDTipIDRespDEField;
        
        private string dNumIDRespDEField;
        
        private string dNomRespDEField;
        
        private string dCarRespDEField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipIDRespDE {
            get {
                return this.iTipIDRespDEField;
            }
            set {
                this.iTipIDRespDEField = value;
            }
        }
        
        /// <remarks/>
        public string dDTipIDRespDE {
            get {
                return this.dDTipIDRespDEField;
            }
            set {
                this.dDTipIDRespDEField = value;
            }
        }
        
        /// <remarks/>
        public string dNumIDRespDE {
            get {
                return this.dNumIDRespDEField;
            }
            set {
                this.dNumIDRespDEField = value;
            }
        }
        
        /// <remarks/>
        public string dNomRespDE {
            get {
                return this.dNomRespDEField;
            }
            set {
                this.dNomRespDEField = value;
            }
        }
        
        /// <remarks/>
        public string dCarRespDE {
            get {
                return this.dCarRespDEField;
            }
            set {
                this.dCarRespDEField = value;
            }
        }
    }
}
