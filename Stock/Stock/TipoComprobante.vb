Namespace Stock
''' <summary>
''' The types of voucher (Archivos > Tablas > Tipo de Comprobante), on SentComprobante.Comprobante:
''' where each type is used (the flags of the list, in the order of the columns below), its
''' account of the chart (typed by number, '*' searches) and the document type of the tax
''' authority (COMPROBANTESET) it stands for in the electronic documents.
''' </summary>
Partial Public Class TipoComprobante

    Private ReadOnly datosComprobante As New SentComprobante.Comprobante
    Private ReadOnly columnas() As String = {"COMPRAS", "VENTAS", "COBROS", "PAGOS", "INVENTARIO", "CONVENTAS", "CONCOMPRAS", "NCREDITO",
                                             "NDEBITO", "OTROS", "FISCAL", "ELECTRONICO", "REMISION", "PRESUPUESTOS", "MODALIDADPAGO", "TXT"}

    Public Sub New()
        InitializeComponent()
        busqueda = {"TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante"}
        Vincular(TextBox3, Label5, "PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta Contable")
    End Sub

    Protected Overrides Function Codigos() As DataTable
        Return datosComprobante.DsRecorrerCodigo(EmpCodigo).Tables(0)
    End Function

    Protected Overrides Function Descripcion(ByVal cod As Long) As DataTable
        Return datosComprobante.DsRecorrerDescripcion(cod, EmpCodigo).Tables(0)
    End Function

    Protected Overrides Sub Mostrar(ByVal fila As DataRow)
        MyBase.Mostrar(fila)
        For i As Integer = 0 To columnas.Length - 1
            CheckedListBox1.SetItemChecked(i, Val(fila(columnas(i)).ToString) = 1)
        Next
        TextBox3.Tag = fila("CODPLANCUENTA")
        TextBox3.Text = fila("NUMPLANCUENTA").ToString
        Label5.Text = fila("DESPLANCUENTA").ToString
        TextBox4.Text = fila("CODCOMPROBANTESET").ToString
        Label6.Text = fila("COMPROBANTESET").ToString
    End Sub

    Protected Overrides Sub Limpiar()
        MyBase.Limpiar()
        For i As Integer = 0 To columnas.Length - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label5.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
    End Sub

    ''' <summary>"1" for a flag that is checked, "0" for one that is not.</summary>
    Private Function Marca(ByVal columna As String) As String
        Return If(CheckedListBox1.GetItemChecked(Array.IndexOf(columnas, columna)), "1", "0")
    End Function

    Protected Overrides Function Insertar() As Boolean
        Return datosComprobante.Insertar(UsuCodigo, EmpCodigo, TextBox1.Text.Trim, TextBox2.Text.Trim, Marca("COMPRAS"), Marca("VENTAS"), Marca("COBROS"),
                                         Marca("PAGOS"), Marca("INVENTARIO"), Marca("CONVENTAS"), Marca("CONCOMPRAS"), Marca("NCREDITO"), Marca("NDEBITO"),
                                         Marca("OTROS"), Marca("FISCAL"), CStr(Val(TextBox3.Tag)), CStr(Val(TextBox4.Text)), Val(Marca("TXT")),
                                         Marca("ELECTRONICO"), Val(Marca("MODALIDADPAGO")), Marca("REMISION"), Marca("PRESUPUESTOS") = "1") <> 0
    End Function

    Protected Overrides Function Modificar() As Boolean
        Return datosComprobante.Modificar(codigo, UsuCodigo, TextBox2.Text.Trim, Marca("COMPRAS"), Marca("VENTAS"), Marca("COBROS"),
                                          Marca("PAGOS"), Marca("INVENTARIO"), Marca("CONVENTAS"), Marca("CONCOMPRAS"), Marca("NCREDITO"), Marca("NDEBITO"),
                                          Marca("OTROS"), Marca("FISCAL"), CStr(Val(TextBox3.Tag)), CStr(Val(TextBox4.Text)), Val(Marca("TXT")),
                                          Marca("ELECTRONICO"), Val(Marca("MODALIDADPAGO")), Marca("REMISION"), Marca("PRESUPUESTOS") = "1")
    End Function

    Protected Overrides Function Eliminar() As Boolean
        Return datosComprobante.Eliminar(CStr(codigo))
    End Function

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.Validated
        Label6.Text = If(Val(TextBox4.Text) = 0, "", funcion.Descripcion_Tabla("DESCOMPROBANTE", "COMPROBANTESET", "CODCOMPROBANTESET", CStr(Val(TextBox4.Text)), EmpCodigo))
    End Sub
End Class
End Namespace
