/*
 * Strongly typed Crystal Reports class for the embedded infNCIVA.rpt layout. ResourceName names
 * the embedded report that ReportClass loads. The five Section properties return ReportDefinition
 * sections by position, indices 0 to 4, in the same order as their names.
 */
namespace Reportes
{
    using CrystalDecisions.CrystalReports.Engine;
    using CrystalDecisions.Shared;
    using System.ComponentModel;

    public class infNCIVA : ReportClass
    {
        /// <summary>
        /// The getter always returns this fixed name, and the empty setter means assignments are
        /// ignored.
        /// </summary>
        public override string ResourceName
        {
            get
            {
                return "infNCIVA.rpt";
            }
            set
            {
            }
        }

        /// <summary>
        /// Browsable(false) keeps this property out of the property grid, and Hidden stops the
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

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section3
        {
            get
            {
                return base.ReportDefinition.Sections[2];
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section4
        {
            get
            {
                return base.ReportDefinition.Sections[3];
            }
        }

        /// <summary>
        /// Returns index 4, so the layout must contain at least five sections for this getter to
        /// resolve.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section5
        {
            get
            {
                return base.ReportDefinition.Sections[4];
            }
        }
    }
}
