/*
 * Defines the root shape of a credit note, with datosNotaCredito where Factura has datosFactura.
 * Every section is a reference that stays null until set, so nested reads need checks at each
 * level. Root stores an instance in its object-typed notaCredito property, so reading it back
 * needs a cast.
 */
namespace NotaCredito
{
    public class NotaCredito
    {
        public CamposTotales camposTotales { get; set; }
        public DatosGeneralesOperacion datosGeneralesOperacion { get; set; }
        public DatosMonedaFactura datosMonedaFactura { get; set; }
        public DatosNotaCredito datosNotaCredito { get; set; }
        public DatosReceptor datosReceptor { get; set; }
        public DatosTimbrado datosTimbrado { get; set; }
        public ItemsOperacion itemsOperacion { get; set; }
        public DatosComplemetariosGeneral datosComplemetariosGeneral { get; set; }
        public DocumentosAsociados documentosAsociados { get; set; }
        public ResponsableGeneracionDE responsableGeneracionDE { get; set; }
        public int? codigoActividadEconomica { get; set; }     
    }
}
