namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gCamGen {
        
        private string dOrdCompraField;
        
        private string dOrdVtaField;
        
        private string dAsientoField;
        
        private gCamCarg gCamCargField;
        
        public string dOrdCompra {
            get {
                return this.dOrdCompraField;
            }
            set {
                this.dOrdCompraField = value;
            }
        }
        
        public string dOrdVta {
            get {
                return this.dOrdVtaField;
            }
            set {
                this.dOrdVtaField = value;
            }
        }
        
        public string dAsiento {
            get {
                return this.dAsientoField;
            }
            set {
                this.dAsientoField = value;
            }
        }
        
        public gCamCarg gCamCarg {
            get {
                return this.gCamCargField;
            }
            set {
                this.gCamCargField = value;
            }
        }
    }
}
