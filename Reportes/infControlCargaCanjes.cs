/*
 * Binds one Crystal Reports layout to code through a ReportClass subclass and an ICachedReport
 * component. The report class names the embedded .rpt resource and exposes fifteen sections, each
 * read from a fixed index of ReportDefinition.Sections. The names run in a different order from
 * the indexes, so the index is the only reliable guide to which section a property returns. The
 * component reports constant caching settings and builds a new report, carrying its Site, on each
 * CreateReport call.
 */
namespace Reportes {
    using System;
    using CrystalDecisions.CrystalReports.Engine;
    using CrystalDecisions.ReportSource;
    using CrystalDecisions.Shared;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    
    
    // Definición de la clase 'ReportClass', que contiene el informe.  Este
    // documento de informe se genera usando el diseñador de informes.
    
    // Documento de informe.  En este tipo se definen inicialmente todas las secciones
    // de la propiedad Database, visibles en el tiempo de diseño, y las propiedades
    // de los objetos del informe.
    public class infControlCargaCanjes : ReportClass {
        
        public infControlCargaCanjes() {
        }
        
        /// <summary>
        /// Must match the embedded .rpt name; the empty setter keeps this literal regardless of
        /// what is assigned.
        /// </summary>
        public override string ResourceName {
            get {
                return "infControlCargaCanjes.rpt";
            }
            set {
                // No se hace nada en este control.  No se debe establecer nunca. 
            }
        }
        
        // Definiciones de las secciones de este informe.
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section10 {
            get {
                // Section10, not Section1, is index 0 and so the layout's first section. Indexes
                // follow the order stored in the .rpt file.
                return base.ReportDefinition.Sections[0];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section2 {
            get {
                return base.ReportDefinition.Sections[1];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section6 {
            get {
                return base.ReportDefinition.Sections[2];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section11 {
            get {
                // Section11 and Section12 sit at indexes 3 and 4, between Section6 and Section8.
                return base.ReportDefinition.Sections[3];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section12 {
            get {
                return base.ReportDefinition.Sections[4];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section8 {
            get {
                return base.ReportDefinition.Sections[5];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section1 {
            get {
                // Section1 is only the seventh section here, at index 6.
                return base.ReportDefinition.Sections[6];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section3 {
            get {
                return base.ReportDefinition.Sections[7];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section15 {
            get {
                // Section15 is index 8, between Section3 and Section9, even though its name
                // carries the highest number.
                return base.ReportDefinition.Sections[8];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section9 {
            get {
                return base.ReportDefinition.Sections[9];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section13 {
            get {
                return base.ReportDefinition.Sections[10];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section14 {
            get {
                return base.ReportDefinition.Sections[11];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section7 {
            get {
                return base.ReportDefinition.Sections[12];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section4 {
            get {
                return base.ReportDefinition.Sections[13];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section5 {
            get {
                // Index 14 is the last of fifteen, so the layout must hold at least fifteen
                // sections or this getter has no section to return.
                return base.ReportDefinition.Sections[14];
            }
        }
    }
    
    [ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedinfControlCargaCanjes : System.ComponentModel.Component, ICachedReport {
        
        public CachedinfControlCargaCanjes() {
        }
        
        /// <summary>
        /// Always true; the setter discards values, so caching cannot be disabled through this
        /// component.
        /// </summary>
        public virtual bool IsCacheable {
            get {
                return true;
            }
            set {
            }
        }
        
        /// <summary>
        /// Always false: cached copies do not share database logon details.
        /// </summary>
        public virtual bool ShareDBLogonInfo {
            get {
                return false;
            }
            set {
            }
        }
        
        /// <summary>
        /// Fixed to the library's default timeout; assignments are ignored.
        /// </summary>
        public virtual System.TimeSpan CacheTimeOut {
            get {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
            }
        }
        
        /// <summary>
        /// Makes a new infControlCargaCanjes for each caller and copies Site so the report joins
        /// this component's container.
        /// </summary>
        public virtual ReportDocument CreateReport() {
            infControlCargaCanjes rpt = new infControlCargaCanjes();
            rpt.Site = this.Site;
            return rpt;
        }
        
        /// <summary>
        /// Returns null for every request, so the cache gets no custom key and the request argument
        /// goes unused.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request) {
            string key = null;
            return key;
        }
    }
}
