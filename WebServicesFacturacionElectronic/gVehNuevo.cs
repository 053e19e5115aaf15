using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace WebServices.FacturacionElectronica
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://ws.efactura.zenraria.py/")]
    public partial class gVehNuevo
    {

        private string iTipOpVNField;

        private string dDesTipOpVNField;

        private string dChasisField;

        private string dColorField;

        private string dPotenciaField;

        private string dCapMotField;

        private decimal dPNetField;

        private bool dPNetFieldSpecified;

        private decimal dPBrutoField;

        private bool dPBrutoFieldSpecified;

        private string iTipComField;

        private string dDesTipComField;

        private string dNroMotorField;

        private decimal dCapTraccField;

        private bool dCapTraccFieldSpecified;

        private string dAnoFabField;

        private string cTipVehField;

        private string dCapacField;

        private string dCilinField;

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string iTipOpVN
        {
            get
            {
                return this.iTipOpVNField;
            }
            set
            {
                this.iTipOpVNField = value;
            }
        }

        public string dDesTipOpVN
        {
            get
            {
                return this.dDesTipOpVNField;
            }
            set
            {
                this.dDesTipOpVNField = value;
            }
        }

        public string dChasis
        {
            get
            {
                return this.dChasisField;
            }
            set
            {
                this.dChasisField = value;
            }
        }

        public string dColor
        {
            get
            {
                return this.dColorField;
            }
            set
            {
                this.dColorField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dPotencia
        {
            get
            {
                return this.dPotenciaField;
            }
            set
            {
                this.dPotenciaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dCapMot
        {
            get
            {
                return this.dCapMotField;
            }
            set
            {
                this.dCapMotField = value;
            }
        }

        public decimal dPNet
        {
            get
            {
                return this.dPNetField;
            }
            set
            {
                this.dPNetField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dPNetSpecified
        {
            get
            {
                return this.dPNetFieldSpecified;
            }
            set
            {
                this.dPNetFieldSpecified = value;
            }
        }

        public decimal dPBruto
        {
            get
            {
                return this.dPBrutoField;
            }
            set
            {
                this.dPBrutoField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dPBrutoSpecified
        {
            get
            {
                return this.dPBrutoFieldSpecified;
            }
            set
            {
                this.dPBrutoFieldSpecified = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string iTipCom
        {
            get
            {
                return this.iTipComField;
            }
            set
            {
                this.iTipComField = value;
            }
        }

        public string dDesTipCom
        {
            get
            {
                return this.dDesTipComField;
            }
            set
            {
                this.dDesTipComField = value;
            }
        }

        public string dNroMotor
        {
            get
            {
                return this.dNroMotorField;
            }
            set
            {
                this.dNroMotorField = value;
            }
        }

        public decimal dCapTracc
        {
            get
            {
                return this.dCapTraccField;
            }
            set
            {
                this.dCapTraccField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dCapTraccSpecified
        {
            get
            {
                return this.dCapTraccFieldSpecified;
            }
            set
            {
                this.dCapTraccFieldSpecified = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dAnoFab
        {
            get
            {
                return this.dAnoFabField;
            }
            set
            {
                this.dAnoFabField = value;
            }
        }

        public string cTipVeh
        {
            get
            {
                return this.cTipVehField;
            }
            set
            {
                this.cTipVehField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dCapac
        {
            get
            {
                return this.dCapacField;
            }
            set
            {
                this.dCapacField = value;
            }
        }

        public string dCilin
        {
            get
            {
                return this.dCilinField;
            }
            set
            {
                this.dCilinField = value;
            }
        }
    }
}
