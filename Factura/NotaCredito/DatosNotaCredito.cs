namespace NotaCredito
{
    /// <summary>
    /// Reason and origin codes of a credit note: the block of EsquemasFacturacionElectronica.NotaCredito
    /// under the name that this namespace's note and DevolucionDE use.
    /// </summary>
    public class DatosNotaCredito : EsquemasFacturacionElectronica.NotaCredito.DatosNotaCredito
    {
    }
}
