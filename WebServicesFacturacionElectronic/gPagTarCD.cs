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
    public partial class gPagTarCD
    {

        private string iDenTarjField;

        private string dDesDenTarjField;

        private string dRSProTarField;

        private string dRUCProTarField;

        private string dDVProTarField;

        private string iForProPaField;

        private string dCodAuOpeField;

        private string dNomTitField;

        private string dNumTarjField;

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string iDenTarj
        {
            get
            {
                return this.iDenTarjField;
            }
            set
            {
                this.iDenTarjField = value;
            }
        }

        public string dDesDenTarj
        {
            get
            {
                return this.dDesDenTarjField;
            }
            set
            {
                this.dDesDenTarjField = value;
            }
        }

        public string dRSProTar
        {
            get
            {
                return this.dRSProTarField;
            }
            set
            {
                this.dRSProTarField = value;
            }
        }

        public string dRUCProTar
        {
            get
            {
                return this.dRUCProTarField;
            }
            set
            {
                this.dRUCProTarField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dDVProTar
        {
            get
            {
                return this.dDVProTarField;
            }
            set
            {
                this.dDVProTarField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string iForProPa
        {
            get
            {
                return this.iForProPaField;
            }
            set
            {
                this.iForProPaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dCodAuOpe
        {
            get
            {
                return this.dCodAuOpeField;
            }
            set
            {
                this.dCodAuOpeField = value;
            }
        }

        public string dNomTit
        {
            get
            {
                return this.dNomTitField;
            }
            set
            {
                this.dNomTitField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dNumTarj
        {
            get
            {
                return this.dNumTarjField;
            }
            set
            {
                this.dNumTarjField = value;
            }
        }
    }
}
