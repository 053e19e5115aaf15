/*
 * Makes the infMovimientoExpedicionPrueba report available through the Crystal Reports
 * cached-report interface. Caching is always on and logon sharing always off, and the timeout is
 * the library default. The setters are empty, so assigned values are lost. The cache calls
 * CreateReport to get each fresh report object.
 */
namespace Reportes {
    using System.Drawing.Design;
    using System;
    using System.Windows.Forms;
    using System.ComponentModel;
    using CrystalDecisions.Shared;
    using CrystalDecisions.ReportSource;
    using CrystalDecisions.CrystalReports.Engine;

    
    
    /// <summary>
    /// Summary description for CachedinfMovimientoExpedicionPrueba.
    /// </summary>
    [System.Drawing.ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedinfMovimientoExpedicionPrueba : System.ComponentModel.Component, ICachedReport {
        public CachedinfMovimientoExpedicionPrueba() {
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
        /// Creates a new infMovimientoExpedicionPrueba for each call and gives it this component's
        /// Site, so the report and its factory share one container.
        /// </summary>
        public virtual ReportDocument CreateReport() {
            infMovimientoExpedicionPrueba rpt = new infMovimientoExpedicionPrueba();
            rpt.Site = this.Site;
            return rpt;
        }
        
        /// <summary>
        /// The request is not inspected, and every call returns null.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request) {
            string key = null;
            return key;
        }
    }
}
