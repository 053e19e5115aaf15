/*
 * Wraps one NotaRemision object, set by the constructor and replaceable later through the
 * unchecked notaRemision property.
 */
namespace EsquemasFacturacionElectronica 
{
    public class NotaRemisionElectronica
    {
        NotaRemision _notaRemision;

        public NotaRemisionElectronica(NotaRemision notaRemision)
        {
            this.notaRemision = notaRemision;
        }

        public NotaRemision notaRemision { get => _notaRemision; set => _notaRemision = value; }
    }
}
