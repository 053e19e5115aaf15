Namespace Stock
''' <summary>
''' The drivers who deliver the goods (Archivos > Tablas > Repartidores), on SentChoferes.Choferes:
''' each with the number of the identity card and the address. The vehicles and the delivery
''' routes name them.
''' </summary>
Partial Public Class formChoferes

    Private ReadOnly datosChoferes As New SentChoferes.Choferes

    Public Sub New()
        InitializeComponent()
        busqueda = {"CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Repartidor"}
    End Sub

    Protected Overrides Function Codigos() As DataTable
        Return datosChoferes.DsRecorrerCodigo(EmpCodigo)
    End Function

    Protected Overrides Function Descripcion(ByVal cod As Long) As DataTable
        Return datosChoferes.DsRecorrerDescripcion(cod)
    End Function

    Protected Overrides Sub Mostrar(ByVal fila As DataRow)
        MyBase.Mostrar(fila)
        TextBox3.Text = fila("NUMCEDULA").ToString.Trim
        TextBox4.Text = fila("DIRECCION").ToString.Trim
    End Sub

    Protected Overrides Sub Limpiar()
        MyBase.Limpiar()
        TextBox3.Text = ""
        TextBox4.Text = ""
    End Sub

    Protected Overrides Function Insertar() As Boolean
        Return datosChoferes.Insertar(TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim, UsuCodigo, EmpCodigo, TextBox4.Text.Trim)
    End Function

    Protected Overrides Function Modificar() As Boolean
        Return datosChoferes.Modificar(codigo, TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim, UsuCodigo, EmpCodigo, TextBox4.Text.Trim)
    End Function

    Protected Overrides Function Eliminar() As Boolean
        Return datosChoferes.Eliminar(codigo, TextBox1.Text.Trim, TextBox2.Text.Trim, UsuCodigo, EmpCodigo)
    End Function
End Class
End Namespace
