/*
 * Binds one Crystal Reports layout to code as a ReportClass subclass plus an ICachedReport
 * component. The report class names the embedded .rpt resource and maps its eight sections to
 * properties by fixed position in ReportDefinition.Sections. The component returns constant
 * caching settings and builds a new report, carrying its own Site, each time CreateReport is
 * called.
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
    public class infComprasRealizadas : ReportClass {
        
        public infComprasRealizadas() {
        }
        
        /// <summary>
        /// The returned name must match the embedded .rpt file; the setter ignores any value, so
        /// this literal always stands.
        /// </summary>
        public override string ResourceName {
            get {
                return "infComprasRealizadas.rpt";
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
                // Positions follow the section order stored in the layout: Section1 is index 0,
                // and moving sections in the .rpt changes what each property returns.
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
        public CrystalDecisions.CrystalReports.Engine.Section Section9 {
            get {
                // Section9 is the fourth section, index 3; the numbers in the names do not give
                // the position.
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
        public CrystalDecisions.CrystalReports.Engine.Section Section12 {
            get {
                // Section12 is index 5, after Section3 at index 4.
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
                // The last of eight sections, index 7.
                return base.ReportDefinition.Sections[7];
            }
        }
    }
    
    [ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedinfComprasRealizadas : System.ComponentModel.Component, ICachedReport {
        
        public CachedinfComprasRealizadas() {
        }
        
        /// <summary>
        /// Fixed at true; the empty setter keeps callers from turning caching off.
        /// </summary>
        public virtual bool IsCacheable {
            get {
                return true;
            }
            set {
            }
        }
        
        /// <summary>
        /// Fixed at false, so cached copies do not share logon details.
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
        /// Each call makes a new infComprasRealizadas and gives it this component's Site, so the
        /// report sits in the same container.
        /// </summary>
        public virtual ReportDocument CreateReport() {
            infComprasRealizadas rpt = new infComprasRealizadas();
            rpt.Site = this.Site;
            return rpt;
        }
        
        /// <summary>
        /// No request-specific key: null is returned and the request is not read.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request) {
            string key = null;
            return key;
        }
    }
}
