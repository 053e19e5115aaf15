#pragma warning disable 1591

namespace Reportes {
    
    
    /// <summary>
    /// Summary description for infFichaArticuloSinGrupoCliente.
    /// </summary>
    public class infFichaArticuloSinGrupoCliente : global::CrystalDecisions.CrystalReports.Engine.ReportClass {
        
        /// <summary>
        /// Empty constructor; the layout comes from the embedded resource named by
        /// FullResourceName.
        /// </summary>
        public infFichaArticuloSinGrupoCliente() {
        }
        
        public override string ResourceName {
            get {
                return "infFichaArticuloSinGrupoCliente.rpt";
            }
            // Setter ignores its value, so the resource name cannot be changed.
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
                // Must match the namespace-qualified name of the embedded .rpt file; a mismatch
                // stops the report from loading.
                return "Reportes.infFichaArticuloSinGrupoCliente.rpt";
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
                // Properties map to sections by position, not by name: Section16 is index 2 and
                // Section12 is index 4, so their numbers do not follow layout order.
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
                // Section16 is the third section in the layout; reordering sections in the
                // designer changes what this returns.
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
                // Section12 sits at index 4 although its name suggests otherwise; the index, not
                // the name, decides which section is returned.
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
    /// The attribute only sets the toolbox icon and has no effect at run time.
    /// </summary>
    [global::System.Drawing.ToolboxBitmapAttribute(typeof(global::CrystalDecisions.Shared.ExportOptions), "report.bmp")] // Trick VS into 
                                                                                                                        // badging the Cached report
                                                                                                                        // object
    public class CachedinfFichaArticuloSinGrupoCliente : global::System.ComponentModel.Component, global::CrystalDecisions.ReportSource.ICachedReport {
        
        public CachedinfFichaArticuloSinGrupoCliente() {
        }
        
        public virtual bool IsCacheable {
            get {
                // Always cacheable; assignments to the setter are dropped.
                return true;
            }
            set {
            }
        }
        
        public virtual bool ShareDBLogonInfo {
            get {
                // Always false, so cached instances do not share database logon information.
                return false;
            }
            set {
            }
        }
        
        public virtual global::System.TimeSpan CacheTimeOut {
            get {
                // The cache timeout is fixed at the library default and cannot be changed through
                // the setter.
                return global::CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
            }
        }
        
        public virtual global::CrystalDecisions.CrystalReports.Engine.ReportDocument CreateReport() {
			infFichaArticuloSinGrupoCliente rpt = new infFichaArticuloSinGrupoCliente();
			// Copying Site keeps the created report in the same container as this wrapper
			// component.
			rpt.Site = this.Site;
            return rpt;
        }
        
        public virtual string GetCustomizedCacheKey(global::CrystalDecisions.Shared.RequestContext request) {
            // Returning null leaves the cache key to the library, so no part of the request is
            // added to it.
            string key = null;
            return key;
        }
    }
}

#pragma warning restore 1591
