namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gCamFEE {
        
        private string cFleExpField;
        
        private string dDesFleExpField;
        
        private string dPuEmbField;
        
        /// <remarks/>
        public string cFleExp {
            get {
                return this.cFleExpField;
            }
            set {
                this.cFleExpField = value;
            }
        }
        
        /// <remarks/>
        public string dDesFleExp {
            get {
                return this.dDesFleExpField;
            }
            set {
                this.dDesFleExpField = value;
            }
        }
        
        /// <remarks/>
        public string dPuEmb {
            get {
                return this.dPuEmbField;
            }
            set {
                this.dPuEmbField = value;
            }
        }
    }
}
