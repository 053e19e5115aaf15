namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gCamEnt {
        
        private string dDirLocEntField;
        
        private string dNumCasEntField;
        
        private string dComp1EntField;
        
        private string dComp2EntField;
        
        private string cDepEntField;
        
        private string dDesDepEntField;
        
        private string cDisEntField;
        
        private string dDesDisEntField;
        
        private string cCiuEntField;
        
        private string dDesCiuEntField;
        
        private string dTelEntField;
        
        public string dDirLocEnt {
            get {
                return this.dDirLocEntField;
            }
            set {
                this.dDirLocEntField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNumCasEnt {
            get {
                return this.dNumCasEntField;
            }
            set {
                this.dNumCasEntField = value;
            }
        }
        
        public string dComp1Ent {
            get {
                return this.dComp1EntField;
            }
            set {
                this.dComp1EntField = value;
            }
        }
        
        public string dComp2Ent {
            get {
                return this.dComp2EntField;
            }
            set {
                this.dComp2EntField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDepEnt {
            get {
                return this.cDepEntField;
            }
            set {
                this.cDepEntField = value;
            }
        }
        
        public string dDesDepEnt {
            get {
                return this.dDesDepEntField;
            }
            set {
                this.dDesDepEntField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDisEnt {
            get {
                return this.cDisEntField;
            }
            set {
                this.cDisEntField = value;
            }
        }
        
        public string dDesDisEnt {
            get {
                return this.dDesDisEntField;
            }
            set {
                this.dDesDisEntField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cCiuEnt {
            get {
                return this.cCiuEntField;
            }
            set {
                this.cCiuEntField = value;
            }
        }
        
        public string dDesCiuEnt {
            get {
                return this.dDesCiuEntField;
            }
            set {
                this.dDesCiuEntField = value;
            }
        }
        
        public string dTelEnt {
            get {
                return this.dTelEntField;
            }
            set {
                this.dTelEntField = value;
            }
        }
    }
}
