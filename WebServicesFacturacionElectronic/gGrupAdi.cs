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
    public partial class gGrupAdi
    {

        private string dCicloField;

        private System.DateTime dFecIniCField;

        private bool dFecIniCFieldSpecified;

        private System.DateTime dFecFinCField;

        private bool dFecFinCFieldSpecified;

        private System.DateTime[] dVencPagField;

        private string dContratoField;

        private decimal dSalAntField;

        private bool dSalAntFieldSpecified;

        public string dCiclo
        {
            get
            {
                return this.dCicloField;
            }
            set
            {
                this.dCicloField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "date")]
        public System.DateTime dFecIniC
        {
            get
            {
                return this.dFecIniCField;
            }
            set
            {
                this.dFecIniCField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dFecIniCSpecified
        {
            get
            {
                return this.dFecIniCFieldSpecified;
            }
            set
            {
                this.dFecIniCFieldSpecified = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "date")]
        public System.DateTime dFecFinC
        {
            get
            {
                return this.dFecFinCField;
            }
            set
            {
                this.dFecFinCField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dFecFinCSpecified
        {
            get
            {
                return this.dFecFinCFieldSpecified;
            }
            set
            {
                this.dFecFinCFieldSpecified = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("dVencPag", DataType = "date")]
        public System.DateTime[] dVencPag
        {
            get
            {
                return this.dVencPagField;
            }
            set
            {
                this.dVencPagField = value;
            }
        }

        public string dContrato
        {
            get
            {
                return this.dContratoField;
            }
            set
            {
                this.dContratoField = value;
            }
        }

        public decimal dSalAnt
        {
            get
            {
                return this.dSalAntField;
            }
            set
            {
                this.dSalAntField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dSalAntSpecified
        {
            get
            {
                return this.dSalAntFieldSpecified;
            }
            set
            {
                this.dSalAntFieldSpecified = value;
            }
        }
    }
}
