namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gCamFE {
        
        private string iIndPresField;
        
        private string dDesIndPresField;
        
        private System.DateTime dFecEmNRField;
        
        private bool dFecEmNRFieldSpecified;
        
        private gCompPub gCompPubField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iIndPres {
            get {
                return this.iIndPresField;
            }
            set {
                this.iIndPresField = value;
            }
        }
        
        /// <remarks/>
        public string dDesIndPres {
            get {
                return this.dDesIndPresField;
            }
            set {
                this.dDesIndPresField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime dFecEmNR {
            get {
                return this.dFecEmNRField;
            }
            set {
                this.dFecEmNRField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dFecEmNRSpecified {
            get {
                return this.dFecEmNRFieldSpecified;
            }
            set {
                this.dFecEmNRFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public gCompPub gCompPub {
            get {
                return this.gCompPubField;
            }
            set {
                this.gCompPubField = value;
            }
        }
    }
}
