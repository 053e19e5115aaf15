namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;

	public class infListaporGenero : ReportClass
	{
		public infListaporGenero()
		{
		}

		public override string ResourceName
		{
			get
			{
				return "infListaporGenero.rpt";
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
				return "Reportes.infListaporGenero.rpt";
			}
			set
			{
			}
		}
	}
}
