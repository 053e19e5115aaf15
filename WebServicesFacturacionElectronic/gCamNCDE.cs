namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gCamNCDE {
        
        private string iMotEmiField;
        
        private string dDesMotEmiField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iMotEmi {
            get {
                return this.iMotEmiField;
            }
            set {
                this.iMotEmiField = value;
            }
        }
        
        /// <remarks/>
        public string dDesMotEmi {
            get {
                return this.dDesMotEmiField;
            }
            set {
                this.dDesMotEmiField = value;
            }
        }
    }
}
