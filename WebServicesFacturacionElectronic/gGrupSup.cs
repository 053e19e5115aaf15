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
    public partial class gGrupSup
    {

        private string dNomCajField;

        private decimal dEfectivoField;

        private bool dEfectivoFieldSpecified;

        private decimal dVueltoField;

        private bool dVueltoFieldSpecified;

        private decimal dDonacField;

        private bool dDonacFieldSpecified;

        private string dDesDonacField;

        public string dNomCaj
        {
            get
            {
                return this.dNomCajField;
            }
            set
            {
                this.dNomCajField = value;
            }
        }

        public decimal dEfectivo
        {
            get
            {
                return this.dEfectivoField;
            }
            set
            {
                this.dEfectivoField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dEfectivoSpecified
        {
            get
            {
                return this.dEfectivoFieldSpecified;
            }
            set
            {
                this.dEfectivoFieldSpecified = value;
            }
        }

        public decimal dVuelto
        {
            get
            {
                return this.dVueltoField;
            }
            set
            {
                this.dVueltoField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dVueltoSpecified
        {
            get
            {
                return this.dVueltoFieldSpecified;
            }
            set
            {
                this.dVueltoFieldSpecified = value;
            }
        }

        public decimal dDonac
        {
            get
            {
                return this.dDonacField;
            }
            set
            {
                this.dDonacField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dDonacSpecified
        {
            get
            {
                return this.dDonacFieldSpecified;
            }
            set
            {
                this.dDonacFieldSpecified = value;
            }
        }

        public string dDesDonac
        {
            get
            {
                return this.dDesDonacField;
            }
            set
            {
                this.dDesDonacField = value;
            }
        }
    }
}
