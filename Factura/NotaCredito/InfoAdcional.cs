/*
 * Holds three optional strings, voluptate__, tempore3 and auted9, with no logic.
 */
namespace NotaCredito
{
    public class InfoAdcional
    {
        public string voluptate__ { get; set; }
        public string tempore3 { get; set; }
        public string auted9 { get; set; }

       
    }

}
