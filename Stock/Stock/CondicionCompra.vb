Namespace Stock
''' <summary>
''' The payment conditions (Archivos > Tablas > Condición de Venta), on SentCondicion.Condicion:
''' the percentage, the term in days, and whether the condition is on credit (MODALIDADPAGO 1).
''' </summary>
Partial Public Class CondicionCompra

    Private ReadOnly datosCondicion As New SentCondicion.Condicion

    Public Sub New()
        InitializeComponent()
        busqueda = {"CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condición"}
    End Sub

    Protected Overrides Function Codigos() As DataTable
        Return datosCondicion.DsRecorrerCodigo(EmpCodigo).Tables(0)
    End Function

    Protected Overrides Function Descripcion(ByVal cod As Long) As DataTable
        Return datosCondicion.DsRecorrerDescripcion(cod, EmpCodigo).Tables(0)
    End Function

    Protected Overrides Sub Mostrar(ByVal fila As DataRow)
        MyBase.Mostrar(fila)
        TextBox3.Text = fila("PORCENTAJE").ToString
        TextBox4.Text = fila("PLAZO").ToString
        CheckBox1.Checked = Val(fila("MODALIDADPAGO").ToString) = 1
    End Sub

    Protected Overrides Sub Limpiar()
        MyBase.Limpiar()
        TextBox3.Text = ""
        TextBox4.Text = ""
        CheckBox1.Checked = False
    End Sub

    Protected Overrides Function Insertar() As Boolean
        Return datosCondicion.Insertar(TextBox1.Text.Trim, TextBox2.Text.Trim, Str(Val(TextBox3.Text.Replace(",", "."))).Trim, Str(Val(TextBox4.Text)).Trim, CInt(CheckBox1.Checked), UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function Modificar() As Boolean
        Return datosCondicion.Modificar(codigo, TextBox1.Text.Trim, TextBox2.Text.Trim, Str(Val(TextBox3.Text.Replace(",", "."))).Trim, Str(Val(TextBox4.Text)).Trim, CInt(CheckBox1.Checked), UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function Eliminar() As Boolean
        Return datosCondicion.Eliminar(codigo)
    End Function
End Class
End Namespace
