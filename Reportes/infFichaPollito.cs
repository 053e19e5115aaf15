#pragma warning disable 1591

namespace Reportes {
    
    
    /// <summary>
    /// Summary description for infFichaPollito.
    /// </summary>
    public class infFichaPollito : global::CrystalDecisions.CrystalReports.Engine.ReportClass {
        
        /// <summary>
        /// Empty constructor; the layout is loaded from the embedded resource named by
        /// FullResourceName.
        /// </summary>
        public infFichaPollito() {
        }
        
        public override string ResourceName {
            get {
                return "infFichaPollito.rpt";
            }
            // Setter ignores its value, so the resource name stays fixed.
            set {
                // A new value was passed to the property
            }
        }
        
        public override bool NewGenerator {
            get {
                return true;
            }
            set {
                // A new value was passed to the property
            }
        }
        
        public override string FullResourceName {
            get {
                // Must equal the namespace-qualified name of the embedded .rpt file, or the layout
                // cannot be found.
                return "Reportes.infFichaPollito.rpt";
            }
            set {
                // A new value was passed to the property
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section1' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section1 {
            get {
                // Sections are read by position; the numbers in the property names do not follow
                // the index order, as with Section16 at index 2.
                return this.ReportDefinition.Sections[0];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section2' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section2 {
            get {
                return this.ReportDefinition.Sections[1];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section16' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section16 {
            get {
                // Section16 is the third section in the layout; inserting a section before it
                // shifts this mapping.
                return this.ReportDefinition.Sections[2];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section6' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section6 {
            get {
                return this.ReportDefinition.Sections[3];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section12' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section12 {
            get {
                return this.ReportDefinition.Sections[4];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section3' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section3 {
            get {
                return this.ReportDefinition.Sections[5];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section13' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section13 {
            get {
                // Section13 is index 6 by position in the layout, not by its name.
                return this.ReportDefinition.Sections[6];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section7' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section7 {
            get {
                return this.ReportDefinition.Sections[7];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section4' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section4 {
            get {
                return this.ReportDefinition.Sections[8];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section5' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section5 {
            get {
                // Index 9 assumes at least ten sections; a shorter layout makes this getter throw.
                return this.ReportDefinition.Sections[9];
            }
        }
    }
    
    /// <summary>
    /// The attribute only supplies a toolbox icon and does nothing at run time.
    /// </summary>
    [global::System.Drawing.ToolboxBitmapAttribute(typeof(global::CrystalDecisions.Shared.ExportOptions), "report.bmp")] // Trick VS into 
                                                                                                                        // badging the Cached report
                                                                                                                        // object
    public class CachedinfFichaPollito : global::System.ComponentModel.Component, global::CrystalDecisions.ReportSource.ICachedReport {
        
        public CachedinfFichaPollito() {
        }
        
        public virtual bool IsCacheable {
            get {
                // Always cacheable; the setter ignores any assigned value.
                return true;
            }
            set {
            }
        }
        
        public virtual bool ShareDBLogonInfo {
            get {
                // Always false, so logon information is never shared across cached instances.
                return false;
            }
            set {
            }
        }
        
        public virtual global::System.TimeSpan CacheTimeOut {
            get {
                // The timeout stays at the library default because the setter discards
                // assignments.
                return global::CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
            }
        }
        
        public virtual global::CrystalDecisions.CrystalReports.Engine.ReportDocument CreateReport() {
			infFichaPollito rpt = new infFichaPollito();
			// Passing on Site places the new report in the same container as this wrapper.
			rpt.Site = this.Site;
            return rpt;
        }
        
        public virtual string GetCustomizedCacheKey(global::CrystalDecisions.Shared.RequestContext request) {
            // A null key adds nothing from the request, so the library builds the cache key on its
            // own.
            string key = null;
            return key;
        }
    }
}

#pragma warning restore 1591
