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
    public partial class gCamEsp
    {

        private gGrupEner gGrupEnerField;

        private gGrupSeg gGrupSegField;

        private gGrupSup gGrupSupField;

        private gGrupAdi gGrupAdiField;

        public gGrupEner gGrupEner
        {
            get
            {
                return this.gGrupEnerField;
            }
            set
            {
                this.gGrupEnerField = value;
            }
        }

        public gGrupSeg gGrupSeg
        {
            get
            {
                return this.gGrupSegField;
            }
            set
            {
                this.gGrupSegField = value;
            }
        }

        public gGrupSup gGrupSup
        {
            get
            {
                return this.gGrupSupField;
            }
            set
            {
                this.gGrupSupField = value;
            }
        }

        public gGrupAdi gGrupAdi
        {
            get
            {
                return this.gGrupAdiField;
            }
            set
            {
                this.gGrupAdiField = value;
            }
        }
    }
}
