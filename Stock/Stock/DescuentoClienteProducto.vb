Namespace Stock
''' <summary>
''' The discounts of each customer on each product (Archivos > Tablas > Descuento Producto por
''' Cliente), on SentDescuentoClienteProducto.DescuentoClienteProducto: the discount of the
''' % Descuento table and the amount off each unit. Product and discount are typed by their
''' numbers ('*' searches).
''' </summary>
Partial Public Class DescuentoClienteProducto

    Private ReadOnly datosDescuentos As New SentDescuentoClienteProducto.DescuentoClienteProducto
    Private Const UNO As Integer = 2

    Public Sub New()
        InitializeComponent()
        maestro = {"CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes"}
        Vincular(TextBox3, Label4, "PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto")
        Vincular(TextBox4, Label7, "DESCUENTOPRODUCTO", "PORCENTAJEDESCUENTO", "CODDESCUENTO", "NUMDESCUENTO", "Buscar Descuento")
    End Sub

    Protected Overrides Function Maestros() As DataTable
        Return datosDescuentos.DsRecorrerCodigo(EmpCodigo)
    End Function

    Protected Overrides Function DatosLineas() As DataTable
        Return datosDescuentos.DsRecorrerDescripcion(EmpCodigo, Codigo)
    End Function

    Protected Overrides Sub MostrarLinea(ByVal fila As DataRow)
        TextBox3.Tag = fila("CODPRODUCTO")
        TextBox3.Text = fila("PRODUCTO").ToString
        Label4.Text = fila("DESCRIPCION").ToString
        TextBox4.Tag = If(IsDBNull(fila("CODDESCUENTO")), 0, fila("CODDESCUENTO"))
        TextBox4.Text = fila("DESCUENTO").ToString
        Label7.Text = fila("PORCENTAJE").ToString
        TextBox5.Text = fila("IMPORTE").ToString
        TextBox3.ReadOnly = True
    End Sub

    Protected Overrides Sub LimpiarLinea()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label4.Text = ""
        TextBox4.Tag = 0
        TextBox4.Text = ""
        Label7.Text = ""
        TextBox5.Text = ""
        TextBox3.ReadOnly = False
    End Sub

    ''' <summary>A customer has one discount on each product, a % discount or an amount or both.</summary>
    Protected Overrides Function GrabarLinea() As Boolean
        Dim importe As Decimal = CDec(Val(TextBox5.Text.Replace(",", ".")))
        If Val(TextBox3.Tag) = 0 Then
            Mensaje("Ingrese un Producto")
            TextBox3.Focus()
            Return False
        End If
        If Val(TextBox4.Tag) = 0 AndAlso importe = 0 Then
            Mensaje("Ingrese el Descuento")
            TextBox4.Focus()
            Return False
        End If
        If estadoLinea = 0 AndAlso lineas.Select("CODPRODUCTO = " & CLng(Val(TextBox3.Tag))).Length > 0 Then
            Mensaje("Ya existe un descuento de este Producto para el Cliente")
            Return False
        End If
        Dim grabado As Boolean
        If estadoLinea = 0 Then
            grabado = datosDescuentos.Insertar(Codigo, TextBox1.Text, CLng(Val(TextBox3.Tag)), TextBox3.Text, CLng(Val(TextBox4.Tag)), importe, UsuCodigo, EmpCodigo)
        Else
            grabado = datosDescuentos.Modificar(Codigo, TextBox1.Text, CLng(Val(TextBox3.Tag)), TextBox3.Text, CLng(Val(TextBox4.Tag)), importe, UsuCodigo, EmpCodigo)
        End If
        If Not grabado Then Mensaje("El registro no se ha guardado")
        Return grabado
    End Function

    Protected Overrides Function BorrarLinea() As Boolean
        Return datosDescuentos.Eliminar(Codigo, TextBox1.Text, UNO, CLng(filaActual("CODPRODUCTO")), filaActual("PRODUCTO").ToString, UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function BorrarTodo() As Boolean
        Return datosDescuentos.Eliminar(Codigo, TextBox1.Text, 1, 0, "", UsuCodigo, EmpCodigo)
    End Function
End Class
End Namespace
