Namespace Stock
Partial Class InventarioNorvodor
    Inherits System.Windows.Forms.Form

    Friend WithEvents CachedimpOrdenPreparacion1 As Stock.CachedimpOrdenPreparacion
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtApertura As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDesdeRubro As System.Windows.Forms.TextBox
    Friend WithEvents txtDesdeFamilia As System.Windows.Forms.TextBox
    Friend WithEvents txtDesdeLinea As System.Windows.Forms.TextBox
    Friend WithEvents DesRubro As System.Windows.Forms.Label
    Friend WithEvents DesFamilia As System.Windows.Forms.Label
    Friend WithEvents DesLinea As System.Windows.Forms.Label
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents CargarGrilla As System.Windows.Forms.Button
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents DesSucursal As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSucursal As System.Windows.Forms.TextBox
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents HasFamilia As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtHastaFamilia As System.Windows.Forms.TextBox
    Friend WithEvents ProdDesde As System.Windows.Forms.Label
    Friend WithEvents ProdHasta As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtProdHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtProdDesde As System.Windows.Forms.TextBox
    Friend WithEvents HasLinea As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtHastaLinea As System.Windows.Forms.TextBox
    Friend WithEvents HasRubro As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtHastaRubro As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtLinea As System.Windows.Forms.TextBox
End Class
End Namespace
