namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gTransp {
        
        private string iTipTransField;
        
        private string dDesTipTransField;
        
        private string iModTransField;
        
        private string dDesModTransField;
        
        private string iRespFleteField;
        
        private string cCondNegField;
        
        private string dNuManifField;
        
        private string dNuDespImpField;
        
        private System.DateTime dIniTrasField;
        
        private bool dIniTrasFieldSpecified;
        
        private System.DateTime dFinTrasField;
        
        private bool dFinTrasFieldSpecified;
        
        private string cPaisDestField;
        
        private string dDesPaisDestField;
        
        private gCamSal gCamSalField;
        
        private gCamEnt[] gCamEntField;
        
        private gVehTras[] gVehTrasField;
        
        private gCamTrans gCamTransField;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iTipTrans {
            get {
                return this.iTipTransField;
            }
            set {
                this.iTipTransField = value;
            }
        }
        
        public string dDesTipTrans {
            get {
                return this.dDesTipTransField;
            }
            set {
                this.dDesTipTransField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iModTrans {
            get {
                return this.iModTransField;
            }
            set {
                this.iModTransField = value;
            }
        }
        
        public string dDesModTrans {
            get {
                return this.dDesModTransField;
            }
            set {
                this.dDesModTransField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="integer")]
        public string iRespFlete {
            get {
                return this.iRespFleteField;
            }
            set {
                this.iRespFleteField = value;
            }
        }
        
        public string cCondNeg {
            get {
                return this.cCondNegField;
            }
            set {
                this.cCondNegField = value;
            }
        }
        
        public string dNuManif {
            get {
                return this.dNuManifField;
            }
            set {
                this.dNuManifField = value;
            }
        }
        
        public string dNuDespImp {
            get {
                return this.dNuDespImpField;
            }
            set {
                this.dNuDespImpField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime dIniTras {
            get {
                return this.dIniTrasField;
            }
            set {
                this.dIniTrasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dIniTrasSpecified {
            get {
                return this.dIniTrasFieldSpecified;
            }
            set {
                this.dIniTrasFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime dFinTras {
            get {
                return this.dFinTrasField;
            }
            set {
                this.dFinTrasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dFinTrasSpecified {
            get {
                return this.dFinTrasFieldSpecified;
            }
            set {
                this.dFinTrasFieldSpecified = value;
            }
        }
        
        public string cPaisDest {
            get {
                return this.cPaisDestField;
            }
            set {
                this.cPaisDestField = value;
            }
        }
        
        public string dDesPaisDest {
            get {
                return this.dDesPaisDestField;
            }
            set {
                this.dDesPaisDestField = value;
            }
        }
        
        public gCamSal gCamSal {
            get {
                return this.gCamSalField;
            }
            set {
                this.gCamSalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("gCamEnt")]
        public gCamEnt[] gCamEnt {
            get {
                return this.gCamEntField;
            }
            set {
                this.gCamEntField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("gVehTras")]
        public gVehTras[] gVehTras {
            get {
                return this.gVehTrasField;
            }
            set {
                this.gVehTrasField = value;
            }
        }
        
        public gCamTrans gCamTrans {
            get {
                return this.gCamTransField;
            }
            set {
                this.gCamTransField = value;
            }
        }
    }
}
