Namespace Stock
''' <summary>
''' The customers' bank accounts (Archivos > Tablas > Datos Cta. Bancaria - Clientes), on
''' SentClientesCtaBancaria.ClientesCtaBancaria: for each customer, one account at each bank, with
''' its holder. The bank is typed by its number ('*' searches).
''' </summary>
Partial Public Class ClientesCtaBancaria

    Private ReadOnly datosCuentas As New SentClientesCtaBancaria.ClientesCtaBancaria
    Private Const UNA As Integer = 2

    Public Sub New()
        InitializeComponent()
        maestro = {"CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes"}
        Vincular(TextBox3, Label4, "BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco")
    End Sub

    Protected Overrides Function Maestros() As DataTable
        Return datosCuentas.DsRecorrerCodigo(EmpCodigo)
    End Function

    Protected Overrides Function DatosLineas() As DataTable
        Return datosCuentas.DsRecorrerDescripcion(EmpCodigo, Codigo)
    End Function

    Protected Overrides Sub MostrarLinea(ByVal fila As DataRow)
        TextBox3.Tag = fila("CODBANCO")
        TextBox3.Text = fila("NUMBANCO").ToString
        Label4.Text = fila("BANCO").ToString
        TextBox4.Text = fila("TITULAR").ToString
        TextBox5.Text = fila("CUENTA").ToString
        TextBox3.ReadOnly = True
    End Sub

    Protected Overrides Sub LimpiarLinea()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label4.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox3.ReadOnly = False
    End Sub

    ''' <summary>A customer has one account at each bank.</summary>
    Protected Overrides Function GrabarLinea() As Boolean
        If Val(TextBox3.Tag) = 0 Then
            Mensaje("Ingrese un Banco")
            TextBox3.Focus()
            Return False
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese el Nro. de Cuenta")
            TextBox5.Focus()
            Return False
        End If
        If estadoLinea = 0 AndAlso lineas.Select("CODBANCO = " & CLng(Val(TextBox3.Tag))).Length > 0 Then
            Mensaje("Ya existe una cuenta de este Banco para el Cliente")
            Return False
        End If
        Dim grabado As Boolean
        If estadoLinea = 0 Then
            grabado = datosCuentas.Insertar(Codigo, TextBox1.Text, CLng(Val(TextBox3.Tag)), TextBox3.Text, TextBox4.Text.Trim, TextBox5.Text.Trim, UsuCodigo, EmpCodigo)
        Else
            grabado = datosCuentas.Modificar(Codigo, TextBox1.Text, CLng(Val(TextBox3.Tag)), TextBox3.Text, TextBox4.Text.Trim, TextBox5.Text.Trim, UsuCodigo, EmpCodigo)
        End If
        If Not grabado Then Mensaje("El registro no se ha guardado")
        Return grabado
    End Function

    Protected Overrides Function BorrarLinea() As Boolean
        Return datosCuentas.Eliminar(Codigo, TextBox1.Text, UNA, CLng(filaActual("CODBANCO")), filaActual("NUMBANCO").ToString, UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function BorrarTodo() As Boolean
        Return datosCuentas.Eliminar(Codigo, TextBox1.Text, 1, 0, "", UsuCodigo, EmpCodigo)
    End Function
End Class
End Namespace
