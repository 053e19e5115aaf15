/*
 * Strongly typed Crystal Reports document whose layout comes from an embedded .rpt resource. The
 * inherited ReportClass machinery uses ResourceName and FullResourceName to locate that layout.
 * The twenty Section properties each return ReportDefinition.Sections at a fixed position, 0
 * through 19. CachedinfListaporGenero2 creates this class on demand and assigns its own Site to
 * the new object before returning it as a ReportDocument. Both resource strings and every index
 * are hard-coded, so they must stay in step with the .rpt file.
 */
namespace Reportes
{
	using CrystalDecisions.CrystalReports.Engine;
	using System.ComponentModel;

	public class infListaporGenero2 : ReportClass
	{
		public infListaporGenero2()
		{
		}

		/// <summary>
		/// Unqualified resource file name. The setter body is empty, so assigning a different name
		/// has no effect and the getter keeps returning this constant.
		/// </summary>
		public override string ResourceName
		{
			get
			{
				return "infListaporGenero2.rpt";
			}
			set
			{
			}
		}

		/// <summary>
		/// Returns the constant true. The empty setter discards writes, as it does on the other
		/// overrides here.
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
		/// The namespace prefix plus ResourceName. Changing the namespace or renaming the .rpt file
		/// means updating this string and ResourceName together.
		/// </summary>
		public override string FullResourceName
		{
			get
			{
				return "Reportes.infListaporGenero2.rpt";
			}
			set
			{
			}
		}

		/// <summary>
		/// Hidden from the property grid and excluded from designer serialization. Each get reads
		/// through ReportDefinition, so it reflects the layout loaded at that moment.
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
		/// Property numbers do not match positions: Section12 reads index 2 and Section13 reads
		/// index 3. The numbering is arbitrary, and only the index decides which section is
		/// returned.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section12
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[2];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section13
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[3];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section6
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[4];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section8
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[5];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section10
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[6];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section15
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[7];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section17
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[8];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section19
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[9];
			}
		}

		/// <summary>
		/// Section3 sits at index 10, well after higher-numbered names. Code that assumes numeric
		/// order, such as looping Section1 to Section20, would pick the wrong sections.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section3
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[10];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section20
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[11];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section18
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[12];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section16
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[13];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section11
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[14];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section9
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[15];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section7
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[16];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section14
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[17];
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section4
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[18];
			}
		}

		/// <summary>
		/// Reads the last position, index 19. The layout therefore needs twenty sections; if
		/// sections are removed from the .rpt, this property and those near it no longer point at
		/// the intended sections.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Section Section5
		{
			get
			{
				return ((ReportDocument)this).ReportDefinition.Sections[19];
			}
		}
	}
}
