Imports System.Data.SqlClient

''' <summary>
''' The return as the other return screens (Devolucion, Devolucion_Telveza, DevolucionNeta,
''' DevolucionTORVELIX) ask for it: the header as a set whose table is "Table", the lines and the
''' customer's balance as readers, the product's data, and the save, change and delete of the
''' Telveza screen over insertar and eliminar.
''' </summary>
Partial Public Class Devolucion

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        Return Conjunto(DsRecorrerDescripcion(codigo_de_busqueda))
    End Function

    Public Function drDetalle(ByVal codigo_Devolucion As Long) As SqlDataReader
        Return Lector(SqlDetalle(codigo_Devolucion))
    End Function

    ''' <summary>The customer's balance of SaldoCliente, as the reader's one row (SALDOCLIENTE).</summary>
    Public Function SaldoCliente(ByVal codCliente As Long, ByVal codigo_empresa As Long, ByVal hastaFecha As String) As SqlDataReader
        Return Lector("SELECT @SALDO AS SALDOCLIENTE", "@SALDO", SaldoCliente(codCliente, hastaFecha))
    End Function

    ''' <summary>The product's description, currency, costs, VAT, discount, state and line, for a return's line.</summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        Return Conjunto(Productos_Datos(codigo_de_producto, codigo_empresa, 0))
    End Function

    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        Dim tabla As New DataTable
        Using lineas = Lector("SELECT RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODMONEDA, ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, " &
                              "ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE, 0) AS COHEFICIENTEIVA, ISNULL(D.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, " &
                              "ISNULL(P.PRODUCTOACTIVO, 1) AS PRODUCTOACTIVO, P.CODLINEA FROM PRODUCTOS P LEFT JOIN IVA I ON I.CODIVA = P.CODIVA " &
                              "LEFT JOIN DESCUENTOPRODUCTO D ON D.CODDESCUENTO = P.CODDESCUENTO WHERE P.CODPRODUCTO = @PRODUCTO AND P.CODEMPRESA = @EMPRESA",
                              "@PRODUCTO", codigo_de_producto, "@EMPRESA", codigo_empresa)
            tabla.Load(lineas)
        End Using
        Return tabla
    End Function

    ''' <summary>
    ''' The return of the Telveza screen: insertar with its values, the customer's seller as the
    ''' return's seller. The first argument, the code, is the one insertar gives.
    ''' </summary>
    Public Function insertar_TELVEZA(ByVal codigo As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                                     ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, ByVal numero_Devolucion As String, ByVal fecha_Devolucion As String,
                                     ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                                     ByVal total_Devolucion As String, ByVal total_descuento As String, ByVal codventas As String, ByVal porcendescuento As String,
                                     ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal iniciovalidez As String, ByVal serie As String, ByVal timbrado As String,
                                     ByVal MotivoEmision As String) As Long
        Dim vendedor As Long = CLng(Val(funcion.Descripcion_Tabla("ISNULL(CODVENDEDOR, 0)", "CLIENTES", "CODCLIENTE", codigo_cliente, codigo_empresa)))
        Return insertar(codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_cliente, codigo_comprobante, numero_Devolucion, CDate(fecha_Devolucion),
                        cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_Devolucion, total_descuento, codventas, porcendescuento, detalles,
                        If(codigo_ip, ""), vendedor, CStr(Val(numero_Devolucion)), timbrado, "", "0", "0", "0", "0", iniciovalidez, serie, 0, "", Val(MotivoEmision).ToString)
    End Function

    ''' <summary>The return deleted as eliminar deletes it, with its stored header; its lines leave the branch's stock.</summary>
    Public Function eliminar_TELVEZA(ByVal cod_Devolucion As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable) As Boolean
        Dim cabecera As New DataTable
        Using fila = Lector("SELECT CODUSUARIO, CODEMPRESA, CODMONEDA, CODCOMPROBANTE, COTIZACION1, COTIZACION2, CONVERT(VARCHAR(10), FECHADEVOLUCION, 103) AS FECHA, " &
                            "TOTALDEVOLUCION, NUMDEVOLUCION, ISNULL(ESTADO, 0) AS ESTADO FROM DEVOLUCION WHERE CODDEVOLUCION = @CODIGO", "@CODIGO", cod_Devolucion)
            cabecera.Load(fila)
        End Using
        If cabecera.Rows.Count = 0 Then Return False
        Dim d As DataRow = cabecera.Rows(0)
        Return eliminar(cod_Devolucion, codigo_sucursal, detalles, CLng(Val(d("CODUSUARIO").ToString)), CLng(d("CODEMPRESA")), CLng(d("CODMONEDA")), CLng(d("CODCOMPROBANTE")),
                        Str(d("COTIZACION1")), Str(d("COTIZACION2")), CStr(d("FECHA")), Str(d("TOTALDEVOLUCION")), CStr(d("NUMDEVOLUCION")), d("ESTADO").ToString)
    End Function

    ''' <summary>
    ''' The Telveza screen's change of a return: the stored return deleted (its lines leave the stock)
    ''' and the return saved again with the screen's values under the same number.
    ''' </summary>
    Public Function Modificar(ByVal cod_Devolucion As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                              ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, ByVal numero_Devolucion As String, ByVal fecha_Devolucion As String,
                              ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                              ByVal total_Devolucion As String, ByVal total_descuento As String, ByVal codventas As String, ByVal porcendescuento As String,
                              ByVal detalles As DataTable) As Boolean
        Dim anteriores As New DataTable
        anteriores.Columns.Add("CodProducto")
        anteriores.Columns.Add("Cantidad")
        For Each linea As DataRow In DsRecorrerDetalle(cod_Devolucion).Rows
            anteriores.Rows.Add(linea("CODPRODUCTO"), CDec(linea("CANTIDADDEVUELTA")).ToString)
        Next
        Return eliminar_TELVEZA(cod_Devolucion, codigo_sucursal, anteriores) AndAlso
               insertar_TELVEZA(cod_Devolucion, codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_cliente, codigo_comprobante, numero_Devolucion, fecha_Devolucion,
                                cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_Devolucion, total_descuento, codventas, porcendescuento, detalles,
                                "", "", "", "", "0") <> 0
    End Function

    ''' <summary>A table as the set that the older screens bind ("Table.COLUMNA").</summary>
    Public Shared Function Conjunto(ByVal tabla As DataTable) As DataSet
        Dim copia As DataTable = tabla.Copy
        copia.TableName = "Table"
        Dim conjuntoDatos As New DataSet
        conjuntoDatos.Tables.Add(copia)
        Return conjuntoDatos
    End Function

    ''' <summary>The rows of a query on a connection of its own, which closes with the reader.</summary>
    Private Function Lector(ByVal consulta As String, ByVal ParamArray valores() As Object) As SqlDataReader
        Dim cn As New SqlConnection
        ser.Abrir(cn)
        Dim comando As New SqlCommand(consulta, cn)
        For i As Integer = 0 To valores.Length - 2 Step 2
            comando.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
        Next
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' The serialised units (equipment by ESN, SIM cards, TPY cards) that a return brought back:
    ''' back in stock (ESTADO 0) under the return. The tables are the screen's: ESN with CodDsn, the
    ''' SIM cards with CodSimcard, the TPY cards with CodTpy (each the unit's code); any may be Nothing.
    ''' </summary>
    Public Sub GuardarSeries(ByVal cod_Devolucion As Long, ByVal equipos As DataTable, ByVal simcards As DataTable, ByVal tarjetas As DataTable)
        For Each serie In {Tuple.Create(equipos, "EQUIPOSSTOCK", "CODEQUIPO", "CodDsn"), Tuple.Create(simcards, "SIMCCARDSTOCK", "CODSIMCARD", "CodSimcard"),
                           Tuple.Create(tarjetas, "TPYSTOCK", "CODTPY", "CodTpy")}
            If serie.Item1 Is Nothing Then Continue For
            For Each unidad As DataRow In serie.Item1.Rows
                If unidad.RowState = DataRowState.Deleted Then Continue For
                Lector("UPDATE " & serie.Item2 & " SET ESTADO = 0, CODDEVOLUCION = @DEVOLUCION WHERE " & serie.Item3 & " = @UNIDAD",
                       "@DEVOLUCION", cod_Devolucion, "@UNIDAD", Val(unidad(serie.Item4).ToString)).Close()
            Next
        Next
    End Sub

    Public Function CargarDsn(ByVal cod_Devolucion As Long) As DataTable
        Return Series("SELECT S.CODEQUIPO AS CodDsn, S.CODPRODUCTO AS CodProducto, RTRIM(P.DESPRODUCTO) AS Descripcion, RTRIM(S.ESN) AS ESN, 1 AS Cantidad " &
                      "FROM EQUIPOSSTOCK S INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODDEVOLUCION = @DEVOLUCION", cod_Devolucion)
    End Function

    Public Function CargarSimCard(ByVal cod_Devolucion As Long) As DataTable
        Return Series("SELECT S.CODSIMCARD AS CodSimcard, S.CODPRODUCTO AS CodProducto, RTRIM(P.DESPRODUCTO) AS Descripcion, RTRIM(S.NUMSINCARD) AS NUMSIMCARD, 1 AS Cantidad, '' AS NumTelefono " &
                      "FROM SIMCCARDSTOCK S INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODDEVOLUCION = @DEVOLUCION", cod_Devolucion)
    End Function

    Public Function CargarTpy(ByVal cod_Devolucion As Long) As DataTable
        Return Series("SELECT S.CODTPY AS CodTpy, S.CODPRODUCTO AS CodProducto, RTRIM(P.DESPRODUCTO) AS Descripcion, RTRIM(S.NUMPTY) AS NUMTPY, 1 AS Cantidad " &
                      "FROM TPYSTOCK S INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODDEVOLUCION = @DEVOLUCION", cod_Devolucion)
    End Function

    ''' <summary>The units of a return, numbered (Lin) as the screen numbers its lines.</summary>
    Private Function Series(ByVal consulta As String, ByVal cod_Devolucion As Long) As DataTable
        Dim tabla As New DataTable
        tabla.Columns.Add("Lin", GetType(Long))
        Using filas = Lector(consulta, "@DEVOLUCION", cod_Devolucion)
            tabla.Load(filas)
        End Using
        For i As Integer = 0 To tabla.Rows.Count - 1
            tabla.Rows(i)("Lin") = i + 1
        Next
        Return tabla
    End Function

End Class
