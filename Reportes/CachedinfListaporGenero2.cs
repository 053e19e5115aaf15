namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;
	using CrystalDecisions.ReportSource;
	using CrystalDecisions.Shared;
	using System;
	using System.ComponentModel;
	using System.Drawing;

	/// <summary>
	/// Cacheable wrapper for infListaporGenero2; the empty setters keep cacheability, logon sharing
	/// and timeout fixed.
	/// </summary>
	[ToolboxBitmap(typeof(ExportOptions), "report.bmp")]
	public class CachedinfListaporGenero2 : Component, ICachedReport
	{
		public CachedinfListaporGenero2()
		{
		}

		// Note: For the CachedinfListaporGenero2 object to appear on the toolbox correctly, a reference to the CrystalDecisions.CrystalReports.Engine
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

		/// <summary>
		/// False, so database logon information is not shared with other cached reports.
		/// </summary>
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
		/// Builds a fresh report on every call and passes along this component's Site.
		/// </summary>
		public virtual ReportDocument CreateReport()
		{
			infListaporGenero2 infListaporGenero = new infListaporGenero2();
			((ReportDocument)infListaporGenero).Site = Site;
			return (ReportDocument)infListaporGenero;
		}

		/// <summary>
		/// Null means no custom key part is added for the request.
		/// </summary>
		public virtual string GetCustomizedCacheKey(RequestContext request)
		{
			string value = null;
			return value;
		}
	}
}
