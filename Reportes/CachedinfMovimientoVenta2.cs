/*
 * Makes the infMovimientoVenta2 report available through the Crystal Reports cached-report
 * interface. The caching flag is always true and the logon-sharing flag always false, and the
 * timeout is the library default constant. Each setter drops its value. CreateReport is the
 * factory the cache calls for new instances.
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
    /// Summary description for CachedinfMovimientoVenta2.
    /// </summary>
    [System.Drawing.ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedinfMovimientoVenta2 : System.ComponentModel.Component, ICachedReport {
        public CachedinfMovimientoVenta2() {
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
        /// Returns a new infMovimientoVenta2 on each call, carrying this component's Site so the
        /// report lives in the same container.
        /// </summary>
        public virtual ReportDocument CreateReport() {
            infMovimientoVenta2 rpt = new infMovimientoVenta2();
            rpt.Site = this.Site;
            return rpt;
        }
        
        /// <summary>
        /// The request is not read, and every call returns null.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request) {
            string key = null;
            return key;
        }
    }
}
