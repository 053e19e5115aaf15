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
    public partial class gPagCheq
    {

        private string dNumCheqField;

        private string dBcoEmiField;

        public string dNumCheq
        {
            get
            {
                return this.dNumCheqField;
            }
            set
            {
                this.dNumCheqField = value;
            }
        }

        public string dBcoEmi
        {
            get
            {
                return this.dBcoEmiField;
            }
            set
            {
                this.dBcoEmiField = value;
            }
        }
    }
}
