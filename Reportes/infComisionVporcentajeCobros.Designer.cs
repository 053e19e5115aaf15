namespace Reportes {
    using System;
    using CrystalDecisions.ReportSource;
    using CrystalDecisions.Shared;
    using CrystalDecisions.CrystalReports.Engine;

    using System.Drawing;
    using System.Windows.Forms;
    using System.Xml.Serialization;
    using System.Runtime.Serialization;
    using System.ComponentModel;
    

    
    /// <summary>
    ///Summary description for infComisionVporcentajeCobros.
    ///</summary>
    
    
    public class infComisionVporcentajeCobros : ReportClass {
        
        public infComisionVporcentajeCobros() {
        }
        #region Designer generated property

        public override string ResourceName {
            get {
                return "infComisionVporcentajeCobros.rpt";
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
        public Section Section7 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[4]));
            }
        }
        
        /// <summary>
        ///This property is obsolete.  
        ///</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section4 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[5]));
            }
        }
        
        /// <summary>
        ///This property is obsolete.  
        ///</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section5 {
            get {
                return  ((Section)(this.ReportDefinition.Sections[6]));
            }
        }
        #endregion
    }
    [ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedinfComisionVporcentajeCobros : Component, ICachedReport {
        
        public CachedinfComisionVporcentajeCobros() {
        }
        /// <summary>
        /// Indicates if the report should be cached.
        /// </summary>
        public virtual bool IsCacheable {
            get {
                return true;
            }
            set {
                
            }
        }
        /// <summary>
        /// If the report should share data sessions.
        /// </summary>
        public virtual bool ShareDBLogonInfo {
            get {
                return false;
            }
            set {
                
            }
        }
        /// <summary>
        /// The number of minutes the report should be cached.
        /// </summary>
        public virtual System.TimeSpan CacheTimeOut {
            get {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
                
            }
        }

        /// <summary>
        /// Creates a new report and assigns the data.
        /// </summary>
        public virtual ReportDocument CreateReport() {
            infComisionVporcentajeCobros rpt = new infComisionVporcentajeCobros();
            rpt.Site = this.Site;
            return rpt;
        }

        /// <summary>
        /// Gets the custom cache key string that is used to caching reports.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request) {
            string key = null;
            return key;
        }
    }
}
