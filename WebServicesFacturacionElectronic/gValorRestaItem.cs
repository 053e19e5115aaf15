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
    public partial class gValorRestaItem
    {

        private decimal dDescItemField;

        private bool dDescItemFieldSpecified;

        private decimal dPorcDesItField;

        private bool dPorcDesItFieldSpecified;

        private decimal dDescGloItemField;

        private bool dDescGloItemFieldSpecified;

        private decimal dAntPreUniItField;

        private bool dAntPreUniItFieldSpecified;

        private decimal dAntGloPreUniItField;

        private bool dAntGloPreUniItFieldSpecified;

        private decimal dTotOpeItemField;

        private decimal dTotOpeGsField;

        private bool dTotOpeGsFieldSpecified;

        public decimal dDescItem
        {
            get
            {
                return this.dDescItemField;
            }
            set
            {
                this.dDescItemField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dDescItemSpecified
        {
            get
            {
                return this.dDescItemFieldSpecified;
            }
            set
            {
                this.dDescItemFieldSpecified = value;
            }
        }

        public decimal dPorcDesIt
        {
            get
            {
                return this.dPorcDesItField;
            }
            set
            {
                this.dPorcDesItField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dPorcDesItSpecified
        {
            get
            {
                return this.dPorcDesItFieldSpecified;
            }
            set
            {
                this.dPorcDesItFieldSpecified = value;
            }
        }

        public decimal dDescGloItem
        {
            get
            {
                return this.dDescGloItemField;
            }
            set
            {
                this.dDescGloItemField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dDescGloItemSpecified
        {
            get
            {
                return this.dDescGloItemFieldSpecified;
            }
            set
            {
                this.dDescGloItemFieldSpecified = value;
            }
        }

        public decimal dAntPreUniIt
        {
            get
            {
                return this.dAntPreUniItField;
            }
            set
            {
                this.dAntPreUniItField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dAntPreUniItSpecified
        {
            get
            {
                return this.dAntPreUniItFieldSpecified;
            }
            set
            {
                this.dAntPreUniItFieldSpecified = value;
            }
        }

        public decimal dAntGloPreUniIt
        {
            get
            {
                return this.dAntGloPreUniItField;
            }
            set
            {
                this.dAntGloPreUniItField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dAntGloPreUniItSpecified
        {
            get
            {
                return this.dAntGloPreUniItFieldSpecified;
            }
            set
            {
                this.dAntGloPreUniItFieldSpecified = value;
            }
        }

        public decimal dTotOpeItem
        {
            get
            {
                return this.dTotOpeItemField;
            }
            set
            {
                this.dTotOpeItemField = value;
            }
        }

        public decimal dTotOpeGs
        {
            get
            {
                return this.dTotOpeGsField;
            }
            set
            {
                this.dTotOpeGsField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dTotOpeGsSpecified
        {
            get
            {
                return this.dTotOpeGsFieldSpecified;
            }
            set
            {
                this.dTotOpeGsFieldSpecified = value;
            }
        }
    }
}
