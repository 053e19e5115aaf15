namespace Reportes {
    using CrystalDecisions.ReportSource;
    using CrystalDecisions.Shared;
    using CrystalDecisions.CrystalReports.Engine;

    using System.Windows.Forms;
    using System.Xml.Serialization;
    using System.ComponentModel;
    

    
    /// <summary>
    ///Summary description for impNCNuevo.
    ///</summary>
    
    
    public class impNCNuevo : ReportClass {
        
        public impNCNuevo() {
        }
        #region Designer generated property

        public override string ResourceName {
            get {
                return "impNCNuevo.rpt";
            }
            set {
                
            }
        }
        #endregion
        
        #region Designer generated designer code

        
        /// <summary>
        ///This property is obsolete.  
        ///</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section1 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[0]));
            }
        }

        /// <summary>
        ///This property is obsolete.  
        ///</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section2 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[1]));
            }
        }
        
        /// <summary>
        ///This property is obsolete.  
        ///</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section6 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[2]));
            }
        }
        
        /// <summary>
        ///This property is obsolete.  
        ///</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section3 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[3]));
            }
        }
        
        /// <summary>
        ///This property is obsolete.  
        ///</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section4 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[4]));
            }
        }
        
        /// <summary>
        ///This property is obsolete.  
        ///</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section5 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[5]));
            }
        }
        #endregion
    }
}
