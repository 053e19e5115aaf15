namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;
	using CrystalDecisions.ReportSource;
	using CrystalDecisions.Shared;
	using System;
	using System.ComponentModel;
	using System.Drawing;

	/// <summary>
	/// Wraps the infListaporGenero report so a report viewer can cache it; every setter here is
	/// empty, so the values below are fixed and cannot be changed by callers.
	/// </summary>
	[ToolboxBitmap(typeof(ExportOptions), "report.bmp")]
	public class CachedinfListaporGenero : Component, ICachedReport
	{
		public CachedinfListaporGenero()
		{
		}

		// Note: For the CachedinfListaporGenero object to appear on the toolbox correctly, a reference to the CrystalDecisions.CrystalReports.Engine
		// assembly should be added to your project and the ToolboxBitmapAttribute should be associated with the CrystalDecisions.Shared.ExportOptions
		// class which is defined in the CrystalDecisions.Shared assembly.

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

		/// <summary>
		/// Each call builds a new report and gives it this component's Site, so the report shares
		/// the container it was placed in.
		/// </summary>
		public virtual ReportDocument CreateReport()
		{
			infListaporGenero infListaporGenero = new infListaporGenero();
			((ReportDocument)infListaporGenero).Site = Site;
			return (ReportDocument)infListaporGenero;
		}

		/// <summary>
		/// Returning null adds no per-request part to the cache key.
		/// </summary>
		public virtual string GetCustomizedCacheKey(RequestContext request)
		{
			string value = null;
			return value;
		}
	}
}
