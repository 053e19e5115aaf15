namespace NotaCredito
{
    /// <summary>
    /// Envelope that nests the credit note under a single notaCredito member.
    /// </summary>
    public class Root
    {
        /// <summary>
        /// The only constructor takes the note, so there is no parameterless way to create one.
        /// </summary>
        public Root(NotaCredito notaCredito)
        {
            this.notaCredito = notaCredito;
        }
        /// <summary>
        /// The same envelope for the note of EsquemasFacturacionElectronica, which DevolucionDE sends.
        /// </summary>
        public Root(EsquemasFacturacionElectronica.NotaCredito notaCredito)
        {
            this.notaCredito = notaCredito;
        }
        public object notaCredito { get; set; }       
    }
}
