namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gCamFEI {
        
        private string cTipRegImpField;
        
        private string dPuLlegField;
        
        private string dNuDespField;
        
        private string dFecDespField;
        
        private string dNomDespField;
        
        private string dRucDespField;
        
        private string dDVDespField;
        
        private string cPaisProdField;
        
        private string dDesPaisProdField;
        
        private string dVendField;
        
        private decimal dValorInvField;
        
        private bool dValorInvFieldSpecified;
        
        private decimal dValorFleField;
        
        private bool dValorFleFieldSpecified;
        
        private decimal dValorSegField;
        
        private bool dValorSegFieldSpecified;
        
        private string dValorImpGsField;
        
        private decimal dDerAduField;
        
        private bool dDerAduFieldSpecified;
        
        private decimal dIndiField;
        
        private bool dIndiFieldSpecified;
        
        private decimal dSerValorField;
        
        private bool dSerValorFieldSpecified;
        
        private decimal dIVAImpField;
        
        private bool dIVAImpFieldSpecified;
        
        private string dTasaIntAdField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string cTipRegImp {
            get {
                return this.cTipRegImpField;
            }
            set {
                this.cTipRegImpField = value;
            }
        }
        
        /// <remarks/>
        public string dPuLleg {
            get {
                return this.dPuLlegField;
            }
            set {
                this.dPuLlegField = value;
            }
        }
        
        /// <remarks/>
        public string dNuDesp {
            get {
                return this.dNuDespField;
            }
            set {
                this.dNuDespField = value;
            }
        }
        
        /// <remarks/>
        public string dFecDesp {
            get {
                return this.dFecDespField;
            }
            set {
                this.dFecDespField = value;
            }
        }
        
        /// <remarks/>
        public string dNomDesp {
            get {
                return this.dNomDespField;
            }
            set {
                this.dNomDespField = value;
            }
        }
        
        /// <remarks/>
        public string dRucDesp {
            get {
                return this.dRucDespField;
            }
            set {
                this.dRucDespField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dDVDesp {
            get {
                return this.dDVDespField;
            }
            set {
                this.dDVDespField = value;
            }
        }
        
        /// <remarks/>
        public string cPaisProd {
            get {
                return this.cPaisProdField;
            }
            set {
                this.cPaisProdField = value;
            }
        }
        
        /// <remarks/>
        public string dDesPaisProd {
            get {
                return this.dDesPaisProdField;
            }
            set {
                this.dDesPaisProdField = value;
            }
        }
        
        /// <remarks/>
        public string dVend {
            get {
                return this.dVendField;
            }
            set {
                this.dVendField = value;
            }
        }
        
        /// <remarks/>
        public decimal dValorInv {
            get {
                return this.dValorInvField;
            }
            set {
                this.dValorInvField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dValorInvSpecified {
            get {
                return this.dValorInvFieldSpecified;
            }
            set {
                this.dValorInvFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal dValorFle {
            get {
                return this.dValorFleField;
            }
            set {
                this.dValorFleField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dValorFleSpecified {
            get {
                return this.dValorFleFieldSpecified;
            }
            set {
                this.dValorFleFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal dValorSeg {
            get {
                return this.dValorSegField;
            }
            set {
                this.dValorSegField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dValorSegSpecified {
            get {
                return this.dValorSegFieldSpecified;
            }
            set {
                this.dValorSegFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dValorImpGs {
            get {
                return this.dValorImpGsField;
            }
            set {
                this.dValorImpGsField = value;
            }
        }
        
        /// <remarks/>
        public decimal dDerAdu {
            get {
                return this.dDerAduField;
            }
            set {
                this.dDerAduField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dDerAduSpecified {
            get {
                return this.dDerAduFieldSpecified;
            }
            set {
                this.dDerAduFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal dIndi {
            get {
                return this.dIndiField;
            }
            set {
                this.dIndiField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dIndiSpecified {
            get {
                return this.dIndiFieldSpecified;
            }
            set {
                this.dIndiFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal dSerValor {
            get {
                return this.dSerValorField;
            }
            set {
                this.dSerValorField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dSerValorSpecified {
            get {
                return this.dSerValorFieldSpecified;
            }
            set {
                this.dSerValorFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal dIVAImp {
            get {
                return this.dIVAImpField;
            }
            set {
                this.dIVAImpField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dIVAImpSpecified {
            get {
                return this.dIVAImpFieldSpecified;
            }
            set {
                this.dIVAImpFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string dTasaIntAd {
            get {
                return this.dTasaIntAdField;
            }
            set {
                this.dTasaIntAdField = value;
            }
        }
    }
}
