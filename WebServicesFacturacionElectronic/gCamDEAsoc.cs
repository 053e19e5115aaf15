namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gCamDEAsoc {
        
        private string iTipDocAsoField;
        
        private string dDesTipDocAsoField;
        
        private string dCdCDERefField;
        
        private string dNTimDIField;
        
        private string dEstDocAsoField;
        
        private string dPExpDocAsoField;
        
        private string dNumDocAsoField;
        
        private string iTipoDocAsoField;
        
        private string dDTipoDocAsoField;
        
        private System.DateTime dFecEmiDIField;
        
        private bool dFecEmiDIFieldSpecified;
        
        private string dNumComRetField;
        
        private string dNumResCFField;
        
        private string iTipConsField;
        
        private string dDesTipConsField;
        
        private string dNumConsField;
        
        private string dNumControlField;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipDocAso {
            get {
                return this.iTipDocAsoField;
            }
            set {
                this.iTipDocAsoField = value;
            }
        }
        
        public string dDesTipDocAso {
            get {
                return this.dDesTipDocAsoField;
            }
            set {
                this.dDesTipDocAsoField = value;
            }
        }
        
        public string dCdCDERef {
            get {
                return this.dCdCDERefField;
            }
            set {
                this.dCdCDERefField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNTimDI {
            get {
                return this.dNTimDIField;
            }
            set {
                this.dNTimDIField = value;
            }
        }
        
        public string dEstDocAso {
            get {
                return this.dEstDocAsoField;
            }
            set {
                this.dEstDocAsoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dPExpDocAso {
            get {
                return this.dPExpDocAsoField;
            }
            set {
                this.dPExpDocAsoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNumDocAso {
            get {
                return this.dNumDocAsoField;
            }
            set {
                this.dNumDocAsoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipoDocAso {
            get {
                return this.iTipoDocAsoField;
            }
            set {
                this.iTipoDocAsoField = value;
            }
        }
        
        public string dDTipoDocAso {
            get {
                return this.dDTipoDocAsoField;
            }
            set {
                this.dDTipoDocAsoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime dFecEmiDI {
            get {
                return this.dFecEmiDIField;
            }
            set {
                this.dFecEmiDIField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dFecEmiDISpecified {
            get {
                return this.dFecEmiDIFieldSpecified;
            }
            set {
                this.dFecEmiDIFieldSpecified = value;
            }
        }
        
        public string dNumComRet {
            get {
                return this.dNumComRetField;
            }
            set {
                this.dNumComRetField = value;
            }
        }
        
        public string dNumResCF {
            get {
                return this.dNumResCFField;
            }
            set {
                this.dNumResCFField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipCons {
            get {
                return this.iTipConsField;
            }
            set {
                this.iTipConsField = value;
            }
        }
        
        public string dDesTipCons {
            get {
                return this.dDesTipConsField;
            }
            set {
                this.dDesTipConsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNumCons {
            get {
                return this.dNumConsField;
            }
            set {
                this.dNumConsField = value;
            }
        }
        
        public string dNumControl {
            get {
                return this.dNumControlField;
            }
            set {
                this.dNumControlField = value;
            }
        }
    }
}
