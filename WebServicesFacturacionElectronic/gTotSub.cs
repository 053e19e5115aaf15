namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://ws.efactura.example/")]
    public class gTotSub {
        
        private decimal dSubExeField;
        
        private bool dSubExeFieldSpecified;
        
        private decimal dSubExoField;
        
        private bool dSubExoFieldSpecified;
        
        private decimal dSub5Field;
        
        private bool dSub5FieldSpecified;
        
        private decimal dSub10Field;
        
        private bool dSub10FieldSpecified;
        
        private decimal dSubISCField;
        
        private bool dSubISCFieldSpecified;
        
        private decimal dTotOpeField;
        
        private decimal dTotDescField;
        
        private bool dTotDescFieldSpecified;
        
        private decimal dTotDescGlotemField;
        
        private decimal dTotAntItemField;
        
        private decimal dTotAntField;
        
        private decimal dPorcDescTotalField;
        
        private bool dPorcDescTotalFieldSpecified;
        
        private decimal dDescTotalField;
        
        private decimal dAnticipoField;
        
        private decimal dRedonField;
        
        private bool dRedonFieldSpecified;
        
        private decimal dTotGralOpeField;
        
        private decimal dIVA5Field;
        
        private bool dIVA5FieldSpecified;
        
        private decimal dIVA10Field;
        
        private bool dIVA10FieldSpecified;
        
        private decimal dLiqTotIVA5Field;
        
        private bool dLiqTotIVA5FieldSpecified;
        
        private decimal dLiqTotIVA10Field;
        
        private bool dLiqTotIVA10FieldSpecified;
        
        private decimal dTotIVAField;
        
        private bool dTotIVAFieldSpecified;
        
        private decimal dBaseGrav5Field;
        
        private bool dBaseGrav5FieldSpecified;
        
        private decimal dBaseGrav10Field;
        
        private bool dBaseGrav10FieldSpecified;
        
        private decimal dTBasGraIVAField;
        
        private bool dTBasGraIVAFieldSpecified;
        
        private decimal dLTotISCField;
        
        private bool dLTotISCFieldSpecified;
        
        private decimal dTBasGravISCField;
        
        private bool dTBasGravISCFieldSpecified;
        
        private decimal dTotalGsField;
        
        private bool dTotalGsFieldSpecified;
        
        private decimal dComiField;
        
        private bool dComiFieldSpecified;
        
        private decimal dIVAComiField;
        
        private bool dIVAComiFieldSpecified;
        
        public decimal dSubExe {
            get {
                return this.dSubExeField;
            }
            set {
                this.dSubExeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dSubExeSpecified {
            get {
                return this.dSubExeFieldSpecified;
            }
            set {
                this.dSubExeFieldSpecified = value;
            }
        }
        
        public decimal dSubExo {
            get {
                return this.dSubExoField;
            }
            set {
                this.dSubExoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dSubExoSpecified {
            get {
                return this.dSubExoFieldSpecified;
            }
            set {
                this.dSubExoFieldSpecified = value;
            }
        }
        
        public decimal dSub5 {
            get {
                return this.dSub5Field;
            }
            set {
                this.dSub5Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dSub5Specified {
            get {
                return this.dSub5FieldSpecified;
            }
            set {
                this.dSub5FieldSpecified = value;
            }
        }
        
        public decimal dSub10 {
            get {
                return this.dSub10Field;
            }
            set {
                this.dSub10Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dSub10Specified {
            get {
                return this.dSub10FieldSpecified;
            }
            set {
                this.dSub10FieldSpecified = value;
            }
        }
        
        public decimal dSubISC {
            get {
                return this.dSubISCField;
            }
            set {
                this.dSubISCField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dSubISCSpecified {
            get {
                return this.dSubISCFieldSpecified;
            }
            set {
                this.dSubISCFieldSpecified = value;
            }
        }
        
        public decimal dTotOpe {
            get {
                return this.dTotOpeField;
            }
            set {
                this.dTotOpeField = value;
            }
        }
        
        public decimal dTotDesc {
            get {
                return this.dTotDescField;
            }
            set {
                this.dTotDescField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dTotDescSpecified {
            get {
                return this.dTotDescFieldSpecified;
            }
            set {
                this.dTotDescFieldSpecified = value;
            }
        }
        
        public decimal dTotDescGlotem {
            get {
                return this.dTotDescGlotemField;
            }
            set {
                this.dTotDescGlotemField = value;
            }
        }
        
        public decimal dTotAntItem {
            get {
                return this.dTotAntItemField;
            }
            set {
                this.dTotAntItemField = value;
            }
        }
        
        public decimal dTotAnt {
            get {
                return this.dTotAntField;
            }
            set {
                this.dTotAntField = value;
            }
        }
        
        public decimal dPorcDescTotal {
            get {
                return this.dPorcDescTotalField;
            }
            set {
                this.dPorcDescTotalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dPorcDescTotalSpecified {
            get {
                return this.dPorcDescTotalFieldSpecified;
            }
            set {
                this.dPorcDescTotalFieldSpecified = value;
            }
        }
        
        public decimal dDescTotal {
            get {
                return this.dDescTotalField;
            }
            set {
                this.dDescTotalField = value;
            }
        }
        
        public decimal dAnticipo {
            get {
                return this.dAnticipoField;
            }
            set {
                this.dAnticipoField = value;
            }
        }
        
        public decimal dRedon {
            get {
                return this.dRedonField;
            }
            set {
                this.dRedonField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dRedonSpecified {
            get {
                return this.dRedonFieldSpecified;
            }
            set {
                this.dRedonFieldSpecified = value;
            }
        }
        
        public decimal dTotGralOpe {
            get {
                return this.dTotGralOpeField;
            }
            set {
                this.dTotGralOpeField = value;
            }
        }
        
        public decimal dIVA5 {
            get {
                return this.dIVA5Field;
            }
            set {
                this.dIVA5Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dIVA5Specified {
            get {
                return this.dIVA5FieldSpecified;
            }
            set {
                this.dIVA5FieldSpecified = value;
            }
        }
        
        public decimal dIVA10 {
            get {
                return this.dIVA10Field;
            }
            set {
                this.dIVA10Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dIVA10Specified {
            get {
                return this.dIVA10FieldSpecified;
            }
            set {
                this.dIVA10FieldSpecified = value;
            }
        }
        
        public decimal dLiqTotIVA5 {
            get {
                return this.dLiqTotIVA5Field;
            }
            set {
                this.dLiqTotIVA5Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dLiqTotIVA5Specified {
            get {
                return this.dLiqTotIVA5FieldSpecified;
            }
            set {
                this.dLiqTotIVA5FieldSpecified = value;
            }
        }
        
        public decimal dLiqTotIVA10 {
            get {
                return this.dLiqTotIVA10Field;
            }
            set {
                this.dLiqTotIVA10Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dLiqTotIVA10Specified {
            get {
                return this.dLiqTotIVA10FieldSpecified;
            }
            set {
                this.dLiqTotIVA10FieldSpecified = value;
            }
        }
        
        public decimal dTotIVA {
            get {
                return this.dTotIVAField;
            }
            set {
                this.dTotIVAField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dTotIVASpecified {
            get {
                return this.dTotIVAFieldSpecified;
            }
            set {
                this.dTotIVAFieldSpecified = value;
            }
        }
        
        public decimal dBaseGrav5 {
            get {
                return this.dBaseGrav5Field;
            }
            set {
                this.dBaseGrav5Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dBaseGrav5Specified {
            get {
                return this.dBaseGrav5FieldSpecified;
            }
            set {
                this.dBaseGrav5FieldSpecified = value;
            }
        }
        
        public decimal dBaseGrav10 {
            get {
                return this.dBaseGrav10Field;
            }
            set {
                this.dBaseGrav10Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dBaseGrav10Specified {
            get {
                return this.dBaseGrav10FieldSpecified;
            }
            set {
                this.dBaseGrav10FieldSpecified = value;
            }
        }
        
        public decimal dTBasGraIVA {
            get {
                return this.dTBasGraIVAField;
            }
            set {
                this.dTBasGraIVAField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dTBasGraIVASpecified {
            get {
                return this.dTBasGraIVAFieldSpecified;
            }
            set {
                this.dTBasGraIVAFieldSpecified = value;
            }
        }
        
        public decimal dLTotISC {
            get {
                return this.dLTotISCField;
            }
            set {
                this.dLTotISCField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dLTotISCSpecified {
            get {
                return this.dLTotISCFieldSpecified;
            }
            set {
                this.dLTotISCFieldSpecified = value;
            }
        }
        
        public decimal dTBasGravISC {
            get {
                return this.dTBasGravISCField;
            }
            set {
                this.dTBasGravISCField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dTBasGravISCSpecified {
            get {
                return this.dTBasGravISCFieldSpecified;
            }
            set {
                this.dTBasGravISCFieldSpecified = value;
            }
        }
        
        public decimal dTotalGs {
            get {
                return this.dTotalGsField;
            }
            set {
                this.dTotalGsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dTotalGsSpecified {
            get {
                return this.dTotalGsFieldSpecified;
            }
            set {
                this.dTotalGsFieldSpecified = value;
            }
        }
        
        public decimal dComi {
            get {
                return this.dComiField;
            }
            set {
                this.dComiField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dComiSpecified {
            get {
                return this.dComiFieldSpecified;
            }
            set {
                this.dComiFieldSpecified = value;
            }
        }
        
        public decimal dIVAComi {
            get {
                return this.dIVAComiField;
            }
            set {
                this.dIVAComiField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dIVAComiSpecified {
            get {
                return this.dIVAComiFieldSpecified;
            }
            set {
                this.dIVAComiFieldSpecified = value;
            }
        }
    }
}
