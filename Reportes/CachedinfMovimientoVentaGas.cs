/*
 * Wraps the infMovimientoVentaGas report in a component that Crystal Reports report caching can
 * use. CreateReport builds the report object, and the fixed property values declare it cacheable
 * with the default timeout and no shared database logon.
 */
namespace Reportes
{
    using CrystalDecisions.CrystalReports.Engine;
    using CrystalDecisions.ReportSource;
    using CrystalDecisions.Shared;
    using System;
    using System.ComponentModel;
    using System.Drawing;

    [ToolboxBitmap(typeof(ExportOptions), "report.bmp")]
    public class CachedinfMovimientoVentaGas : Component, ICachedReport
    {
        /// <summary>
        /// Each call creates a new report instance. The instance gets this component's Site, so it
        /// sits in the same container context as the wrapper.
        /// </summary>
        public virtual ReportDocument CreateReport()
        {
            infMovimientoVentaGas gas = new infMovimientoVentaGas();
            gas.Site = base.Site;
            return gas;
        }

        /// <summary>
        /// Returns null for every request, so no custom cache key is supplied.
        /// </summary>
        public virtual string GetCustomizedCacheKey(RequestContext request)
        {
            string str = null;
            return str;
        }

        public virtual TimeSpan CacheTimeOut
        {
            get
            {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            // The setter is empty, so assigning a timeout has no effect and the getter keeps
            // returning the constant.
            set
            {
            }
        }

        public virtual bool IsCacheable
        {
            get
            {
                return true;
            }
            set
            {
            }
        }

        public virtual bool ShareDBLogonInfo
        {
            get
            {
                return false;
            }
            set
            {
            }
        }
    }
}
