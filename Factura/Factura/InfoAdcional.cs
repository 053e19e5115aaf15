/*
 * Holds one optional string member, sit_3f_, with no logic.
 */
namespace Factura
{
    public class InfoAdcional
    {
        public string sit_3f_ { get; set; }
    }

}
