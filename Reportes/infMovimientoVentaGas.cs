/*
 * Strongly typed Crystal Reports class for the embedded infMovimientoVentaGas.rpt layout.
 * ResourceName tells ReportClass which embedded report to load. The Section properties return
 * sections of the loaded ReportDefinition by position, so the layout must have at least eight
 * sections. Property names do not follow section order.
 */
namespace Reportes
{
    using CrystalDecisions.CrystalReports.Engine;
    using CrystalDecisions.Shared;
    using System.ComponentModel;

    public class infMovimientoVentaGas : ReportClass
    {
        /// <summary>
        /// The getter always returns the same resource name, and the setter is empty, so assigning
        /// a different name has no effect.
        /// </summary>
        public override string ResourceName
        {
            get
            {
                return "infMovimientoVentaGas.rpt";
            }
            set
            {
            }
        }

        /// <summary>
        /// Browsable(false) hides this property from the property grid, and Hidden keeps the
        /// designer from serializing it into generated code.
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
        /// Despite its name, this property returns the third section (index 2), not a twelfth one.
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
        /// Returns index 3, the fourth section in the layout.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section6
        {
            get
            {
                return base.ReportDefinition.Sections[3];
            }
        }

        /// <summary>
        /// Returns index 4, so it sits after Section6 in layout order.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section3
        {
            get
            {
                return base.ReportDefinition.Sections[4];
            }
        }

        /// <summary>
        /// Returns index 5, the sixth section.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section7
        {
            get
            {
                return base.ReportDefinition.Sections[5];
            }
        }

        /// <summary>
        /// Returns index 6, the seventh section.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section4
        {
            get
            {
                return base.ReportDefinition.Sections[6];
            }
        }

        /// <summary>
        /// Returns index 7, the last position used, so the layout needs at least eight sections for
        /// this getter to resolve.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Section Section5
        {
            get
            {
                return base.ReportDefinition.Sections[7];
            }
        }
    }
}
