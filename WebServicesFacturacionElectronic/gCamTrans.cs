namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gCamTrans {
        
        private string iNatTransField;
        
        private string dNomTransField;
        
        private string dRucTransField;
        
        private string dDVTransField;
        
        private string iTipIDTransField;
        
        private string dDTipIDTransField;
        
        private string dNumIDTransField;
        
        private string cNacTransField;
        
        private string dDesNacTransField;
        
        private string dNumIDChofField;
        
        private string dNomChofField;
        
        private string dDomFiscField;
        
        private string dDirChofField;
        
        private string dNombAgField;
        
        private string dRucAgField;
        
        private string dDVAgField;
        
        private string dDirAgeField;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iNatTrans {
            get {
                return this.iNatTransField;
            }
            set {
                this.iNatTransField = value;
            }
        }
        
        public string dNomTrans {
            get {
                return this.dNomTransField;
            }
            set {
                this.dNomTransField = value;
            }
        }
        
        public string dRucTrans {
            get {
                return this.dRucTransField;
            }
            set {
                this.dRucTransField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dDVTrans {
            get {
                return this.dDVTransField;
            }
            set {
                this.dDVTransField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipIDTrans {
            get {
                return this.iTipIDTransField;
            }
            set {
                this.iTipIDTransField = value;
            }
        }
        
        public string dDTipIDTrans {
            get {
                return this.dDTipIDTransField;
            }
            set {
                this.dDTipIDTransField = value;
            }
        }
        
        public string dNumIDTrans {
            get {
                return this.dNumIDTransField;
            }
            set {
                this.dNumIDTransField = value;
            }
        }
        
        public string cNacTrans {
            get {
                return this.cNacTransField;
            }
            set {
                this.cNacTransField = value;
            }
        }
        
        public string dDesNacTrans {
            get {
                return this.dDesNacTransField;
            }
            set {
                this.dDesNacTransField = value;
            }
        }
        
        public string dNumIDChof {
            get {
                return this.dNumIDChofField;
            }
            set {
                this.dNumIDChofField = value;
            }
        }
        
        public string dNomChof {
            get {
                return this.dNomChofField;
            }
            set {
                this.dNomChofField = value;
            }
        }
        
        public string dDomFisc {
            get {
                return this.dDomFiscField;
            }
            set {
                this.dDomFiscField = value;
            }
        }
        
        public string dDirChof {
            get {
                return this.dDirChofField;
            }
            set {
                this.dDirChofField = value;
            }
        }
        
        public string dNombAg {
            get {
                return this.dNombAgField;
            }
            set {
                this.dNombAgField = value;
            }
        }
        
        public string dRucAg {
            get {
                return this.dRucAgField;
            }
            set {
                this.dRucAgField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dDVAg {
            get {
                return this.dDVAgField;
            }
            set {
                this.dDVAgField = value;
            }
        }
        
        public string dDirAge {
            get {
                return this.dDirAgeField;
            }
            set {
                this.dDirAgeField = value;
            }
        }
    }
}
