/*
 * Defines the root shape of an invoice. Each section is a reference that stays null until
 * assigned, so code reading nested members such as itemsOperacion.items must check each level.
 * Within this namespace, Factura names both the namespace and this class.
 */
namespace Factura
{
    public class Factura
    {
        public CamposTotales camposTotales { get; set; }
        public DatosFactura datosFactura { get; set; }
        public DatosGeneralesOperacion datosGeneralesOperacion { get; set; }
        public DatosMonedaFactura datosMonedaFactura { get; set; }
        public DatosReceptor datosReceptor { get; set; }
        public DatosTimbrado datosTimbrado { get; set; }
        public ItemsOperacion itemsOperacion { get; set; }
        public DatosComplemetariosGeneral datosComplemetariosGeneral { get; set; }
        public DocumentosAsociados documentosAsociados { get; set; }
        public ResponsableGeneracionDE responsableGeneracionDE { get; set; }
        public int? codigoActividadEconomica { get; set; }       
    }
}
