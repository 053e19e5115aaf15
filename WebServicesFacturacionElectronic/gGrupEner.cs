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
    public partial class gGrupEner
    {

        private string dNroMedField;

        private string dActivField;

        private string dCategField;

        private decimal dLecAntField;

        private bool dLecAntFieldSpecified;

        private decimal dLecActField;

        private bool dLecActFieldSpecified;

        private decimal dConKwhField;

        private bool dConKwhFieldSpecified;

        public string dNroMed
        {
            get
            {
                return this.dNroMedField;
            }
            set
            {
                this.dNroMedField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dActiv
        {
            get
            {
                return this.dActivField;
            }
            set
            {
                this.dActivField = value;
            }
        }

        public string dCateg
        {
            get
            {
                return this.dCategField;
            }
            set
            {
                this.dCategField = value;
            }
        }

        public decimal dLecAnt
        {
            get
            {
                return this.dLecAntField;
            }
            set
            {
                this.dLecAntField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dLecAntSpecified
        {
            get
            {
                return this.dLecAntFieldSpecified;
            }
            set
            {
                this.dLecAntFieldSpecified = value;
            }
        }

        public decimal dLecAct
        {
            get
            {
                return this.dLecActField;
            }
            set
            {
                this.dLecActField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dLecActSpecified
        {
            get
            {
                return this.dLecActFieldSpecified;
            }
            set
            {
                this.dLecActFieldSpecified = value;
            }
        }

        public decimal dConKwh
        {
            get
            {
                return this.dConKwhField;
            }
            set
            {
                this.dConKwhField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dConKwhSpecified
        {
            get
            {
                return this.dConKwhFieldSpecified;
            }
            set
            {
                this.dConKwhFieldSpecified = value;
            }
        }
    }
}
