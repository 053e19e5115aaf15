namespace NotaCredito
{
    /// <summary>
    /// One credit note line. Amounts are decimal, so money values are kept without binary rounding.
    /// </summary>
    public class Item
    {
        public decimal? cantidadItem { get; set; }
        public string codigoInternoItem { get; set; }
        public string descripcionItem { get; set; }
        public decimal? precioUnitarioItem { get; set; }
        /// <summary>
        /// The unit of measure is a numeric code, not text.
        /// </summary>
        public int? unidadMedida { get; set; }
        public decimal? valorTotalBrutoPorItem { get; set; }
        public decimal? valorTotalVentaItem { get; set; }
        /// <summary>
        /// The customs and classification codes are int, so codes longer than int's range or with
        /// leading zeros cannot be stored here; the GTIN codes are long, so a 13- or 14-digit
        /// barcode fits.
        /// </summary>
        public int? partidaArancelariaItem { get; set; }
        public int? ncmItem { get; set; }
        public int? codigoGeneralDncp { get; set; }
        public int? codigoEspecificoDncp { get; set; }
        public long? codigoProductoGtin { get; set; }
        public long? codigoPaqueteGtin { get; set; }
        public string informacionExtraItem { get; set; }
        /// <summary>
        /// Discounts and advances are stored as given. No total on this line is recalculated from
        /// them.
        /// </summary>
        public decimal? descuentoItem { get; set; }
        public decimal? porcentajeDescuento { get; set; }
        public decimal? descuentoGlobalSobrePrecioItem { get; set; }
        public decimal? anticipoParticularSobrePrecioItem { get; set; }
        public decimal? anticipoGlobalSobrePrecioItem { get; set; }
        /// <summary>
        /// tipoCambioItem together with valorTotalVentaItemGS carries the line in a second
        /// currency. Nothing here derives one from the other.
        /// </summary>
        public decimal? tipoCambioItem { get; set; }
        public decimal? valorTotalVentaItemGS { get; set; }
        /// <summary>
        /// DatosIva is not declared in this namespace, so it resolves through whatever other type
        /// with that name is in scope.
        /// </summary>
        public DatosIva datosIva { get; set; }
        public DatosToleranciaMercaderia datosToleranciaMercaderia { get; set; }
    }
}
