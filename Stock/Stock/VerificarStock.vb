' Shows a product's stock per branch in a grid and lets the user mark one row with MARCA. The
' product code is read from codproductoVentas when the form loads. On accept, the marked row's
' branch code and stock are copied into public fields for the caller, and the form closes.
Namespace Stock
Partial Public Class VerificarStock

    Public codproductoVentas As Long = 0
    Public codsucursalVentas As Long = 0
    Public cantStockAusar As Long = 0
    Public cantStockActualDep As Long = 0

    ''' <summary>
    ''' Taken from Principal.SucCodigo when the form is constructed, not at load time.
    ''' </summary>
    Public codsucActual As Long = Principal.SucCodigo
    Dim objVentas As New SentVentas.VentasPDV
    Private dtproductoNuevaSuc As DataTable

    Private Sub VerificarStock_Load(sender As Object, e As EventArgs) Handles Me.Load
        MakeTable()
        dtproductoNuevaSuc.Rows.Clear()
        ' The table returned here replaces the one MakeTable built, so the grid's columns come
        ' from the query result.
        Me.dtproductoNuevaSuc = Me.objVentas.DtProductoSucursal2(Me.codproductoVentas, Me.codsucActual)
        Me.dgCantStock.DataSource = New DataView(Me.dtproductoNuevaSuc)

    End Sub
    Private Sub MakeTable()

        dtproductoNuevaSuc = New DataTable("dtProductoNuevaSuc")
        dtproductoNuevaSuc.Clear()
        '//codigo
        Dim colCodProducto As New DataColumn("CODPRODUCTO", GetType(String))
        '//codigo de barras
        Dim colCodigoBarra As New DataColumn("CODIGOBARRA", GetType(String))
        '//desproducto
        Dim colDesProducto As New DataColumn("DESPRODUCTO", GetType(String))
        '//cod sucursal
        Dim colCodSucursal As New DataColumn("CODSUCURSAL", GetType(String))
        '//des sucursal
        Dim colDesSucursal As New DataColumn("DESSUCURSAL", GetType(String))
        '//cant
        Dim colCantStock As New DataColumn("CANTSTOCK", GetType(Decimal))
        '//Marca
        Dim colMarca As New DataColumn("MARCA", GetType(Decimal))

        '//agregando columnas 

        dtproductoNuevaSuc.Columns.Add(colCodProducto)
        dtproductoNuevaSuc.Columns.Add(colCodigoBarra)
        dtproductoNuevaSuc.Columns.Add(colDesProducto)
        dtproductoNuevaSuc.Columns.Add(colCodSucursal)
        dtproductoNuevaSuc.Columns.Add(colDesSucursal)
        dtproductoNuevaSuc.Columns.Add(colCantStock)
        dtproductoNuevaSuc.Columns.Add(colMarca)

    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Dim dtConsult As DataTable

        Dim ventas As New VentasPDVnuevo

        Me.dgCantStock.EndEdit()
        ' Commits a pending cell edit so that a just-ticked MARCA value reaches the table before
        ' it is filtered.
        Me.BindingContext(Me.dgCantStock.DataSource).EndCurrentEdit()
        ' Only rows marked with 1 count. If several are marked, row 0 of the filtered view is
        ' used.
        dtproductoNuevaSuc.DefaultView.RowFilter = "MARCA = 1"

        ' With no row marked, the form stays open and the public fields keep their earlier values.
        If (dtproductoNuevaSuc.DefaultView.Count > 0) Then
            dtConsult = dtproductoNuevaSuc.DefaultView.ToTable()
            codsucursalVentas = CLng(dtConsult.Rows(0).Item("CODSUCURSAL"))
            ' CLng rounds a Decimal to the nearest whole number, with halves going to even, so 2.5
            ' becomes 2.
            cantStockActualDep = CLng(dtConsult.Rows(0).Item("CANTSTOCK"))
            Me.Close()

        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

    End Sub

    Private Sub Total()


    End Sub


    Private Sub dgCantStock_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgCantStock.CellMouseUp

    End Sub
End Class
End Namespace
