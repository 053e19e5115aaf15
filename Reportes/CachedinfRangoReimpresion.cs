/*
 * Cache wrapper for the infRangoReimpresion report. CreateReport builds a new instance that shares
 * this component's Site. The properties always declare the report cacheable, with the default
 * timeout and without shared database logon information; their setters discard assignments.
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
    public class CachedinfRangoReimpresion : Component, ICachedReport
    {
        /// <summary>
        /// Builds a new report object on each call and hands it this component's Site, keeping both
        /// in one container context.
        /// </summary>
        public virtual ReportDocument CreateReport()
        {
            infRangoReimpresion reimpresion = new infRangoReimpresion();
            reimpresion.Site = base.Site;
            return reimpresion;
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
