namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gDatRec {
        
        private string iNatRecField;
        
        private string iTiOpeField;
        
        private string cPaisRecField;
        
        private string dDesPaisReField;
        
        private string iTiContRecField;
        
        private string dRucRecField;
        
        private string dDVRecField;
        
        private string iTipIDRecField;
        
        private string dDTipIDRecField;
        
        private string dNumIDRecField;
        
        private string dNomRecField;
        
        private string dNomFanRecField;
        
        private string dDirRecField;
        
        private string dNumCasRecField;
        
        private string cDepRecField;
        
        private string dDesDepRecField;
        
        private string cDisRecField;
        
        private string dDesDisRecField;
        
        private string cCiuRecField;
        
        private string dDesCiuRecField;
        
        private string dTelRecField;
        
        private string dCelRecField;
        
        private string dEmailRecField;
        
        private string dCodClienteField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iNatRec {
            get {
                return this.iNatRecField;
            }
            set {
                this.iNatRecField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTiOpe {
            get {
                return this.iTiOpeField;
            }
            set {
                this.iTiOpeField = value;
            }
        }
        
        /// <remarks/>
        public string cPaisRec {
            get {
                return this.cPaisRecField;
            }
            set {
                this.cPaisRecField = value;
            }
        }
        
        /// <remarks/>
        public string dDesPaisRe {
            get {
                return this.dDesPaisReField;
            }
            set {
                this.dDesPaisReField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTiContRec {
            get {
                return this.iTiContRecField;
            }
            set {
                this.iTiContRecField = value;
            }
        }
        
        /// <remarks/>
        public string dRucRec {
            get {
                return this.dRucRecField;
            }
            set {
                this.dRucRecField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dDVRec {
            get {
                return this.dDVRecField;
            }
            set {
                this.dDVRecField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipIDRec {
            get {
                return this.iTipIDRecField;
            }
            set {
                this.iTipIDRecField = value;
            }
        }
        
        /// <remarks/>
        public string dDTipIDRec {
            get {
                return this.dDTipIDRecField;
            }
            set {
                this.dDTipIDRecField = value;
            }
        }
        
        /// <remarks/>
        public string dNumIDRec {
            get {
                return this.dNumIDRecField;
            }
            set {
                this.dNumIDRecField = value;
            }
        }
        
        /// <remarks/>
        public string dNomRec {
            get {
                return this.dNomRecField;
            }
            set {
                this.dNomRecField = value;
            }
        }
        
        /// <remarks/>
        public string dNomFanRec {
            get {
                return this.dNomFanRecField;
            }
            set {
                this.dNomFanRecField = value;
            }
        }
        
        /// <remarks/>
        public string dDirRec {
            get {
                return this.dDirRecField;
            }
            set {
                this.dDirRecField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dNumCasRec {
            get {
                return this.dNumCasRecField;
            }
            set {
                this.dNumCasRecField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDepRec {
            get {
                return this.cDepRecField;
            }
            set {
                this.cDepRecField = value;
            }
        }
        
        /// <remarks/>
        public string dDesDepRec {
            get {
                return this.dDesDepRecField;
            }
            set {
                this.dDesDepRecField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cDisRec {
            get {
                return this.cDisRecField;
            }
            set {
                this.cDisRecField = value;
            }
        }
        
        /// <remarks/>
        public string dDesDisRec {
            get {
                return this.dDesDisRecField;
            }
            set {
                this.dDesDisRecField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cCiuRec {
            get {
                return this.cCiuRecField;
            }
            set {
                this.cCiuRecField = value;
            }
        }
        
        /// <remarks/>
        public string dDesCiuRec {
            get {
                return this.dDesCiuRecField;
            }
            set {
                this.dDesCiuRecField = value;
            }
        }
        
        /// <remarks/>
        public string dTelRec {
            get {
                return this.dTelRecField;
            }
            set {
                this.dTelRecField = value;
            }
        }
        
        /// <remarks/>
        public string dCelRec {
            get {
                return this.dCelRecField;
            }
            set {
                this.dCelRecField = value;
            }
        }
        
        /// <remarks/>
        public string dEmailRec {
            get {
                return this.dEmailRecField;
            }
            set {
                this.dEmailRecField = value;
            }
        }
        
        /// <remarks/>
        public string dCodCliente {
            get {
                return this.dCodClienteField;
            }
            set {
                this.dCodClienteField = value;
            }
        }
    }
}
