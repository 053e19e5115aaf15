/*
 * Typed wrapper over the infMedidores.rpt layout. ResourceName tells the Crystal engine which
 * embedded report to load. The five Section properties then expose that definition's sections by
 * position, so calling code need not index ReportDefinition.Sections by hand.
 */
namespace Reportes {
    
    
    /// <summary>
    /// Summary description for infMedidores.
    /// </summary>
    public class infMedidores : CrystalDecisions.CrystalReports.Engine.ReportClass {
        
        public infMedidores() {
        }
        
        /// <summary>
        /// Fixed resource name for the layout. It has to match the name under which the .rpt is
        /// embedded for the engine to locate it.
        /// </summary>
        public override string ResourceName {
            get {
                return "infMedidores.rpt";
            }
            // Assigned values are dropped, so the layout cannot be redirected to another resource
            // at run time.
            set {
                // do nothing
            }
        }
        
        /// <summary>
        /// Section1 through Section5 map in order to indexes 0 through 4 of the loaded definition,
        /// so the layout needs at least five sections for all of them to resolve. Each property is
        /// hidden from the property grid and from designer serialization.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        public CrystalDecisions.CrystalReports.Engine.Section Section1 {
            get {
                return this.ReportDefinition.Sections[0];
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        public CrystalDecisions.CrystalReports.Engine.Section Section2 {
            get {
                return this.ReportDefinition.Sections[1];
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        public CrystalDecisions.CrystalReports.Engine.Section Section3 {
            get {
                return this.ReportDefinition.Sections[2];
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        public CrystalDecisions.CrystalReports.Engine.Section Section4 {
            get {
                return this.ReportDefinition.Sections[3];
            }
        }
        
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section5 {
            get {
                return this.ReportDefinition.Sections[4];
            }
        }
    }
}
