Namespace Stock
''' <summary>
''' The currencies (Archivos > Tablas > Moneda), on sentMonedas.Monedas: the ones that the
''' exchange rates and the settings (MONEDA1, MONEDA2) name.
''' </summary>
Partial Public Class Monedas

    Private ReadOnly datosMonedas As New sentMonedas.Monedas

    Public Sub New()
        InitializeComponent()
        busqueda = {"MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda"}
    End Sub

    Protected Overrides Function Codigos() As DataTable
        Return datosMonedas.DsRecorrerCodigo(EmpCodigo)
    End Function

    Protected Overrides Function Descripcion(ByVal cod As Long) As DataTable
        Return datosMonedas.DsRecorrerDescripcion(cod)
    End Function

    Protected Overrides Sub Mostrar(ByVal fila As DataRow)
        MyBase.Mostrar(fila)
        TextBox3.Text = fila("SIMBOLO").ToString
        CheckBox1.Checked = Val(fila("DECIMALES").ToString) = 1
    End Sub

    Protected Overrides Sub Limpiar()
        MyBase.Limpiar()
        TextBox3.Text = ""
        CheckBox1.Checked = False
    End Sub

    Protected Overrides Function Insertar() As Boolean
        Return datosMonedas.Insertar(TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim, CheckBox1.Checked, UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function Modificar() As Boolean
        Return datosMonedas.Modificar(codigo, TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim, CheckBox1.Checked, UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function Eliminar() As Boolean
        Return datosMonedas.Eliminar(codigo, TextBox1.Text.Trim, TextBox2.Text.Trim, UsuCodigo, EmpCodigo)
    End Function
End Class
End Namespace
