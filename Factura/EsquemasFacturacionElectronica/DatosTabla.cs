/*
 * Describes one kind of document table: its table and column names, the table that receives the
 * XML data, and the SIFEN code for that document type.
 */
namespace EsquemasFacturacionElectronica
{
    public class DatosTabla
    {
        /// <summary>
        /// All five name arguments are strings, so swapping two of them at a call compiles without
        /// error.
        /// </summary>
        public DatosTabla(string _nombreTabla, string _campoCodigo, string _campoNumero, int _codComprobanteSet, string _nombreTablaDE, string _campoFecha)
        {
            campoCodigo = _campoCodigo;
            nombreTabla = _nombreTabla;
            campoNumero = _campoNumero;
            codComprobanteSet = _codComprobanteSet;
            nombreTablaDE = _nombreTablaDE;
            campoFecha = _campoFecha;
        }

        public string nombreTabla { get; set; }
        //ID o CODIGO
        public string campoCodigo { get; set; }
        //NOMBRE O NUMERO
        public string campoNumero { get; set; }
        //TABLADONDEPONERDATOSXML
        public string nombreTablaDE { get; set; }
        //FECHA DE EMISION
        public string campoFecha { get; set; }
        //CODIGO DE SIFEN PARA ESE TIPO DE DOCUMENTO
        public int codComprobanteSet { get; set; }
        /// <summary>
        /// The constructor does not set this flag, so it stays false until it is assigned.
        /// </summary>
        public bool conFactura { get; set; }
    }
}
