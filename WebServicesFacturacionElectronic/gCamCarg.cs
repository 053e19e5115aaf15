namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gCamCarg {
        
        private string cUniMedTotVolField;
        
        private string dDesUniMedTotVolField;
        
        private string dTotVolMercField;
        
        private string cUniMedTotPesField;
        
        private string dDesUniMedTotPesField;
        
        private string dTotPesMercField;
        
        private string iCarCargaField;
        
        private string dDesCarCargaField;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cUniMedTotVol {
            get {
                return this.cUniMedTotVolField;
            }
            set {
                this.cUniMedTotVolField = value;
            }
        }
        
        public string dDesUniMedTotVol {
            get {
                return this.dDesUniMedTotVolField;
            }
            set {
                this.dDesUniMedTotVolField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dTotVolMerc {
            get {
                return this.dTotVolMercField;
            }
            set {
                this.dTotVolMercField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cUniMedTotPes {
            get {
                return this.cUniMedTotPesField;
            }
            set {
                this.cUniMedTotPesField = value;
            }
        }
        
        public string dDesUniMedTotPes {
            get {
                return this.dDesUniMedTotPesField;
            }
            set {
                this.dDesUniMedTotPesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dTotPesMerc {
            get {
                return this.dTotPesMercField;
            }
            set {
                this.dTotPesMercField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iCarCarga {
            get {
                return this.iCarCargaField;
            }
            set {
                this.iCarCargaField = value;
            }
        }
        
        public string dDesCarCarga {
            get {
                return this.dDesCarCargaField;
            }
            set {
                this.dDesCarCargaField = value;
            }
        }
    }
}
