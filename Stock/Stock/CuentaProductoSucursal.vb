Namespace Stock
''' <summary>
''' The accounts of each product at each branch (Archivos > Tablas > Cuenta-Producto Sucursal), on
''' SentCuentaProductoSucursal.CuentaProductoSucursal: the active products are browsed, and for
''' each branch the accounts of the goods, the cost and the sales (private, public, exempt) are
''' typed by their numbers ('*' searches). An account left blank is none.
''' </summary>
Partial Public Class CuentaProductoSucursal

    Private ReadOnly datosCuentas As New SentCuentaProductoSucursal.CuentaProductoSucursal
    Private ReadOnly cuentas() As TextBox
    ''' <summary>The columns of CargarCuentaSucursal for the branch and for each account box.</summary>
    Private ReadOnly columnas() As String = {"SUCURSAL", "CUENTAMERCADERIA", "CUENTACOSTO", "CUENTAPRIVADO", "CUENTAPUBLICO", "CUENTAEXENTA"}
    Private Const UNA As Integer = 1

    Public Sub New()
        InitializeComponent()
        maestro = {"PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto"}
        Vincular(TextBox3, Label4, "SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
        cuentas = {TextBox4, TextBox5, TextBox6, TextBox7, TextBox8}
        Dim etiquetas() As Label = {Label5, Label6, Label7, Label8, Label9}
        For i As Integer = 0 To cuentas.Length - 1
            Vincular(cuentas(i), etiquetas(i), "PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta Contable")
        Next
    End Sub

    Protected Overrides Function Maestros() As DataTable
        Return datosCuentas.DsRecorrerCodigo(EmpCodigo)
    End Function

    ''' <summary>The branch and the account numbers; the codes and descriptions stay out of the grid.</summary>
    Protected Overrides Function DatosLineas() As DataTable
        Dim dt As DataTable = datosCuentas.CargarCuentaSucursal(Codigo, CInt(Val(CANDECIMALESIMPORTE)), EmpCodigo).Copy()
        For Each columna In {"CODPRODUCTO", "CODIGOBARRA", "DESPRODUCTO"}
            dt.Columns.Remove(columna)
        Next
        Return dt
    End Function

    Protected Overrides Function Visible(ByVal columna As String) As Boolean
        Return columna.StartsWith("NUM") OrElse columna = "DESSUCURSAL"
    End Function

    Protected Overrides Sub MostrarLinea(ByVal fila As DataRow)
        Dim cajas() As TextBox = {TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8}
        Dim etiquetas() As Label = {Label4, Label5, Label6, Label7, Label8, Label9}
        For i As Integer = 0 To cajas.Length - 1
            Dim columna As String = If(i = 0, "CODSUCURSAL", columnas(i))
            cajas(i).Tag = fila(columna)
            cajas(i).Text = fila("NUM" & columnas(i)).ToString.Trim
            etiquetas(i).Text = fila("DES" & columnas(i)).ToString.Trim
        Next
        TextBox3.ReadOnly = True
    End Sub

    Protected Overrides Sub LimpiarLinea()
        For Each caja As TextBox In {TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8}
            caja.Tag = 0
            caja.Text = ""
        Next
        For Each etiqueta As Label In {Label4, Label5, Label6, Label7, Label8, Label9}
            etiqueta.Text = ""
        Next
        TextBox3.ReadOnly = False
    End Sub

    ''' <summary>A product has one row of accounts at each branch.</summary>
    Protected Overrides Function GrabarLinea() As Boolean
        If Val(TextBox3.Tag) = 0 Then
            Mensaje("Ingrese una Sucursal")
            TextBox3.Focus()
            Return False
        End If
        If estadoLinea = 0 AndAlso lineas.Select("CODSUCURSAL = " & CLng(Val(TextBox3.Tag))).Length > 0 Then
            Mensaje("Ya existen las cuentas de esta Sucursal para el Producto")
            Return False
        End If
        Dim c(4) As String
        For i As Integer = 0 To 4
            c(i) = CStr(Val(cuentas(i).Tag))
        Next
        Dim grabado As Boolean
        If estadoLinea = 0 Then
            grabado = datosCuentas.Insertar(Codigo, Label2.Text, CStr(Val(TextBox3.Tag)), TextBox3.Text, c(0), TextBox4.Text, c(1), TextBox5.Text, c(2), TextBox6.Text,
                                            c(3), TextBox7.Text, c(4), TextBox8.Text, Nothing, "", UsuCodigo, EmpCodigo)
        Else
            grabado = datosCuentas.Modificar(UNA, Codigo, Label2.Text, CStr(Val(TextBox3.Tag)), TextBox3.Text, c(0), TextBox4.Text, c(1), TextBox5.Text, c(2), TextBox6.Text,
                                             c(3), TextBox7.Text, c(4), TextBox8.Text, Nothing, "", UsuCodigo, EmpCodigo)
        End If
        If Not grabado Then Mensaje("El registro no se ha guardado")
        Return grabado
    End Function

    Protected Overrides Function BorrarLinea() As Boolean
        Return datosCuentas.Eliminar(UNA, Codigo, Label2.Text, filaActual("CODSUCURSAL").ToString, filaActual("NUMSUCURSAL").ToString, Nothing, UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function BorrarTodo() As Boolean
        Return datosCuentas.Eliminar(0, Codigo, Label2.Text, "", "", Nothing, UsuCodigo, EmpCodigo)
    End Function
End Class
End Namespace
