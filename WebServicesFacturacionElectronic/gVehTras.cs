namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gVehTras {
        
        private string dTiVehTrasField;
        
        private string dMarVehField;
        
        private string dTipIdenVehField;
        
        private string dNroIDVehField;
        
        private string dAdicVehField;
        
        private string dNroMatVehField;
        
        private string dNroVueloField;
        
        public string dTiVehTras {
            get {
                return this.dTiVehTrasField;
            }
            set {
                this.dTiVehTrasField = value;
            }
        }
        
        public string dMarVeh {
            get {
                return this.dMarVehField;
            }
            set {
                this.dMarVehField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dTipIdenVeh {
            get {
                return this.dTipIdenVehField;
            }
            set {
                this.dTipIdenVehField = value;
            }
        }
        
        public string dNroIDVeh {
            get {
                return this.dNroIDVehField;
            }
            set {
                this.dNroIDVehField = value;
            }
        }
        
        public string dAdicVeh {
            get {
                return this.dAdicVehField;
            }
            set {
                this.dAdicVehField = value;
            }
        }
        
        public string dNroMatVeh {
            get {
                return this.dNroMatVehField;
            }
            set {
                this.dNroMatVehField = value;
            }
        }
        
        public string dNroVuelo {
            get {
                return this.dNroVueloField;
            }
            set {
                this.dNroVueloField = value;
            }
        }
    }
}
