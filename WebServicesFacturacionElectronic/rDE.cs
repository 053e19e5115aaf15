namespace WebServices.FacturacionElectronica {
    using System.Xml.Serialization;

    // Message classes of the document web service that EnviarFactura builds and sends: the rDE
    // root, its DE and the groups that the sale query of EnviarFactura fills (gOpeDE, gTimb,
    // gDatGralOpe with gOpeCom and gEmis). Each property is named as its group's class, as
    // EnviarFactura's reflection over rDE expects.

    [XmlRoot("rDE")]
    public class rDE {
        public DE DE { get; set; }
    }

    public class DE {
        public gOpeDE gOpeDE { get; set; }
        public gTimb gTimb { get; set; }
        public gDatGralOpe gDatGralOpe { get; set; }
        public gDtipDE gDtipDE { get; set; }
        public gTotSub gTotSub { get; set; }
        public gCamGen gCamGen { get; set; }
        public gCamDEAsoc gCamDEAsoc { get; set; }
    }

    public class gOpeDE {
        public string iTipEmi { get; set; }
    }

    public class gTimb {
        public string iTiDE { get; set; }
        public string dNumTim { get; set; }
        public string dEst { get; set; }
        public string dPunExp { get; set; }
        public string dNumDoc { get; set; }
    }

    public class gDatGralOpe {
        public string dFeEmiDE { get; set; }
        public gOpeCom gOpeCom { get; set; }
        public gEmis gEmis { get; set; }
        public gDatRec gDatRec { get; set; }
    }

    public class gOpeCom {
        public string iTipTra { get; set; }
        public string iTImp { get; set; }
        public string cMoneOpe { get; set; }
        public string dCondTiCam { get; set; }
        public string dTiCam { get; set; }
    }

    public class gEmis {
        public string dRucEm { get; set; }
        public string dDVEmi { get; set; }
    }

    /// <summary>The service's request: the document to process.</summary>
    public class procesarDocumento {
        public rDE rDE { get; set; }
    }

    /// <summary>
    /// Client of the document web service. Its address is the setting
    /// WebServices_FacturacionElectronica_FacturacionElectronicaService.
    /// </summary>
    public class FacturacionElectronicaService : System.Web.Services.Protocols.SoapHttpClientProtocol {
        public FacturacionElectronicaService() {
            this.Url = WebServices.Properties.Settings.Default.WebServices_FacturacionElectronica_FacturacionElectronicaService;
        }
    }
}
