namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gCamSal {
        
        private string dDirLocSalField;
        
        private string dNumCasSalField;
        
        private string dComp1SalField;
        
        private string dComp2SalField;
        
        private string cDepSalField;
        
        private string dDesDepSalField;
        
        private string cDisSalField;
        
        private string dDesDisSalField;
        
        private string cCiuSalField;
        
        private string dDesCiuSalField;
        
        private string dTelSalField;
        
        public string dDirLocSal {
            get {
                return this.dDirLocSalField;
            }
            set {
                this.dDirLocSalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNumCasSal {
            get {
                return this.dNumCasSalField;
            }
            set {
                this.dNumCasSalField = value;
            }
        }
        
        public string dComp1Sal {
            get {
                return this.dComp1SalField;
            }
            set {
                this.dComp1SalField = value;
            }
        }
        
        public string dComp2Sal {
            get {
                return this.dComp2SalField;
            }
            set {
                this.dComp2SalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDepSal {
            get {
                return this.cDepSalField;
            }
            set {
                this.cDepSalField = value;
            }
        }
        
        public string dDesDepSal {
            get {
                return this.dDesDepSalField;
            }
            set {
                this.dDesDepSalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDisSal {
            get {
                return this.cDisSalField;
            }
            set {
                this.cDisSalField = value;
            }
        }
        
        public string dDesDisSal {
            get {
                return this.dDesDisSalField;
            }
            set {
                this.dDesDisSalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cCiuSal {
            get {
                return this.cCiuSalField;
            }
            set {
                this.cCiuSalField = value;
            }
        }
        
        public string dDesCiuSal {
            get {
                return this.dDesCiuSalField;
            }
            set {
                this.dDesCiuSalField = value;
            }
        }
        
        public string dTelSal {
            get {
                return this.dTelSalField;
            }
            set {
                this.dTelSalField = value;
            }
        }
    }
}
