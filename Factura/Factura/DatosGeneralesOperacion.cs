/*
 * Holds general operation data: emission time, tax type, presence and transaction codes with their
 * descriptions, and extra text. Each code sits beside its own description string, and nothing
 * keeps the two consistent when one of them changes.
 */
using System;

namespace Factura
{
    public class DatosGeneralesOperacion
    {
        public DateTime? fechaHoraEmision { get; set; }
        public int? tipoImpuesto { get; set; }
        public int? indicadorPresenciaCodigo { get; set; }
        public string indicadorPresenciaDescripcion { get; set; }
        public int? tipoTransaccionCodigo { get; set; }
        public string tipoTransaccionDescripcion { get; set; }
        public string informacionExtraEmisor { get; set; }
        public string informacionExtraFisco { get; set; }
        public InfoAdcional infoAdcional { get; set; }
        public int? condicionAnticipoCodigo { get; set; }
        public DateTime? fechaFuturaTransaladoMercaderia { get; set; }
    }
}
