/*
 * Strongly typed Crystal Reports document for an eighteen-section layout embedded as a resource.
 * ReportClass uses the two resource-name overrides to load it. The Section properties map fixed
 * names to ReportDefinition.Sections positions 0 through 17. Its name sequence is the same as
 * infListaporGenero2's with Section13 left out, so from that point on each shared name sits one
 * index lower here.
 */
namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;
	using System.ComponentModel;

	public class infRangoDinapi : ReportClass
	{
		public infRangoDinapi()
		{
		}

		/// <summary>
		/// Unqualified file name of the embedded layout. The getter returns a constant and writes
		/// are ignored.
		/// </summary>
		public override string ResourceName
		{
			get
			{
				return "infRangoDinapi.rpt";
			}
			set
			{
			}
		}

		/// <summary>
		/// The getter returns true, and the empty setter discards any value written to it.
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
		/// Namespace-qualified resource name, made of the namespace prefix plus ResourceName. Keep
		/// it identical to that pair if either the namespace or the file name changes.
		/// </summary>
		public override string FullResourceName
		{
			get
			{
				return "Reportes.infRangoDinapi.rpt";
			}
			set
			{
			}
		}

		/// <summary>
		/// Kept out of the property grid and out of designer-generated code. The section is fetched
		/// from ReportDefinition on every read rather than cached in a field.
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

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section12
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[2];
			}
		}

		/// <summary>
		/// Example of the offset against infListaporGenero2: there Section6 is index 4, here it is
		/// index 3, because this layout has no Section13 between them.
		/// </summary>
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
		public Section Section8
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[4];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section10
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[5];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section15
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[6];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section17
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[7];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section19
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[8];
			}
		}

		/// <summary>
		/// Section3 is at index 9 here but at index 10 in infListaporGenero2. Code shared between
		/// the two reports must read sections through the properties, not through raw indices.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section3
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[9];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section20
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[10];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section18
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[11];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section16
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[12];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section11
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[13];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section9
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[14];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section7
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[15];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section4
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[16];
			}
		}

		/// <summary>
		/// The highest position read is 17, so the embedded layout must provide at least eighteen
		/// sections for all of these properties to return the intended sections.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section5
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[17];
			}
		}
	}
}
