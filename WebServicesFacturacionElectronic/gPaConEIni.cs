namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gPaConEIni {
        
        private string iTiPagoField;
        
        private string dDesTiPagField;
        
        private decimal dMonTiPagField;
        
        private string cMoneTiPagField;
        
        private string dDMoneTiPagField;
        
        private decimal dTiCamTiPagField;
        
        private bool dTiCamTiPagFieldSpecified;
        
        private gPagTarCD gPagTarCDField;
        
        private gPagCheq gPagCheqField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTiPago {
            get {
                return this.iTiPagoField;
            }
            set {
                this.iTiPagoField = value;
            }
        }
        
        /// <remarks/>
        public string dDesTiPag {
            get {
                return this.dDesTiPagField;
            }
            set {
                this.dDesTiPagField = value;
            }
        }
        
        /// <remarks/>
        public decimal dMonTiPag {
            get {
                return this.dMonTiPagField;
            }
            set {
                this.dMonTiPagField = value;
            }
        }
        
        /// <remarks/>
        public string cMoneTiPag {
            get {
                return this.cMoneTiPagField;
            }
            set {
                this.cMoneTiPagField = value;
            }
        }
        
        /// <remarks/>
        public string dDMoneTiPag {
            get {
                return this.dDMoneTiPagField;
            }
            set {
                this.dDMoneTiPagField = value;
            }
        }
        
        /// <remarks/>
        public decimal dTiCamTiPag {
            get {
                return this.dTiCamTiPagField;
            }
            set {
                this.dTiCamTiPagField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dTiCamTiPagSpecified {
            get {
                return this.dTiCamTiPagFieldSpecified;
            }
            set {
                this.dTiCamTiPagFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public gPagTarCD gPagTarCD {
            get {
                return this.gPagTarCDField;
            }
            set {
                this.gPagTarCDField = value;
            }
        }
        
        /// <remarks/>
        public gPagCheq gPagCheq {
            get {
                return this.gPagCheqField;
            }
            set {
                this.gPagCheqField = value;
            }
        }
    }
}
