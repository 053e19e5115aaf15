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
    public partial class gGrupPolSeg
    {

        private string dPolizaField;

        private string dUnidVigField;

        private decimal dVigenciaField;

        private string dNumPolizaField;

        private System.DateTime dFecIniVigField;

        private bool dFecIniVigFieldSpecified;

        private System.DateTime dFecFinVigField;

        private bool dFecFinVigFieldSpecified;

        private string dCodIntField;

        public string dPoliza
        {
            get
            {
                return this.dPolizaField;
            }
            set
            {
                this.dPolizaField = value;
            }
        }

        public string dUnidVig
        {
            get
            {
                return this.dUnidVigField;
            }
            set
            {
                this.dUnidVigField = value;
            }
        }

        public decimal dVigencia
        {
            get
            {
                return this.dVigenciaField;
            }
            set
            {
                this.dVigenciaField = value;
            }
        }

        public string dNumPoliza
        {
            get
            {
                return this.dNumPolizaField;
            }
            set
            {
                this.dNumPolizaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "date")]
        public System.DateTime dFecIniVig
        {
            get
            {
                return this.dFecIniVigField;
            }
            set
            {
                this.dFecIniVigField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dFecIniVigSpecified
        {
            get
            {
                return this.dFecIniVigFieldSpecified;
            }
            set
            {
                this.dFecIniVigFieldSpecified = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "date")]
        public System.DateTime dFecFinVig
        {
            get
            {
                return this.dFecFinVigField;
            }
            set
            {
                this.dFecFinVigField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dFecFinVigSpecified
        {
            get
            {
                return this.dFecFinVigFieldSpecified;
            }
            set
            {
                this.dFecFinVigFieldSpecified = value;
            }
        }

        public string dCodInt
        {
            get
            {
                return this.dCodIntField;
            }
            set
            {
                this.dCodIntField = value;
            }
        }
    }
}
