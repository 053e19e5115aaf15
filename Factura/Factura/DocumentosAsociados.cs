/*
 * Keeps three separate lists of referenced documents; a null list throws NullReferenceException if
 * enumerated without a check.
 */
using System.Collections.Generic;

namespace Factura
{
    public class DocumentosAsociados
    {
        public List<Electronico> electronicos { get; set; }
        public List<Impreso> impresos { get; set; }
        public List<Constancia> constancias { get; set; }
    }
}
