/*
 * Strongly typed Crystal Reports class for the embedded infRangoReimpresion.rpt layout.
 * ResourceName tells ReportClass which embedded report to load. Six Section properties return
 * ReportDefinition sections by position, indices 0 to 5. Their names do not follow that order.
 */
namespace Reportes
{
    using CrystalDecisions.CrystalReports.Engine;
    using CrystalDecisions.Shared;
    using System.ComponentModel;

    public class infRangoReimpresion : ReportClass
    {
        /// <summary>
        /// The getter always returns the fixed name, and the empty setter ignores assignments.
        /// </summary>
        public override string ResourceName
        {
            get
            {
                return "infRangoReimpresion.rpt";
            }
            set
            {
            }
        }

        /// <summary>
        /// Browsable(false) hides this property from the property grid, and Hidden keeps the
        /// designer from serializing it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section1
        {
            get
            {
                return base.ReportDefinition.Sections[0];
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section2
        {
            get
            {
                return base.ReportDefinition.Sections[1];
            }
        }

        /// <summary>
        /// Despite its name, this property returns the third section (index 2).
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section12
        {
            get
            {
                return base.ReportDefinition.Sections[2];
            }
        }

        /// <summary>
        /// Returns index 3, the fourth section, which comes after Section12.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section3
        {
            get
            {
                return base.ReportDefinition.Sections[3];
            }
        }

        /// <summary>
        /// Returns index 4, the fifth section.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section4
        {
            get
            {
                return base.ReportDefinition.Sections[4];
            }
        }

        /// <summary>
        /// Returns index 5, so the layout must have at least six sections for this getter to
        /// resolve.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section5
        {
            get
            {
                return base.ReportDefinition.Sections[5];
            }
        }
    }
}
