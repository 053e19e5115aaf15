/*
 * Binds two Crystal Reports layouts to code, each pairing a ReportClass subclass with an
 * ICachedReport component that builds it. The report class gives the engine the name of an
 * embedded .rpt resource. It exposes that layout's eleven sections as typed properties, and each
 * property reads a fixed position in ReportDefinition.Sections. The component answers every
 * caching question with a constant. Its CreateReport hands out a new report object that carries
 * the component's Site. The two pairs differ only in the resource name and in the report type the
 * component creates.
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
    public class InfCargaOrdenReposicionSaldo : ReportClass {
        
        /// <summary>
        /// The constructor adds nothing of its own; what the report holds comes from the layout
        /// named by ResourceName.
        /// </summary>
        public InfCargaOrdenReposicionSaldo() {
        }
        
        /// <summary>
        /// Names the embedded layout that the base ReportClass loads, so this string must match the
        /// name of the .rpt resource that ships with the class; the getter returns the same literal
        /// every time.
        /// </summary>
        public override string ResourceName {
            get {
                return "InfCargaOrdenReposicionSaldo.rpt";
            }
            // Ignoring assignments keeps the resource name tied to the literal above, whatever a
            // caller or the designer tries to set.
            set {
                // No se hace nada en este control.  No se debe establecer nunca. 
            }
        }
        
        // Definiciones de las secciones de este informe.
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section1 {
            get {
                // Sections are found by position, not by name: Section1 is index 0, the first
                // section of the layout. The indexes follow the section order stored in the .rpt
                // file, so reordering, adding or removing sections there changes which section
                // each property returns.
                return base.ReportDefinition.Sections[0];
            }
        }
        
        /// <summary>
        /// Like every section property here, this one is hidden from the property grid and left out
        /// of designer serialization, so the designer neither shows it nor writes code for it.
        /// </summary>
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
                // The number in a property's name says nothing about its position: Section6 reads
                // Sections[2], the third section of the layout. Go by the index when deciding
                // which section a property returns.
                return base.ReportDefinition.Sections[2];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section12 {
            get {
                // Section12 comes fourth, at index 3, ahead of Section8 and Section3.
                return base.ReportDefinition.Sections[3];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section8 {
            get {
                return base.ReportDefinition.Sections[4];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section3 {
            get {
                return base.ReportDefinition.Sections[5];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section9 {
            get {
                return base.ReportDefinition.Sections[6];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section13 {
            get {
                return base.ReportDefinition.Sections[7];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section7 {
            get {
                return base.ReportDefinition.Sections[8];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section4 {
            get {
                return base.ReportDefinition.Sections[9];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section5 {
            get {
                // Index 10 is the last of eleven, so this getter needs a layout with at least
                // eleven sections.
                return base.ReportDefinition.Sections[10];
            }
        }
    }
    
    /// <summary>
    /// The toolbox picture is the report.bmp resource taken from the assembly that holds
    /// CrystalDecisions.Shared.ExportOptions.
    /// </summary>
    [ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedInfCargaOrdenReposicionSaldo : System.ComponentModel.Component, ICachedReport {
        
        /// <summary>
        /// Keeps no state: each member below returns a constant or builds a new object.
        /// </summary>
        public CachedInfCargaOrdenReposicionSaldo() {
        }
        
        /// <summary>
        /// Always true, so a report cache that asks this component may keep rendered copies of the
        /// report; the empty setter means the flag cannot be switched off at run time.
        /// </summary>
        public virtual bool IsCacheable {
            get {
                return true;
            }
            set {
            }
        }
        
        /// <summary>
        /// Always false, so database logon details are not shared between cached copies; assigning
        /// a value has no effect.
        /// </summary>
        public virtual bool ShareDBLogonInfo {
            get {
                return false;
            }
            set {
            }
        }
        
        /// <summary>
        /// The timeout is the library's CachedReportConstants.DEFAULT_TIMEOUT, and the empty setter
        /// stops any instance from changing it.
        /// </summary>
        public virtual System.TimeSpan CacheTimeOut {
            get {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
            }
        }
        
        /// <summary>
        /// Builds a new InfCargaOrdenReposicionSaldo on each call instead of reusing one, so no two
        /// callers ever share a report object.
        /// </summary>
        public virtual ReportDocument CreateReport() {
            InfCargaOrdenReposicionSaldo rpt = new InfCargaOrdenReposicionSaldo();
            // Copying Site places the new report in the same container as this component, which
            // gives it the same hosting services.
            rpt.Site = this.Site;
            return rpt;
        }
        
        /// <summary>
        /// Returns null for every request and never reads the request argument, so no
        /// request-specific cache key is supplied.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request) {
            string key = null;
            return key;
        }
    }
    
    // Definición de la clase 'ReportClass', que contiene el informe.  Este
    // documento de informe se genera usando el diseñador de informes.
    
    // Documento de informe.  En este tipo se definen inicialmente todas las secciones
    // de la propiedad Database, visibles en el tiempo de diseño, y las propiedades
    // de los objetos del informe.
    public class InfCargaOrdenReposicion : ReportClass {
        
        public InfCargaOrdenReposicion() {
        }
        
        /// <summary>
        /// This is the only difference from InfCargaOrdenReposicionSaldo: this class loads
        /// InfCargaOrdenReposicion.rpt, and its section properties below read the same eleven
        /// positions with the same names.
        /// </summary>
        public override string ResourceName {
            get {
                return "InfCargaOrdenReposicion.rpt";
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
                // Here too Section6 is index 2; the two layouts must keep their sections in the
                // same order for the paired names to point at matching sections.
                return base.ReportDefinition.Sections[2];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section12 {
            get {
                return base.ReportDefinition.Sections[3];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section8 {
            get {
                return base.ReportDefinition.Sections[4];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section3 {
            get {
                return base.ReportDefinition.Sections[5];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section9 {
            get {
                return base.ReportDefinition.Sections[6];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section13 {
            get {
                return base.ReportDefinition.Sections[7];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section7 {
            get {
                return base.ReportDefinition.Sections[8];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section4 {
            get {
                return base.ReportDefinition.Sections[9];
            }
        }
        
        [BrowsableAttribute(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CrystalDecisions.CrystalReports.Engine.Section Section5 {
            get {
                // Index 10, so the layout must hold at least eleven sections.
                return base.ReportDefinition.Sections[10];
            }
        }
    }
    
    /// <summary>
    /// Mirrors CachedInfCargaOrdenReposicionSaldo, with the same constant answers, and differs only
    /// in the report type it creates.
    /// </summary>
    [ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedInfCargaOrdenReposicion : System.ComponentModel.Component, ICachedReport {
        
        public CachedInfCargaOrdenReposicion() {
        }
        
        public virtual bool IsCacheable {
            get {
                return true;
            }
            set {
            }
        }
        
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
        /// Each call yields a new InfCargaOrdenReposicion with this component's Site.
        /// </summary>
        public virtual ReportDocument CreateReport() {
            InfCargaOrdenReposicion rpt = new InfCargaOrdenReposicion();
            rpt.Site = this.Site;
            return rpt;
        }
        
        /// <summary>
        /// Null for every request; the request argument is never used.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request) {
            string key = null;
            return key;
        }
    }
}
