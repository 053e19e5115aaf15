namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;
	using CrystalDecisions.ReportSource;
	using CrystalDecisions.Shared;
	using System;
	using System.ComponentModel;
	using System.Drawing;

	/// <summary>
	/// Cacheable wrapper for InfListaprecio0; its settings are fixed because every setter does
	/// nothing.
	/// </summary>
	[ToolboxBitmap(typeof(ExportOptions), "report.bmp")]
	public class CachedInfListaprecio0 : Component, ICachedReport
	{
		public CachedInfListaprecio0()
		{
		}

		// Note: For the CachedInfListaprecio0 object to appear on the toolbox correctly, a reference to the CrystalDecisions.CrystalReports.Engine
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

		/// <summary>
		/// The timeout always comes from the library default, whatever a caller assigns.
		/// </summary>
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
		/// Creates a new report instance per call and hands over this component's Site.
		/// </summary>
		public virtual ReportDocument CreateReport()
		{
			InfListaprecio0 infListaprecio = new InfListaprecio0();
			((ReportDocument)infListaprecio).Site = Site;
			return (ReportDocument)infListaprecio;
		}

		/// <summary>
		/// A null key means the request adds nothing to the cache key.
		/// </summary>
		public virtual string GetCustomizedCacheKey(RequestContext request)
		{
			string value = null;
			return value;
		}
	}
}
