namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;

	public class infCobroTarjetaSucursal : ReportClass
	{
		public infCobroTarjetaSucursal()
		{
		}

		public override string ResourceName
		{
			get
			{
				return "infCobroTarjetaSucursal.rpt";
			}
			set
			{
			}
		}

		public override bool NewGenerator
		{
			get
			{
				return true;
			}
			set
			{
			}
		}

		public override string FullResourceName
		{
			get
			{
				return "Reportes.infCobroTarjetaSucursal.rpt";
			}
			set
			{
			}
		}
	}
}
