namespace Reportes {
    /// <summary>Represents the cached version of infCobroTarjetaSucursal.</summary>
    [System.Drawing.ToolboxBitmap(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedinfCobroTarjetaSucursal : System.ComponentModel.Component, CrystalDecisions.ReportSource.ICachedReport {
        /// <summary>Indicates whether or not the report can be cached.</summary>
        public virtual bool IsCacheable {
            get {
                return true;
            }
            // Setters ignore assigned values; each property always reports its fixed value.
            set {
                //NOOP
            }
        }
        
        /// <summary>Indicates whether or not the report should be shared for different users.</summary>
        public virtual bool ShareDBLogonInfo {
            get {
                // Always false, so cached copies are not reused across different database logons.
                return false;
            }
            set {
                //NOOP
            }
        }
        
        /// <summary>Gets a value indicating the length of time from when a report is cached until the cache expires.</summary>
        public virtual System.TimeSpan CacheTimeOut {
            get {
                return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
                //NOOP
            }
        }
        
        /// <summary>Retrieves the report.</summary>
        public virtual CrystalDecisions.CrystalReports.Engine.ReportDocument CreateReport() {
            infCobroTarjetaSucursal rptDoc = new infCobroTarjetaSucursal();
            System.ComponentModel.ISite site = this.Site;
            // Attaching the host's site to each new copy lets the report reach the same container
            // services as this component.
            rptDoc.Site = site;
            return rptDoc;
        }
        
        /// <summary>Gets a customized key used to access the report from the cache.</summary>
        public virtual string GetCustomizedCacheKey(CrystalDecisions.Shared.RequestContext request) {
            // Returning null supplies no customized cache key, so the report engine falls back to
            // its own default key for this report rather than one built from the request.
            string key = null;
            return key;
        }
    }
}
