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
    public partial class gCamItem
    {

        private string dCodIntField;

        private string dParArancField;

        private string dNCMField;

        private string dDncpGField;

        private string dDncpEField;

        private string dGtinField;

        private string dGtinPqField;

        private string dDesProSerField;

        private string cUniMedField;

        private string dDesUniMedField;

        private decimal dCantProSerField;

        private string cPaisOrigField;

        private string dDesPaisOrigField;

        private string dInfItemField;

        private string cRelMercField;

        private string dDesRelMercField;

        private decimal dCanQuiMerField;

        private bool dCanQuiMerFieldSpecified;

        private decimal dPorQuiMerField;

        private bool dPorQuiMerFieldSpecified;

        private string dCDCAnticipoField;

        private gValorItem gValorItemField;

        private gCamIVA gCamIVAField;

        private gVehNuevo gVehNuevoField;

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

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dParAranc
        {
            get
            {
                return this.dParArancField;
            }
            set
            {
                this.dParArancField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dNCM
        {
            get
            {
                return this.dNCMField;
            }
            set
            {
                this.dNCMField = value;
            }
        }

        public string dDncpG
        {
            get
            {
                return this.dDncpGField;
            }
            set
            {
                this.dDncpGField = value;
            }
        }

        public string dDncpE
        {
            get
            {
                return this.dDncpEField;
            }
            set
            {
                this.dDncpEField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dGtin
        {
            get
            {
                return this.dGtinField;
            }
            set
            {
                this.dGtinField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string dGtinPq
        {
            get
            {
                return this.dGtinPqField;
            }
            set
            {
                this.dGtinPqField = value;
            }
        }

        public string dDesProSer
        {
            get
            {
                return this.dDesProSerField;
            }
            set
            {
                this.dDesProSerField = value;
            }
        }

        public string cUniMed
        {
            get
            {
                return this.cUniMedField;
            }
            set
            {
                this.cUniMedField = value;
            }
        }

        public string dDesUniMed
        {
            get
            {
                return this.dDesUniMedField;
            }
            set
            {
                this.dDesUniMedField = value;
            }
        }

        public decimal dCantProSer
        {
            get
            {
                return this.dCantProSerField;
            }
            set
            {
                this.dCantProSerField = value;
            }
        }

        public string cPaisOrig
        {
            get
            {
                return this.cPaisOrigField;
            }
            set
            {
                this.cPaisOrigField = value;
            }
        }

        public string dDesPaisOrig
        {
            get
            {
                return this.dDesPaisOrigField;
            }
            set
            {
                this.dDesPaisOrigField = value;
            }
        }

        public string dInfItem
        {
            get
            {
                return this.dInfItemField;
            }
            set
            {
                this.dInfItemField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType = "integer")]
        public string cRelMerc
        {
            get
            {
                return this.cRelMercField;
            }
            set
            {
                this.cRelMercField = value;
            }
        }

        public string dDesRelMerc
        {
            get
            {
                return this.dDesRelMercField;
            }
            set
            {
                this.dDesRelMercField = value;
            }
        }

        public decimal dCanQuiMer
        {
            get
            {
                return this.dCanQuiMerField;
            }
            set
            {
                this.dCanQuiMerField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dCanQuiMerSpecified
        {
            get
            {
                return this.dCanQuiMerFieldSpecified;
            }
            set
            {
                this.dCanQuiMerFieldSpecified = value;
            }
        }

        public decimal dPorQuiMer
        {
            get
            {
                return this.dPorQuiMerField;
            }
            set
            {
                this.dPorQuiMerField = value;
            }
        }

        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool dPorQuiMerSpecified
        {
            get
            {
                return this.dPorQuiMerFieldSpecified;
            }
            set
            {
                this.dPorQuiMerFieldSpecified = value;
            }
        }

        public string dCDCAnticipo
        {
            get
            {
                return this.dCDCAnticipoField;
            }
            set
            {
                this.dCDCAnticipoField = value;
            }
        }

        public gValorItem gValorItem
        {
            get
            {
                return this.gValorItemField;
            }
            set
            {
                this.gValorItemField = value;
            }
        }

        public gCamIVA gCamIVA
        {
            get
            {
                return this.gCamIVAField;
            }
            set
            {
                this.gCamIVAField = value;
            }
        }

        public gVehNuevo gVehNuevo
        {
            get
            {
                return this.gVehNuevoField;
            }
            set
            {
                this.gVehNuevoField = value;
            }
        }
    }
}
