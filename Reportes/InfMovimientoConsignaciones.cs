/*
 * Strongly typed Crystal Reports document for a fourteen-section layout. ReportClass reads the
 * embedded report through the resource-name overrides, and ReportDefinition is built from it. Each
 * Section property then returns one entry of ReportDefinition.Sections by fixed index.
 * CachedInfMovimientoConsignaciones constructs this class and copies its Site onto the new
 * instance, so callers usually reach it through that wrapper.
 */
namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;
	using System.ComponentModel;

	public class InfMovimientoConsignaciones : ReportClass
	{
		public InfMovimientoConsignaciones()
		{
		}

		/// <summary>
		/// Short file name of the embedded layout. The getter returns a constant and the empty
		/// setter ignores any assignment, so this cannot be changed at run time.
		/// </summary>
		public override string ResourceName
		{
			get
			{
				return "InfMovimientoConsignaciones.rpt";
			}
			set
			{
			}
		}

		/// <summary>
		/// Fixed at true. An assigned value is dropped by the empty setter.
		/// </summary>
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
		/// Equals the namespace followed by ResourceName. This full string is what must match the
		/// embedded resource, so keep the two properties in step.
		/// </summary>
		public override string FullResourceName
		{
			get
			{
				return "Reportes.InfMovimientoConsignaciones.rpt";
			}
			set
			{
			}
		}

		/// <summary>
		/// These attributes hide the section from the designer's property grid and keep the
		/// designer from serializing it. The value is read live from ReportDefinition on each
		/// access, so there is nothing to store.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section1
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[0];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section2
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[1];
			}
		}

		/// <summary>
		/// The property number is unrelated to the index: Section10 is position 2, and Section6
		/// below is position 3. Find a section by its index, not by its name.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section10
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[2];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section6
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[3];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section11
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[4];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section12
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[5];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section8
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[6];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section3
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[7];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section9
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[8];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section13
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[9];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section14
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[10];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section7
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[11];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section4
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[12];
			}
		}

		/// <summary>
		/// The highest index read is 13, so the embedded layout must keep at least fourteen
		/// sections in this order for every property to resolve correctly.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section5
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[13];
			}
		}
	}
}
