#pragma warning disable 1591

namespace Reportes {
    
    
    /// <summary>
    /// Summary description for InfFeriados.
    /// </summary>
    public class InfFeriados : global::CrystalDecisions.CrystalReports.Engine.ReportClass {
        /// <summary>
        /// Empty constructor; the layout is loaded from the embedded resource named by
        /// FullResourceName, not built here.
        /// </summary>
        public InfFeriados() {
        }
        
        public override string ResourceName {
            get {
                return "InfFeriados.rpt";
            }
            // Setter ignores its value, so the resource name stays fixed whatever a designer or
            // caller assigns.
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
                // Must match the namespace-qualified name of the embedded .rpt file; renaming the
                // file or the namespace without changing this string stops the report from
                // loading.
                return "Reportes.InfFeriados.rpt";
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
                // Sections are read by position in the .rpt layout, so adding, removing or
                // reordering sections in the designer shifts which section each property returns.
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
        /// Gets the value of the 'Section3' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section3 {
            get {
                return this.ReportDefinition.Sections[2];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section4' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section4 {
            get {
                return this.ReportDefinition.Sections[3];
            }
        }
        
        /// <summary>
        /// Gets the value of the 'Section5' report definition section.
        /// </summary>
        [global::System.ComponentModel.Browsable(false),
            global::System.ComponentModel.DesignerSerializationVisibility(global::System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public global::CrystalDecisions.CrystalReports.Engine.Section Section5 {
            get {
                // Index 4 assumes the layout has at least five sections; fewer makes this getter
                // throw.
                return this.ReportDefinition.Sections[4];
            }
        }
    }
    
    /// <summary>
    /// The attribute only supplies a toolbox icon; it has no effect at run time.
    /// </summary>
    [global::System.Drawing.ToolboxBitmapAttribute(typeof(global::CrystalDecisions.Shared.ExportOptions), "report.bmp")] // Trick VS into 
                                                                                                                        // badging the Cached report
                                                                                                                        // object
    public class CachedInfFeriados : global::System.ComponentModel.Component, global::CrystalDecisions.ReportSource.ICachedReport {
        
        public CachedInfFeriados() {
        }
        
        public virtual bool IsCacheable {
            get {
                // Always cacheable; the setter discards assignments, so caching cannot be turned
                // off through this property.
                return true;
            }
            set {
            }
        }
        
        public virtual bool ShareDBLogonInfo {
            get {
                // Always false, so logon information is not shared between cached instances.
                return false;
            }
            set {
            }
        }
        
        public virtual global::System.TimeSpan CacheTimeOut {
            get {
                // The timeout is fixed at the library default; assignments to the setter are
                // ignored.
                return global::CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
            }
        }
        
        public virtual global::CrystalDecisions.CrystalReports.Engine.ReportDocument CreateReport() {
			InfFeriados rpt = new InfFeriados();
			// Passing on the component Site keeps the new report attached to the same design or
			// hosting container as this wrapper.
			rpt.Site = this.Site;
            return rpt;
        }
        
        public virtual string GetCustomizedCacheKey(global::CrystalDecisions.Shared.RequestContext request) {
            // A null key leaves the cache key to the library; nothing from the request is added to
            // it.
            string key = null;
            return key;
        }
    }
}

#pragma warning restore 1591
