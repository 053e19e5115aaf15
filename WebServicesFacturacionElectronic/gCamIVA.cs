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
    public partial class gCamIVA
    {

        private string iAfecIVAField;

        private string dDesAfecIVAField;

        private decimal dPropIVAField;

        private string dTasaIVAField;

        private decimal dBasGravIVAField;

        private decimal dLiqIVAItemField;

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string iAfecIVA
        {
            get
            {
                return this.iAfecIVAField;
            }
            set
            {
                this.iAfecIVAField = value;
            }
        }

        public string dDesAfecIVA
        {
            get
            {
                return this.dDesAfecIVAField;
            }
            set
            {
                this.dDesAfecIVAField = value;
            }
        }

        public decimal dPropIVA
        {
            get
            {
                return this.dPropIVAField;
            }
            set
            {
                this.dPropIVAField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dTasaIVA
        {
            get
            {
                return this.dTasaIVAField;
            }
            set
            {
                this.dTasaIVAField = value;
            }
        }

        public decimal dBasGravIVA
        {
            get
            {
                return this.dBasGravIVAField;
            }
            set
            {
                this.dBasGravIVAField = value;
            }
        }

        public decimal dLiqIVAItem
        {
            get
            {
                return this.dLiqIVAItemField;
            }
            set
            {
                this.dLiqIVAItemField = value;
            }
        }
    }
}
