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
    public partial class gPagCred
    {

        private string iCondCredField;

        private string dDCondCredField;

        private string dPlazoCreField;

        private string dCuotasField;

        private decimal dMonEntField;

        private bool dMonEntFieldSpecified;

        private gCuotas[] gCuotasField;

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string iCondCred
        {
            get
            {
                return this.iCondCredField;
            }
            set
            {
                this.iCondCredField = value;
            }
        }

        public string dDCondCred
        {
            get
            {
                return this.dDCondCredField;
            }
            set
            {
                this.dDCondCredField = value;
            }
        }

        public string dPlazoCre
        {
            get
            {
                return this.dPlazoCreField;
            }
            set
            {
                this.dPlazoCreField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dCuotas
        {
            get
            {
                return this.dCuotasField;
            }
            set
            {
                this.dCuotasField = value;
            }
        }

        public decimal dMonEnt
        {
            get
            {
                return this.dMonEntField;
            }
            set
            {
                this.dMonEntField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dMonEntSpecified
        {
            get
            {
                return this.dMonEntFieldSpecified;
            }
            set
            {
                this.dMonEntFieldSpecified = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("gCuotas")]
        public gCuotas[] gCuotas
        {
            get
            {
                return this.gCuotasField;
            }
            set
            {
                this.gCuotasField = value;
            }
        }
    }
}
