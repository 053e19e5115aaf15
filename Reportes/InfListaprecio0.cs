/*
 * Strongly typed Crystal Reports document for one report layout. The ReportClass base loads the
 * layout from the embedded resource named by ResourceName and FullResourceName, and each Section
 * property returns one section of that layout by position. CachedInfListaprecio0 creates instances
 * and gives each one its own Site.
 */
namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;
	using System.ComponentModel;

	public class InfListaprecio0 : ReportClass
	{
		public InfListaprecio0()
		{
		}

		public override string ResourceName
		{
			get
			{
				return "InfListaprecio0.rpt";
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

		/// <summary>
		/// The namespace-qualified form of ResourceName. Renaming the namespace or the .rpt file
		/// means changing both strings together, because assigned values are discarded.
		/// </summary>
		public override string FullResourceName
		{
			get
			{
				return "Reportes.InfListaprecio0.rpt";
			}
			set
			{
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section1
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[0];
			}
		}

		/// <summary>
		/// Names do not follow position: Section18 returns index 1. Reordering sections in the .rpt
		/// shifts what each property returns, with no compile error.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section18
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[1];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section3
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[2];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section4
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[3];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section5
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[4];
			}
		}
	}
}
