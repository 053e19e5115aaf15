Imports System.Data.SqlClient

Partial Public Class Clientes

    ''' <summary>
    ''' Resumen de Ventas por Cliente: the customer's sales (condiciones on V, such as its dates) summed
    ''' in cash (MODALIDADPAGO 0) and on credit, in the first currency of the configuration (GS) and the
    ''' second (DL), and the second turned into the first at the rate column cotizacion of each sale.
    ''' </summary>
    Public Function ConsultaResumenVentaCliente(ByVal codCliente As Object, ByVal condiciones As String, ByVal codEmpresa As Long, ByVal cotizacion As String) As DataTable
        Dim gs As String = "V.CODMONEDA = CF.MONEDA1", dl As String = "V.CODMONEDA = CF.MONEDA2", contado As String = "ISNULL(V.MODALIDADPAGO, 0) = 0"
        Dim consulta As String = "SELECT ISNULL(SUM(CASE WHEN " & gs & " AND " & contado & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALCONTADOGS, " &
            "ISNULL(SUM(CASE WHEN " & gs & " AND NOT " & contado & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALCREDITOGS, " &
            "ISNULL(SUM(CASE WHEN " & dl & " AND " & contado & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALCONTADODL, " &
            "ISNULL(SUM(CASE WHEN " & dl & " AND NOT " & contado & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALCREDITODL, " &
            "ISNULL(SUM(CASE WHEN " & gs & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALGS, " &
            "ISNULL(SUM(CASE WHEN " & dl & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALDL, " &
            "ISNULL(SUM(CASE WHEN " & dl & " THEN V.TOTALVENTA * ISNULL(" & cotizacion & ", 1) ELSE 0 END), 0) AS TOTALDLENGS, " &
            "ISNULL(SUM(CASE WHEN " & gs & " THEN V.TOTALVENTA WHEN " & dl & " THEN V.TOTALVENTA * ISNULL(" & cotizacion & ", 1) ELSE 0 END), 0) AS TOTALGRALGS " &
            "FROM VENTAS V INNER JOIN CONFIGURACION CF ON CF.CODEMPRESA = V.CODEMPRESA " &
            "WHERE V.CODEMPRESA = @EMPRESA AND V.CODCLIENTE = @CLIENTE AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones
        Dim tabla As New DataTable
        Dim conexion As SqlConnection = ser.Abrir()
        Try
            Dim comando As New SqlCommand(consulta, conexion)
            comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            comando.Parameters.AddWithValue("@CLIENTE", Val(codCliente))
            Call New SqlDataAdapter(comando).Fill(tabla)
        Finally
            ser.Cerrar(conexion)
        End Try
        Return tabla
    End Function

    ''' <summary>
    ''' The counter's new customer in the form of the sales screens' quick customer (ClienteMostrador,
    ''' ClienteMostradorUnifWeb): the phone numbers and address where they put them, its house number
    ''' and city (SET) after the sale's condition, and "NULL" for the lists they leave out. The new
    ''' code, or 0.
    ''' </summary>
    Public Function Insertar(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer, ByVal codempresa As Integer,
                             ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer, ByVal codtipocliente As Integer,
                             ByVal numcedula As String, ByVal ruc As String, ByVal celular As String, ByVal telefono As String, ByVal fax As String, ByVal direccion As String,
                             ByVal web As String, ByVal email As String, ByVal observacion As String, ByVal limcredito As String, ByVal fechaingreso As String,
                             ByVal porcentaje As String, ByVal condicionVenta As String, ByVal diasVencimiento As Integer, ByVal barrio As String, ByVal nrocasa As String,
                             ByVal ciudadSet As Object, ByVal codlista As String, ByVal codruta As String, ByVal codchofer As String, ByVal codrubro As String,
                             ByVal mayorista As Short) As Integer
        Dim codigo As Integer = InsertarMostrador(numcliente, nombre, apellido, usugra, codempresa, codplancuenta, codzona, codcobrador, codvendedor, codtipocliente,
                                                  numcedula, ruc, direccion, telefono, email, celular, fax, web, limcredito, fechaingreso, porcentaje, observacion,
                                                  diasVencimiento, condicionVenta, Lista(codlista), Lista(codruta), Lista(codchofer), Lista(codrubro), mayorista,
                                                  "0", "0", "0", "0", "0", "0", "0", "0", email, 0)
        If codigo > 0 Then Actualizar(codigo, "NUMEROCASA = @VALOR1, CODCIUDADDE = @VALOR2", If(nrocasa, ""), If(Val(ciudadSet) = 0, DBNull.Value, CObj(Val(ciudadSet))))
        Return codigo
    End Function

    ''' <summary>The counter's new customer in the form of ClienteMostrador2: the birth date after the sale's condition.</summary>
    Public Function InsertarMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer, ByVal codempresa As Integer,
                                      ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer, ByVal codtipocliente As Integer,
                                      ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String,
                                      ByVal email As String, ByVal web As String, ByVal limcredito As String, ByVal fechaingreso As String, ByVal porcentaje As String,
                                      ByVal observacion As String, ByVal diasVencimiento As Integer, ByVal condicionVenta As String, ByVal fechaNacimiento As String,
                                      ByVal codlista As Long, ByVal codruta As Long, ByVal codchofer As Long, ByVal codrubro As Long, ByVal mayorista As Short) As Integer
        Return Nacimiento(InsertarMostrador(numcliente, nombre, apellido, usugra, codempresa, codplancuenta, codzona, codcobrador, codvendedor, codtipocliente,
                                            numcedula, ruc, direccion, telefono, email, celular, fax, web, limcredito, fechaingreso, porcentaje, observacion,
                                            diasVencimiento, condicionVenta, codlista, codruta, codchofer, codrubro, mayorista, "0", "0", "0", "0", "0", "0", "0", "0", email, 0),
                          fechaNacimiento)
    End Function

    ''' <summary>The counter's new customer in the form of ClienteMostradorFE: the birth date after the entry date, the mail last.</summary>
    Public Function InsertarMostrador(ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer, ByVal codempresa As Integer,
                                      ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer, ByVal codtipocliente As Integer,
                                      ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String,
                                      ByVal email As String, ByVal web As String, ByVal limcredito As String, ByVal fechaingreso As String, ByVal fechaNacimiento As String,
                                      ByVal porcentaje As String, ByVal observacion As String, ByVal diasVencimiento As Integer, ByVal condicionVenta As String,
                                      ByVal codlista As Long, ByVal codruta As Long, ByVal codchofer As Long, ByVal codrubro As Long, ByVal mayorista As Short, ByVal correo As String) As Integer
        Return Nacimiento(InsertarMostrador(numcliente, nombre, apellido, usugra, codempresa, codplancuenta, codzona, codcobrador, codvendedor, codtipocliente,
                                            numcedula, ruc, direccion, telefono, email, celular, fax, web, limcredito, fechaingreso, porcentaje, observacion,
                                            diasVencimiento, condicionVenta, codlista, codruta, codchofer, codrubro, mayorista, "0", "0", "0", "0", "0", "0", "0", "0", correo, 0),
                          fechaNacimiento)
    End Function

    ''' <summary>ClienteMostrador2's change of the customer codigo, its number included; True when it was saved.</summary>
    Public Function ModificarMostrador(ByVal codigo As Long, ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer,
                                       ByVal codempresa As Integer, ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer,
                                       ByVal codtipocliente As Integer, ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String,
                                       ByVal celular As String, ByVal fax As String, ByVal email As String, ByVal web As String, ByVal limcredito As String, ByVal fechaingreso As String,
                                       ByVal porcentaje As String, ByVal observacion As String, ByVal diasVencimiento As Integer, ByVal condicionVenta As String,
                                       ByVal fechaNacimiento As String, ByVal codlista As Long, ByVal codruta As Long, ByVal codchofer As Long, ByVal codrubro As Long,
                                       ByVal mayorista As Short) As Boolean
        Return ModificarMostrador(codigo, nombre, apellido, usugra, codempresa, codplancuenta, codzona, codcobrador, codvendedor, codtipocliente, numcedula, ruc,
                                  direccion, telefono, celular, fax, email, web, limcredito, fechaingreso, fechaNacimiento, porcentaje, observacion, diasVencimiento,
                                  condicionVenta, codlista, codruta, codchofer, codrubro, mayorista) AndAlso
            Actualizar(codigo, "NUMCLIENTE = @VALOR1", If(numcliente, "").Trim, DBNull.Value)
    End Function

    ''' <summary>ClienteMostradorFE's change of the customer codigo (its number stays); True when it was saved.</summary>
    Public Function ModificarMostrador(ByVal codigo As Long, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Integer, ByVal codempresa As Integer,
                                       ByVal codplancuenta As String, ByVal codzona As Integer, ByVal codcobrador As Integer, ByVal codvendedor As Integer, ByVal codtipocliente As Integer,
                                       ByVal numcedula As String, ByVal ruc As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String,
                                       ByVal email As String, ByVal web As String, ByVal limcredito As String, ByVal fechaingreso As String, ByVal fechaNacimiento As String,
                                       ByVal porcentaje As String, ByVal observacion As String, ByVal diasVencimiento As Integer, ByVal condicionVenta As String,
                                       ByVal codlista As Long, ByVal codruta As Long, ByVal codchofer As Long, ByVal codrubro As Long, ByVal mayorista As Short) As Boolean
        Dim valores As Object() = {"@NOMBRE", nombre, "@APELLIDO", apellido, "@CUENTA", If(Val(codplancuenta) = 0, DBNull.Value, CObj(Val(codplancuenta))), "@ZONA", codzona,
                                   "@COBRADOR", codcobrador, "@VENDEDOR", codvendedor, "@TIPO", codtipocliente, "@CEDULA", numcedula, "@RUC", ruc, "@DIRECCION", direccion,
                                   "@TELEFONO", telefono, "@CELULAR", celular, "@FAX", fax, "@EMAIL", email, "@WEB", web, "@LIMITE", Val(limcredito),
                                   "@INGRESO", If(fechaingreso, ""), "@PORCENTAJE", Val(porcentaje), "@OBSERVACION", observacion, "@DIAS", diasVencimiento,
                                   "@CONDICION", condicionVenta, "@LISTA", codlista, "@RUTA", codruta, "@CHOFER", codchofer, "@RUBRO", codrubro,
                                   "@MAYORISTA", If(mayorista = -1, 1, mayorista), "@USUARIO", usugra, "@CODIGO", codigo, "@EMPRESA", codempresa}
        If Not Ejecutar("UPDATE CLIENTES SET NOMBRE = @NOMBRE, APELLIDO = @APELLIDO, CODPLANCUENTA = @CUENTA, CODZONA = @ZONA, CODCOBRADOR = @COBRADOR, " &
                        "CODVENDEDOR = @VENDEDOR, CODTIPOCLIENTE = @TIPO, NUMCEDULA = @CEDULA, RUC = @RUC, DIRECCION = @DIRECCION, TELEFONO = @TELEFONO, " &
                        "CELULAR = @CELULAR, FAX = @FAX, EMAIL = @EMAIL, WEB = @WEB, LIMCREDITO = @LIMITE, FECHAINGRESO = @INGRESO, PORCENTAJE = @PORCENTAJE, " &
                        "OBSERVACION = @OBSERVACION, DIASVENCIMIENTO = @DIAS, CONDICIONVENTA = @CONDICION, CODLISTA = @LISTA, CODRUTA = @RUTA, " &
                        "CODCHOFER = @CHOFER, CODRUBROCLIENTE = @RUBRO, MAYORISTA = @MAYORISTA, CODUSUARIO = @USUARIO " &
                        "WHERE CODCLIENTE = @CODIGO AND CODEMPRESA = @EMPRESA", valores) Then Return False
        Return Nacimiento(CInt(codigo), fechaNacimiento) > 0
    End Function

    ''' <summary>
    ''' The quick customer's change (ClienteMostrador): its number, names, account, identity, phones and
    ''' mail; the code, or 0 when it was not saved.
    ''' </summary>
    Public Function ModificarNUEVO(ByVal codigo As Long, ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Long,
                                   ByVal codempresa As Long, ByVal codplancuenta As Object, ByVal codigoMostrado As Object, ByVal numcedula As String, ByVal ruc As String,
                                   ByVal telefono As String, ByVal celular As String, ByVal email As String) As Long
        Return ModificarNUEVOUnifWeb(codigo, numcliente, nombre, apellido, usugra, codempresa, codplancuenta, codigoMostrado, numcedula, ruc, Nothing, celular, email, Nothing, Nothing)
    End Function

    ''' <summary>ClienteMostradorUnifWeb's change: ModificarNUEVO's data with the address, house number and city (SET) where given.</summary>
    Public Function ModificarNUEVOUnifWeb(ByVal codigo As Long, ByVal numcliente As String, ByVal nombre As String, ByVal apellido As String, ByVal usugra As Long,
                                          ByVal codempresa As Long, ByVal codplancuenta As Object, ByVal codigoMostrado As Object, ByVal numcedula As String, ByVal ruc As String,
                                          ByVal direccion As String, ByVal celular As String, ByVal email As String, ByVal nrocasa As String, ByVal ciudadSet As Object) As Long
        Dim valores As Object() = {"@NUMERO", If(numcliente, ""), "@NOMBRE", nombre, "@APELLIDO", apellido, "@CUENTA", If(Val(codplancuenta) = 0, DBNull.Value, CObj(Val(codplancuenta))),
                                   "@CEDULA", numcedula, "@RUC", ruc, "@CELULAR", celular, "@EMAIL", email, "@USUARIO", usugra, "@DIRECCION", direccion, "@CASA", nrocasa,
                                   "@CIUDAD", If(Val(ciudadSet) = 0, DBNull.Value, CObj(Val(ciudadSet))), "@CODIGO", codigo, "@EMPRESA", codempresa}
        Return If(Ejecutar("UPDATE CLIENTES SET NUMCLIENTE = @NUMERO, NOMBRE = @NOMBRE, APELLIDO = @APELLIDO, CODPLANCUENTA = @CUENTA, NUMCEDULA = @CEDULA, " &
                           "RUC = @RUC, CELULAR = @CELULAR, TELEFONO = @CELULAR, EMAIL = @EMAIL, CODUSUARIO = @USUARIO" &
                           If(direccion Is Nothing, "", ", DIRECCION = @DIRECCION, NUMEROCASA = @CASA, CODCIUDADDE = @CIUDAD") &
                           " WHERE CODCLIENTE = @CODIGO AND CODEMPRESA = @EMPRESA", valores), codigo, 0)
    End Function

    ''' <summary>A list's code as the counter screens give it: "NULL" or empty is none (0).</summary>
    Private Shared Function Lista(ByVal codigo As String) As Long
        Return CLng(Val(If(codigo, "")))
    End Function

    ''' <summary>The birth date (dd/mm/yyyy) of the customer codigo, where one is given; the code comes back.</summary>
    Private Function Nacimiento(ByVal codigo As Integer, ByVal fecha As String) As Integer
        If codigo > 0 AndAlso If(fecha, "").Trim <> "" Then Actualizar(codigo, "FECHANACIMIENTO = CONVERT(DATETIME, @VALOR1, 103)", fecha.Trim, DBNull.Value)
        Return codigo
    End Function

    ''' <summary>Sets the columns of the customer codigo (@VALOR1 and @VALOR2 in asignacion); True when the row was changed.</summary>
    Private Function Actualizar(ByVal codigo As Long, ByVal asignacion As String, ByVal valor1 As Object, ByVal valor2 As Object) As Boolean
        Return Ejecutar("UPDATE CLIENTES SET " & asignacion & " WHERE CODCLIENTE = @CODIGO", {"@VALOR1", valor1, "@VALOR2", valor2, "@CODIGO", codigo})
    End Function

    ''' <summary>Runs an update with its name and value pairs (Nothing as empty text); True when it changed a row, False when it failed.</summary>
    Private Function Ejecutar(ByVal consulta As String, ByVal valores As Object()) As Boolean
        Dim conexion As SqlConnection = ser.Abrir()
        Try
            Dim comando As New SqlCommand(consulta, conexion)
            For i As Integer = 0 To valores.Length - 2 Step 2
                comando.Parameters.AddWithValue(CStr(valores(i)), If(valores(i + 1), ""))
            Next
            Return comando.ExecuteNonQuery() > 0
        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(conexion)
        End Try
    End Function

End Class
