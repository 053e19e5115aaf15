namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.zenraria.py/")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class gDtipDE {
        
        private gCamFE gCamFEField;
        
        private gCamFEE gCamFEEField;
        
        private gCamFEI gCamFEIField;
        
        private gCamAE gCamAEField;
        
        private gCamNCDE gCamNCDEField;
        
        private gCamNRE gCamNREField;
        
        private gCamCond gCamCondField;
        
        private gCamItem[] gCamItemField;
        
        private gCamEsp gCamEspField;
        
        private gTransp gTranspField;
        
        /// <remarks/>
        public gCamFE gCamFE {
            get {
                return this.gCamFEField;
            }
            set {
                this.gCamFEField = value;
            }
        }
        
        /// <remarks/>
        public gCamFEE gCamFEE {
            get {
                return this.gCamFEEField;
            }
            set {
                this.gCamFEEField = value;
            }
        }
        
        /// <remarks/>
        public gCamFEI gCamFEI {
            get {
                return this.gCamFEIField;
            }
            set {
                this.gCamFEIField = value;
            }
        }
        
        /// <remarks/>
        public gCamAE gCamAE {
            get {
                return this.gCamAEField;
            }
            set {
                this.gCamAEField = value;
            }
        }
        
        /// <remarks/>
        public gCamNCDE gCamNCDE {
            get {
                return this.gCamNCDEField;
            }
            set {
                this.gCamNCDEField = value;
            }
        }
        
        /// <remarks/>
        public gCamNRE gCamNRE {
            get {
                return this.gCamNREField;
            }
            set {
                this.gCamNREField = value;
            }
        }
        
        /// <remarks/>
        public gCamCond gCamCond {
            get {
                return this.gCamCondField;
            }
            set {
                this.gCamCondField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("gCamItem")]
        public gCamItem[] gCamItem {
            get {
                return this.gCamItemField;
            }
            set {
                this.gCamItemField = value;
            }
        }
        
        /// <remarks/>
        public gCamEsp gCamEsp {
            get {
                return this.gCamEspField;
            }
            set {
                this.gCamEspField = value;
            }
        }
        
        /// <remarks/>
        public gTransp gTransp {
            get {
                return this.gTranspField;
            }
            set {
                this.gTranspField = value;
            }
        }
    }
}
