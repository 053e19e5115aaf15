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
    public partial class gValorItem
    {

        private decimal dPUniProSerField;

        private decimal dTiCamItField;

        private bool dTiCamItFieldSpecified;

        private decimal dTotBruOpeItemField;

        private gValorRestaItem gValorRestaItemField;

        public decimal dPUniProSer
        {
            get
            {
                return this.dPUniProSerField;
            }
            set
            {
                this.dPUniProSerField = value;
            }
        }

        public decimal dTiCamIt
        {
            get
            {
                return this.dTiCamItField;
            }
            set
            {
                this.dTiCamItField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dTiCamItSpecified
        {
            get
            {
                return this.dTiCamItFieldSpecified;
            }
            set
            {
                this.dTiCamItFieldSpecified = value;
            }
        }

        public decimal dTotBruOpeItem
        {
            get
            {
                return this.dTotBruOpeItemField;
            }
            set
            {
                this.dTotBruOpeItemField = value;
            }
        }

        public gValorRestaItem gValorRestaItem
        {
            get
            {
                return this.gValorRestaItemField;
            }
            set
            {
                this.gValorRestaItemField = value;
            }
        }
    }
}
