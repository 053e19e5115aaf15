Namespace Stock
Partial Public Class ConsultarLote

    ''' <summary>The table of the documents whose batches are consulted: the invoices' unless the screen is opened for another kind.</summary>
    Private ReadOnly datosTabla As EsquemasFacturacionElectronica.DatosTabla = FacturacionElectronica.VentaDE.getDatosTabla()

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The screen for the batches of one kind of document (its table; the document is the sender of that kind).</summary>
    Public Sub New(ByVal datosTabla As EsquemasFacturacionElectronica.DatosTabla, ByVal documento As FacturacionElectronica.IDocumentoElectronico)
        Me.New()
        Me.datosTabla = datosTabla
    End Sub

End Class
End Namespace
