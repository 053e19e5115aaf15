namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gActEco {
        
        private string cActEcoField;
        
        private string dDesActEcoField;
        
        /// <remarks/>
        public string cActEco {
            get {
                return this.cActEcoField;
            }
            set {
                this.cActEcoField = value;
            }
        }
        
        /// <remarks/>
        public string dDesActEco {
            get {
                return this.dDesActEcoField;
            }
            set {
                this.dDesActEcoField = value;
            }
        }
    }
}
