namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gCamAE {
        
        private string iTipConsField;
        
        private string dDesTipConsField;
        
        private string dNumConsField;
        
        private string dNumControlField;
        
        private string iNatVenField;
        
        private string dDesNatVenField;
        
        private string iTipIDVenField;
        
        private string dDTipIDVenField;
        
        private string dNumIDVenField;
        
        private string dNomVenField;
        
        private string dDirVenField;
        
        private string dNumCasVenField;
        
        private string cDepVenField;
        
        private string dDesDepVenField;
        
        private string cDisVenField;
        
        private string dDesDisVenField;
        
        private string cCiuVenField;
        
        private string dDesCiuVenField;
        
        private string dDirProvField;
        
        private string cDepProvField;
        
        private string dDesDepProvField;
        
        private string cDisProvField;
        
        private string dDesDisProvField;
        
        private string cCiuProvField;
        
        private string dDesCiuProvField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipCons {
            get {
                return this.iTipConsField;
            }
            set {
                this.iTipConsField = value;
            }
        }
        
        /// <remarks/>
        public string dDesTipCons {
            get {
                return this.dDesTipConsField;
            }
            set {
                this.dDesTipConsField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNumCons {
            get {
                return this.dNumConsField;
            }
            set {
                this.dNumConsField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNumControl {
            get {
                return this.dNumControlField;
            }
            set {
                this.dNumControlField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iNatVen {
            get {
                return this.iNatVenField;
            }
            set {
                this.iNatVenField = value;
            }
        }
        
        /// <remarks/>
        public string dDesNatVen {
            get {
                return this.dDesNatVenField;
            }
            set {
                this.dDesNatVenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipIDVen {
            get {
                return this.iTipIDVenField;
            }
            set {
                this.iTipIDVenField = value;
            }
        }
        
        /// <remarks/>
        public string dDTipIDVen {
            get {
                return this.dDTipIDVenField;
            }
            set {
                this.dDTipIDVenField = value;
            }
        }
        
        /// <remarks/>
        public string dNumIDVen {
            get {
                return this.dNumIDVenField;
            }
            set {
                this.dNumIDVenField = value;
            }
        }
        
        /// <remarks/>
        public string dNomVen {
            get {
                return this.dNomVenField;
            }
            set {
                this.dNomVenField = value;
            }
        }
        
        /// <remarks/>
        public string dDirVen {
            get {
                return this.dDirVenField;
            }
            set {
                this.dDirVenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNumCasVen {
            get {
                return this.dNumCasVenField;
            }
            set {
                this.dNumCasVenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDepVen {
            get {
                return this.cDepVenField;
            }
            set {
                this.cDepVenField = value;
            }
        }
        
        /// <remarks/>
        public string dDesDepVen {
            get {
                return this.dDesDepVenField;
            }
            set {
                this.dDesDepVenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDisVen {
            get {
                return this.cDisVenField;
            }
            set {
                this.cDisVenField = value;
            }
        }
        
        /// <remarks/>
        public string dDesDisVen {
            get {
                return this.dDesDisVenField;
            }
            set {
                this.dDesDisVenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cCiuVen {
            get {
                return this.cCiuVenField;
            }
            set {
                this.cCiuVenField = value;
            }
        }
        
        /// <remarks/>
        public string dDesCiuVen {
            get {
                return this.dDesCiuVenField;
            }
            set {
                this.dDesCiuVenField = value;
            }
        }
        
        /// <remarks/>
        public string dDirProv {
            get {
                return this.dDirProvField;
            }
            set {
                this.dDirProvField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDepProv {
            get {
                return this.cDepProvField;
            }
            set {
                this.cDepProvField = value;
            }
        }
        
        /// <remarks/>
        public string dDesDepProv {
            get {
                return this.dDesDepProvField;
            }
            set {
                this.dDesDepProvField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDisProv {
            get {
                return this.cDisProvField;
            }
            set {
                this.cDisProvField = value;
            }
        }
        
        /// <remarks/>
        public string dDesDisProv {
            get {
                return this.dDesDisProvField;
            }
            set {
                this.dDesDisProvField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cCiuProv {
            get {
                return this.cCiuProvField;
            }
            set {
                this.cCiuProvField = value;
            }
        }
        
        /// <remarks/>
        public string dDesCiuProv {
            get {
                return this.dDesCiuProvField;
            }
            set {
                this.dDesCiuProvField = value;
            }
        }
    }
}
