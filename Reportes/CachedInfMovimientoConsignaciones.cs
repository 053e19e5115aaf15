namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;
	using CrystalDecisions.ReportSource;
	using CrystalDecisions.Shared;
	using System;
	using System.ComponentModel;
	using System.Drawing;

	/// <summary>
	/// Cacheable wrapper for InfMovimientoConsignaciones; the empty setters mean callers cannot
	/// change caching, logon sharing or the timeout.
	/// </summary>
	[ToolboxBitmap(typeof(ExportOptions), "report.bmp")]
	public class CachedInfMovimientoConsignaciones : Component, ICachedReport
	{
		public CachedInfMovimientoConsignaciones()
		{
		}

		// Note: For the CachedInfMovimientoConsignaciones object to appear on the toolbox correctly, a reference to the CrystalDecisions.CrystalReports.Engine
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
		/// Fixed at false, so this report does not share database logon information.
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
		/// A new report is built on every call and gets this component's Site before it is
		/// returned.
		/// </summary>
		public virtual ReportDocument CreateReport()
		{
			InfMovimientoConsignaciones infMovimientoConsignaciones = new InfMovimientoConsignaciones();
			((ReportDocument)infMovimientoConsignaciones).Site = Site;
			return (ReportDocument)infMovimientoConsignaciones;
		}

		/// <summary>
		/// Null adds no custom part to the cache key, so requests share cached copies under the
		/// default key.
		/// </summary>
		public virtual string GetCustomizedCacheKey(RequestContext request)
		{
			string value = null;
			return value;
		}
	}
}
