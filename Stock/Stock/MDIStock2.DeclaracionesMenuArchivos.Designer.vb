Namespace Stock
    Partial Class MDIStock2
        Inherits MetroFramework.Forms.MetroForm

        Friend WithEvents SucursalToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents EstadoDelProductoToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents UnidadDeMedidaToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents DescuentoToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents IVAToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents GruposToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents PRODUCTO1ToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents PRODUCTO2ToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents PRODUCTO3ToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents CategoríaToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents SubCategoríaToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents MarcaToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents PRODUCTO4ToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents PRODUCTO5ToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents TipoDeComprobanteToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents TipoDeClienteToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents ConceptoDeAjusteToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents CondiciónDeVentaToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents DatosCtaBancariaClientesToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents DescuentoProductoPorClienteToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents CuentaProductoSucursalToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents GastoDeCompraToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents GastoContableToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents MonedaToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents CotizaciónDeMonedasToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents RutasToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents RepartidoresToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents TipoDeTransporteToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents VehículosToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents EstadoRepartoToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents RubroDeClienteToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents TiposDeNotificacionesToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents VentaMayoristaToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents ShowRoomToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents VentasCuotasToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents PedidosNorvodorMovilToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents ConsultaProductosToolStripMenuItem As ToolStripMenuItem
        Friend WithEvents ConsultaPreciosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    End Class
End Namespace
