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
    public partial class gCuotas
    {

        private string cMoneCuoField;

        private string dDMoneCuoField;

        private decimal dMonCuotaField;

        private bool dMonCuotaFieldSpecified;

        private string dVencCuoField;

        public string cMoneCuo
        {
            get
            {
                return this.cMoneCuoField;
            }
            set
            {
                this.cMoneCuoField = value;
            }
        }

        public string dDMoneCuo
        {
            get
            {
                return this.dDMoneCuoField;
            }
            set
            {
                this.dDMoneCuoField = value;
            }
        }

        public decimal dMonCuota
        {
            get
            {
                return this.dMonCuotaField;
            }
            set
            {
                this.dMonCuotaField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dMonCuotaSpecified
        {
            get
            {
                return this.dMonCuotaFieldSpecified;
            }
            set
            {
                this.dMonCuotaFieldSpecified = value;
            }
        }

        public string dVencCuo
        {
            get
            {
                return this.dVencCuoField;
            }
            set
            {
                this.dVencCuoField = value;
            }
        }
    }
}
