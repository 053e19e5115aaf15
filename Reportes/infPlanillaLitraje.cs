/*
 * Strongly typed Crystal Reports class for the embedded infPlanillaLitraje.rpt layout.
 * ResourceName tells ReportClass which embedded report to load. Seven Section properties return
 * ReportDefinition sections by position, indices 0 to 6. Their names do not match that order.
 */
namespace Reportes
{
    using CrystalDecisions.CrystalReports.Engine;
    using CrystalDecisions.Shared;
    using System.ComponentModel;

    public class infPlanillaLitraje : ReportClass
    {
        /// <summary>
        /// The getter always returns the fixed name, and the empty setter ignores assignments.
        /// </summary>
        public override string ResourceName
        {
            get
            {
                return "infPlanillaLitraje.rpt";
            }
            set
            {
            }
        }

        /// <summary>
        /// Browsable(false) hides this property from the property grid, and Hidden keeps the
        /// designer from serializing it.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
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
        public Section Section6
        {
            get
            {
                return base.ReportDefinition.Sections[2];
            }
        }

        /// <summary>
        /// Returns index 3, the fourth section, which comes after Section6.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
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
        public Section Section7
        {
            get
            {
                return base.ReportDefinition.Sections[4];
            }
        }

        /// <summary>
        /// Returns index 5, the sixth section.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section4
        {
            get
            {
                return base.ReportDefinition.Sections[5];
            }
        }

        /// <summary>
        /// Returns index 6, so the layout must have at least seven sections for this getter to
        /// resolve.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section5
        {
            get
            {
                return base.ReportDefinition.Sections[6];
            }
        }
    }
}
