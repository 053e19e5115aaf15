namespace Factura
{
    /// <summary>
    /// One invoice line. Money values are decimal.
    /// </summary>
    public class Item
    {
        public decimal? cantidadItem { get; set; }
        public string codigoInternoItem { get; set; }
        public string descripcionItem { get; set; }
        public decimal? precioUnitarioItem { get; set; }
        public int? unidadMedida { get; set; }
        public decimal? valorTotalBrutoPorItem { get; set; }
        public decimal? valorTotalVentaItem { get; set; }
        /// <summary>
        /// The customs codes are int, so leading zeros or codes longer than int's range cannot be
        /// stored; the GTIN codes are long, so a 13- or 14-digit barcode fits.
        /// </summary>
        public int? partidaArancelariaItem { get; set; }
        public int? ncmItem { get; set; }
        public int? codigoGeneralDncp { get; set; }
        public int? codigoEspecificoDncp { get; set; }
        public long? codigoProductoGtin { get; set; }
        public long? codigoPaqueteGtin { get; set; }
        public string informacionExtraItem { get; set; }
        /// <summary>
        /// Discount and advance values are stored as given. No line total is recomputed from them.
        /// </summary>
        public decimal? descuentoItem { get; set; }
        public decimal? porcentajeDescuento { get; set; }
        public decimal? descuentoGlobalSobrePrecioItem { get; set; }
        public decimal? anticipoParticularSobrePrecioItem { get; set; }
        public decimal? anticipoGlobalSobrePrecioItem { get; set; }
        public decimal? tipoCambioItem { get; set; }
        public decimal? valorTotalVentaItemGS { get; set; }
        /// <summary>
        /// VAT and tolerance blocks may be null.
        /// </summary>
        public DatosIva datosIva { get; set; }
        public DatosToleranciaMercaderia datosToleranciaMercaderia { get; set; }
    }
}
