/*
 * Binds one Crystal Reports layout to code through a ReportClass subclass and an ICachedReport
 * component. The report class gives the embedded .rpt resource name and exposes the layout's eight
 * sections as properties that each read a fixed index of ReportDefinition.Sections. The component
 * reports fixed caching settings and, on each CreateReport call, builds a new report that shares
 * its Site.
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
    public class infComparativoVentasTrasnferencias : ReportClass {
        
        public infComparativoVentasTrasnferencias() {
        }
        
        /// <summary>
        /// Must match the name of the embedded .rpt file; the empty setter keeps this literal in
        /// force whatever is assigned.
        /// </summary>
        public override string ResourceName {
            get {
                return "infComparativoVentasTrasnferencias.rpt";
            }
            set {
                // No se hace nada en este control.  No se debe establecer nunca. 
            }
        }
        
        // Definiciones de las secciones de este informe.
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section1 {
            get {
                // Sections are read by position, so Section1 is the layout's first section and the
                // indexes must follow the order stored in the .rpt.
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
        public CrystalDecisions.CrystalReports.Engine.Section Section12 {
            get {
                // The names do not follow the indexes: Section12 is Sections[2] here and sits
                // before Section6 at index 3.
                return base.ReportDefinition.Sections[2];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section6 {
            get {
                return base.ReportDefinition.Sections[3];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section3 {
            get {
                return base.ReportDefinition.Sections[4];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section7 {
            get {
                return base.ReportDefinition.Sections[5];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section4 {
            get {
                return base.ReportDefinition.Sections[6];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section5 {
            get {
                // Index 7 is the last of eight, so the layout needs at least eight sections.
                return base.ReportDefinition.Sections[7];
            }
        }
    }
    
    [ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedinfComparativoVentasTrasnferencias : System.ComponentModel.Component, ICachedReport {
        
        public CachedinfComparativoVentasTrasnferencias() {
        }
        
        /// <summary>
        /// Always true, and assignments are ignored, so caching cannot be switched off per
        /// instance.
        /// </summary>
        public virtual bool IsCacheable {
            get {
                return true;
            }
            set {
            }
        }
        
        /// <summary>
        /// Logon details are never shared between cached copies; the setter does nothing.
        /// </summary>
        public virtual bool ShareDBLogonInfo {
            get {
                return false;
            }
            set {
            }
        }
        
        public virtual System.TimeSpan CacheTimeOut {
            get {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
            }
        }
        
        /// <summary>
        /// Builds a new report on every call and copies Site so that it joins this component's
        /// container.
        /// </summary>
        public virtual ReportDocument CreateReport() {
            infComparativoVentasTrasnferencias rpt = new infComparativoVentasTrasnferencias();
            rpt.Site = this.Site;
            return rpt;
        }
        
        /// <summary>
        /// Gives null for any request without reading it, so no request-specific key is supplied.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request) {
            string key = null;
            return key;
        }
    }
}
