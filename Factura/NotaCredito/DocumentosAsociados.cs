/*
 * Lists NotaCredito reference types, not the Factura ones, so Factura lists cannot be assigned
 * here.
 */
using System.Collections.Generic;

namespace NotaCredito
{
    public class DocumentosAsociados
    {
        public List<Electronico> electronicos { get; set; }
        public List<Impreso> impresos { get; set; }
        public List<Constancia> constancias { get; set; }
    }
}
