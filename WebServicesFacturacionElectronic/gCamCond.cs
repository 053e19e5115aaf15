namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gCamCond {
        
        private string iCondOpeField;
        
        private string dDCondOpeField;
        
        private gPaConEIni[] gPaConEIniField;
        
        private gPagCred gPagCredField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iCondOpe {
            get {
                return this.iCondOpeField;
            }
            set {
                this.iCondOpeField = value;
            }
        }
        
        /// <remarks/>
        public string dDCondOpe {
            get {
                return this.dDCondOpeField;
            }
            set {
                this.dDCondOpeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("gPaConEIni")]
        public gPaConEIni[] gPaConEIni {
            get {
                return this.gPaConEIniField;
            }
            set {
                this.gPaConEIniField = value;
            }
        }
        
        /// <remarks/>
        public gPagCred gPagCred {
            get {
                return this.gPagCredField;
            }
            set {
                this.gPagCredField = value;
            }
        }
    }
}
