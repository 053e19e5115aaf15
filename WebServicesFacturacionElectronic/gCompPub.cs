namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gCompPub {
        
        private string dModContField;
        
        private string dEntContField;
        
        private string dAnoContField;
        
        private string dSecContField;
        
        private string dFeCodContField;
        
        /// <remarks/>
        public string dModCont {
            get {
                return this.dModContField;
            }
            set {
                this.dModContField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dEntCont {
            get {
                return this.dEntContField;
            }
            set {
                this.dEntContField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dAnoCont {
            get {
                return this.dAnoContField;
            }
            set {
                this.dAnoContField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dSecCont {
            get {
                return this.dSecContField;
            }
            set {
                this.dSecContField = value;
            }
        }
        
        /// <remarks/>
        public string dFeCodCont {
            get {
                return this.dFeCodContField;
            }
            set {
                this.dFeCodContField = value;
            }
        }
    }
}
