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
    public partial class gGrupSeg
    {

        private string dCodEmpSegField;

        private gGrupPolSeg[] gGrupPolSegField;

        public string dCodEmpSeg
        {
            get
            {
                return this.dCodEmpSegField;
            }
            set
            {
                this.dCodEmpSegField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("gGrupPolSeg")]
        public gGrupPolSeg[] gGrupPolSeg
        {
            get
            {
                return this.gGrupPolSegField;
            }
            set
            {
                this.gGrupPolSegField = value;
            }
        }
    }
}
