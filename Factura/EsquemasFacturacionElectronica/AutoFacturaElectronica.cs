/*
 * Holds one Autofactura object, passed to the constructor and kept in a private field behind a
 * property.
 */
namespace EsquemasFacturacionElectronica
{
    public class AutoFacturaElectronica
    {
        private Autofactura _autofactura;

        public AutoFacturaElectronica(Autofactura autofactura)
        {
            this.autofactura = autofactura;
        }

        /// <summary>
        /// Neither the constructor nor this setter checks for null, so null is stored and returned
        /// as is.
        /// </summary>
        public Autofactura autofactura 
        { 
            get => _autofactura; 
            set => _autofactura = value; 
        }
    }
}
