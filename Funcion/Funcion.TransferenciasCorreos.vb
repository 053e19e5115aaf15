Imports System.Data.SqlClient

Partial Public Class Funcion

    ''' <summary>
    ''' The customer's mail addresses (EMAIL, EMAIL2, EMAILSET), one row a filled address; no rows
    ''' when the customer has none.
    ''' </summary>
    Public Function GetCorreos(ByVal codCliente As Object) As DataTable
        Return Tabla_Parametros("SELECT RTRIM(CORREO) AS CORREO FROM (SELECT EMAIL AS CORREO FROM CLIENTES WHERE CODCLIENTE = @CLIENTE " &
            "UNION ALL SELECT EMAIL2 FROM CLIENTES WHERE CODCLIENTE = @CLIENTE UNION ALL SELECT EMAILSET FROM CLIENTES WHERE CODCLIENTE = @CLIENTE) C " &
            "WHERE ISNULL(RTRIM(CORREO), '') <> ''", "@CLIENTE", codCliente)
    End Function

    ''' <summary>
    ''' The values of a column of the rows as the list of an IN condition: separated by a comma and
    ''' the separator, each quoted when tipo is 1 (text), as they are when it is 2 (numbers).
    ''' </summary>
    Public Function CrearCondicionIn(ByVal tabla As DataTable, ByVal columna As String, ByVal separador As String, ByVal tipo As Integer) As String
        Return String.Join("," & separador, tabla.Rows.Cast(Of DataRow).Select(Function(fila) If(tipo = 1, "'" & CStr(fila(columna)).Trim.Replace("'", "''") & "'", CStr(fila(columna)).Trim)))
    End Function

    ''' <summary>
    ''' The product's average cost as of the date: its purchases up to that day weighted by quantity,
    ''' or its COSTOPP when it has none; rounded to the decimals.
    ''' </summary>
    Public Function CostoPromedio(ByVal codEmpresa As Long, ByVal fecha As String, ByVal codProducto As Object, ByVal decimales As Integer) As Decimal
        Dim dt As DataTable = Tabla_Parametros("SELECT ROUND(ISNULL((SELECT SUM(D.CANTIDADCOMPRA * D.COSTOUNITARIO) / NULLIF(SUM(D.CANTIDADCOMPRA), 0) " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA WHERE D.CODPRODUCTO = P.CODPRODUCTO AND C.CODEMPRESA = @EMPRESA " &
            "AND C.FECHACOMPRA < DATEADD(DAY, 1, CAST(@FECHA AS DATETIME))), ISNULL(P.COSTOPP, 0)), @DECIMALES) FROM PRODUCTOS P WHERE P.CODPRODUCTO = @PRODUCTO",
            "@EMPRESA", codEmpresa, "@FECHA", fecha, "@PRODUCTO", codProducto, "@DECIMALES", decimales)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
        Return CDec(dt.Rows(0)(0))
    End Function

    ''' <summary>
    ''' The rows of the product search with its branches (BuscadoresGrilla_Vital2): CargarBuscadorGrilla's
    ''' rows whose column (columnaFiltro) holds the text typed, or all when no column is given.
    ''' </summary>
    Public Function CargarBuscadorGrilla_Vital(ByVal nombre_tabla As String, ByVal nombre_codigo As String, ByVal nombre_numcodigo As String, ByVal nombre_descripcion As String,
                                               ByVal codigo_empresa As String, ByVal orden As Integer, ByVal sentencia_where As String, ByVal groupby As String, ByVal having As String,
                                               ByVal ordenby As String, ByVal campo1 As String, ByVal campo2 As String, ByVal campo3 As String, ByVal campo4 As String,
                                               ByVal columnaFiltro As String, ByVal texto As String) As DataTable
        Dim condicion As String = If(sentencia_where, "")
        If If(columnaFiltro, "").Trim <> "" Then condicion = columnaFiltro & " LIKE @TEXTO AND " & If(condicion.Trim = "", "CODEMPRESA =", condicion)
        Return CargarBuscadorGrilla(nombre_tabla, nombre_codigo, nombre_numcodigo, nombre_descripcion, codigo_empresa, orden, condicion, groupby, having, ordenby, campo1, campo2, campo3, campo4, texto)
    End Function

    ''' <summary>
    ''' The rows of the control grid (GrillaControl): CargarBuscadorGrilla's, on the condition the grid
    ''' builds from the text typed; the captions of the extra columns are the grid's own.
    ''' </summary>
    Public Function CargarGrillaControl(ByVal nombre_tabla As String, ByVal nombre_codigo As String, ByVal nombre_numcodigo As String, ByVal nombre_descripcion As String,
                                        ByVal codigo_empresa As String, ByVal orden As Integer, ByVal condicion As String, ByVal groupby As String, ByVal having As String,
                                        ByVal ordenby As String, ByVal campo1 As String, ByVal campo2 As String, ByVal campo3 As String, ByVal campo4 As String,
                                        ByVal campo1Texto As String, ByVal campo2Texto As String, ByVal campo3Texto As String, ByVal campo4Texto As String) As DataTable
        Return CargarBuscadorGrilla(nombre_tabla, nombre_codigo, nombre_numcodigo, nombre_descripcion, codigo_empresa, orden, condicion, groupby, having, ordenby, campo1, campo2, campo3, campo4)
    End Function

    ''' <summary>Runs the statement that the control grid's caller hands in (ConsultaAgregar) to add what was chosen.</summary>
    Public Sub GrillaControlInsertar(ByVal consulta As String)
        If If(consulta, "").Trim <> "" Then EjecutarConParametros(consulta)
    End Sub

    ''' <summary>
    ''' The stock file of the hand-helds (Stock.txt), a row a product in fixed-width columns: family,
    ''' line, group, code, name, stock of all branches, package and its content, retail (customer type
    ''' 2) and wholesale (type 1) price, and the same prices of the branch named CHACO.
    ''' </summary>
    Public Function TraedatosPalmSTOCK(ByVal codEmpresa As Long) As DataTable
        Dim precio As String = "(SELECT TOP 1 PR.PRECIOVENTA FROM PRECIO PR LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND PR.CODTIPOCLIENTE = {0} AND {1} ORDER BY PR.CODSUCURSAL)"
        Dim local As String = "ISNULL(S.DESSUCURSAL, '') NOT LIKE '%CHACO%'", chaco As String = "S.DESSUCURSAL LIKE '%CHACO%'"
        Return Tabla_Parametros("SELECT LEFT(ISNULL(F.NUMFAMILIA, '') + SPACE(5), 5) AS FAMILIA, LEFT(ISNULL(L.NUMLINEA, '') + SPACE(5), 5) AS LINEA, LEFT(ISNULL(R.NUMRUBRO, '') + SPACE(5), 5) AS RUBRO, " &
            "LEFT(RTRIM(P.CODIGOBARRA) + SPACE(15), 15) AS CODIGOPRODUCTO, LEFT(RTRIM(P.DESPRODUCTO) + SPACE(40), 40) AS PRODUCTO, " &
            "RIGHT(SPACE(10) + CAST(CAST(ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO), 0) AS NUMERIC(18, 0)) AS VARCHAR(10)), 10) AS EXISTENCIA, " &
            "LEFT(ISNULL(UM.NUMMEDIDA, '') + SPACE(5), 5) AS EMBALAJE, RIGHT(SPACE(5) + CAST(CAST(ISNULL(P.STOCKPAQUETE, 1) AS NUMERIC(18, 0)) AS VARCHAR(5)), 5) AS CONTENIDOENEMBALAJE, " &
            "RIGHT(SPACE(5) + CAST(CAST(ISNULL(P.CANTIDADMAYORISTA, 1) AS NUMERIC(18, 0)) AS VARCHAR(5)), 5) AS CANTIDADENCAJA, " &
            String.Join(", ", {2, 1, 2, 1}.Select(Function(tipo, i) "RIGHT(SPACE(12) + CAST(CAST(ISNULL(" & String.Format(precio, tipo, If(i < 2, local, chaco)) & ", 0) AS NUMERIC(18, 0)) AS VARCHAR(12)), 12) AS " &
                                                                    {"PRECIOMINORISTA", "PRECIOMAYORISTA", "PRECIOMINORISTACHACO", "PRECIOMAYORISTACHACO"}(i))) &
            " FROM PRODUCTOS P LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "LEFT JOIN UNIDADMEDIDA UM ON UM.CODMEDIDA = P.CODMEDIDA WHERE P.CODEMPRESA = @EMPRESA AND ISNULL(P.PRODUCTOACTIVO, 1) = 1 ORDER BY P.CODIGOBARRA", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The route file of the hand-helds (Ruta.txt): each customer with its seller, address, phone,
    ''' credit limit and price list; the screen pads the columns.
    ''' </summary>
    Public Function TraedatosPalmRUTA(ByVal codEmpresa As Long) As DataTable
        Return Tabla_Parametros("SELECT RTRIM(ISNULL(V.NUMVENDEDOR, '')) AS CODIGOVENDEDOR, RTRIM(ISNULL(V.DESVENDEDOR, '')) AS NOMBREVENDEDOR, RTRIM(C.NUMCLIENTE) AS CODIGOCLIENTE, " &
            "LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS NOMBRECLIENTE, RTRIM(ISNULL(C.DIRECCION, '')) AS DIRECCION, RTRIM(ISNULL(C.TELEFONO, '')) AS TELEFONO, " &
            "CAST(CAST(ISNULL(C.LIMCREDITO, 0) AS NUMERIC(18, 0)) AS VARCHAR(20)) AS LIMITECREDITO, RTRIM(ISNULL(TL.NUMLISTA, '')) AS TIPOLISTA " &
            "FROM CLIENTES C LEFT JOIN VENDEDOR V ON V.CODVENDEDOR = C.CODVENDEDOR LEFT JOIN TIPOLISTA TL ON TL.CODLISTA = C.CODLISTA " &
            "WHERE C.CODEMPRESA = @EMPRESA ORDER BY V.NUMVENDEDOR, C.NUMCLIENTE", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' Generar Transferencias, negatives: the products with negative stock in the destination branch
    ''' are sent from the origin in one transfer of the voucher, as far as the origin's stock covers
    ''' each whole; the rows are the products it could not cover (their shortage and the origin's
    ''' stock). The dates, flags, birds and account do not change what is sent.
    ''' </summary>
    Public Function InsertarTransferenciasPorNegativos(ByVal desde As String, ByVal origen As Long, ByVal destino As Long, ByVal comprobante As Long, ByVal fechaDesde As String,
                                                       ByVal fechaHasta As String, ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal codEmpresa As Long, ByVal codUsuario As Long,
                                                       ByVal ip As String, ByVal codPollito As Object, ByVal codPollo As Object, ByVal cuenta As Object) As DataTable
        Dim faltantes As DataTable = Tabla_Parametros("SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, -D.CANTIDAD AS FALTANTE, " &
            "ISNULL(O.CANTIDAD, 0) AS DISPONIBLE FROM PRODUCTOSUCURSAL D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "LEFT JOIN PRODUCTOSUCURSAL O ON O.CODPRODUCTO = D.CODPRODUCTO AND O.CODSUCURSAL = @ORIGEN WHERE D.CODSUCURSAL = @DESTINO AND D.CANTIDAD < 0 AND P.CODEMPRESA = @EMPRESA " &
            "ORDER BY P.CODIGOBARRA", "@ORIGEN", origen, "@DESTINO", destino, "@EMPRESA", codEmpresa)
        Dim enviados As DataTable = faltantes.Clone
        For Each fila As DataRow In faltantes.Select("DISPONIBLE >= FALTANTE")
            enviados.ImportRow(fila)
            faltantes.Rows.Remove(fila)
        Next
        Transferir(origen, destino, comprobante, codEmpresa, codUsuario, enviados, "FALTANTE")
        faltantes.TableName = "NoGeneradas"
        Return faltantes
    End Function

    ''' <summary>
    ''' Generar Transferencias, production: what the slaughterhouse productions of the origin made in
    ''' the dates (condiciones on PM) is sent to the destination branch in one transfer of the voucher.
    ''' </summary>
    Public Function InsertarTransferenciasPorProduccion(ByVal desde As String, ByVal origen As Long, ByVal destino As Long, ByVal comprobante As Long, ByVal fechaDesde As String,
                                                        ByVal fechaHasta As String, ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal codEmpresa As Long, ByVal codUsuario As Long,
                                                        ByVal ip As String, ByVal codPollito As Object, ByVal codPollo As Object, ByVal cuenta As Object, ByVal condiciones As String) As Boolean
        Dim producido As DataTable = Tabla_Parametros("SELECT S.CODPRODUCTO, SUM(S.CANTIDAD) AS CANTIDAD FROM PRODUCCIONMATADERO PM INNER JOIN PRODUCCIONMATADEROSALIDA S ON S.CODPRODUCCION = PM.CODPRODUCCION " &
            "WHERE PM.CODSUCURSAL = @ORIGEN AND PM.CODEMPRESA = @EMPRESA " & condiciones & " GROUP BY S.CODPRODUCTO", "@ORIGEN", origen, "@EMPRESA", codEmpresa)
        If producido.Rows.Count = 0 Then Return False
        Return Transferir(origen, destino, comprobante, codEmpresa, codUsuario, producido, "CANTIDAD")
    End Function

    ''' <summary>
    ''' One transfer of the voucher from origen to destino with the products and quantities (the
    ''' column named) of the rows, numbered after the voucher's last, at the products' last cost;
    ''' the stock of both branches moves. Nothing when there are no rows.
    ''' </summary>
    Private Function Transferir(ByVal origen As Long, ByVal destino As Long, ByVal comprobante As Long, ByVal codEmpresa As Long, ByVal codUsuario As Long,
                                ByVal lineas As DataTable, ByVal cantidad As String) As Boolean
        If lineas.Rows.Count = 0 Then Return True
        Dim aux As New BD.ABD
        Dim conn As SqlConnection = aux.Abrir()
        Dim trans As SqlTransaction = conn.BeginTransaction()
        Try
            Dim cmd As New SqlCommand("SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANFERENCIA WITH (UPDLOCK, HOLDLOCK)", conn, trans)
            Dim codigo As Long = CLng(cmd.ExecuteScalar())
            cmd.CommandText = "INSERT INTO TRANFERENCIA (CODTRANSFERENCIA, CODEMPRESA, CODSUCURSAL, SUCURSALDESTINO, CODCOMPROBANTE, NUMTRANSFERENCIA, FECHATRANSFERENCIA, CODUSUARIO, FECGRA) " &
                "VALUES (@CODIGO, @EMPRESA, @ORIGEN, @DESTINO, @COMPROBANTE, (SELECT ISNULL(MAX(CAST(NUMTRANSFERENCIA AS NUMERIC(18, 0))), 0) + 1 FROM TRANFERENCIA WHERE CODCOMPROBANTE = @COMPROBANTE), " &
                "CAST(CONVERT(VARCHAR(10), GETDATE(), 112) AS DATETIME), @USUARIO, GETDATE())"
            For Each par In {New SqlParameter("@CODIGO", codigo), New SqlParameter("@EMPRESA", codEmpresa), New SqlParameter("@ORIGEN", origen), New SqlParameter("@DESTINO", destino),
                             New SqlParameter("@COMPROBANTE", comprobante), New SqlParameter("@USUARIO", codUsuario)}
                cmd.Parameters.Add(par)
            Next
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO TRANSFERENCIASDETALLE (CODTRANSFERENCIA, LINEANUMERO, CODPRODUCTO, CANTIDADTRANFERENCIA, COSTOULTIMO) " &
                "SELECT @CODIGO, @LINEA, CODPRODUCTO, @CANTIDAD, ISNULL(ULTIMOCOSTO, 0) FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO " &
                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @ORIGEN " &
                "IF EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @DESTINO) " &
                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @DESTINO " &
                "ELSE INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (@PRODUCTO, @DESTINO, @CANTIDAD)"
            cmd.Parameters.Add("@LINEA", SqlDbType.Int)
            cmd.Parameters.Add("@PRODUCTO", SqlDbType.Decimal)
            cmd.Parameters.Add("@CANTIDAD", SqlDbType.Decimal)
            For i As Integer = 0 To lineas.Rows.Count - 1
                cmd.Parameters("@LINEA").Value = i + 1
                cmd.Parameters("@PRODUCTO").Value = lineas.Rows(i)("CODPRODUCTO")
                cmd.Parameters("@CANTIDAD").Value = lineas.Rows(i)(cantidad)
                cmd.ExecuteNonQuery()
            Next
            trans.Commit()
            Return True
        Catch ex As Exception
            trans.Rollback()
            Return False
        Finally
            aux.Cerrar(conn)
        End Try
    End Function

    ''' <summary>
    ''' The values of a column of a table for a list (the combo boxes), under Descripcion: the rows
    ''' whose condition column meets the value; the condition ends in its operator's first sign
    ''' ("DESTIPOCLIENTE !" for all but that value).
    ''' </summary>
    Public Function RetornaListaComboBox(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, ByVal valor As String, ByVal codEmpresa As Long) As DataTable
        Return Tabla_Parametros("SELECT DISTINCT RTRIM(" & campo & ") AS Descripcion FROM " & tabla & " WHERE " & condicion & "= @VALOR AND CODEMPRESA = @EMPRESA ORDER BY 1",
                                "@VALOR", If(valor, ""), "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' Predeterminado's other rows: those of the company that are not the default (the priority
    ''' column is not 1), the first by code first, as the wedding list takes its currency.
    ''' </summary>
    Public Function NoPredeterminado(ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String, ByVal nombre_tabla As String,
                                     ByVal codigo_empresa As Long, Optional ByVal campo_prioridad As String = "PRIORIDAD") As DataSet
        Return EnDataSet(Tabla_Parametros("SELECT " & campo_codigo & ", RTRIM(" & campo_numero & ") AS " & campo_numero & ", RTRIM(" & campo_descripcion & ") AS " & campo_descripcion &
                                          " FROM " & nombre_tabla & " WHERE CODEMPRESA = @EMPRESA AND ISNULL(" & campo_prioridad & ", 0) <> 1 ORDER BY " & campo_codigo, "@EMPRESA", codigo_empresa))
    End Function

    ''' <summary>The suppliers (sub-agents) that share their hand-held's number (NUMEROTOL) with another, as an open reader.</summary>
    Public Function VerificaDuplicadosProveedores(ByVal codEmpresa As Long) As SqlDataReader
        Return Lector("SELECT P.NUMPROVEEDOR, P.APELLIDO, P.NUMEROTOL FROM PROVEEDOR P WHERE P.CODEMPRESA = @EMPRESA AND ISNULL(P.NUMEROTOL, '') <> '' " &
                      "AND (SELECT COUNT(*) FROM PROVEEDOR D WHERE D.NUMEROTOL = P.NUMEROTOL AND D.CODEMPRESA = P.CODEMPRESA) > 1 ORDER BY P.NUMEROTOL", codEmpresa)
    End Function

    ''' <summary>The customers whose hand-held's number (NUMEROTOL) a supplier also has, as an open reader.</summary>
    Public Function VerificaDuplicadosClientes(ByVal codEmpresa As Long) As SqlDataReader
        Return Lector("SELECT C.NUMCLIENTE, C.APELLIDO, P.NUMPROVEEDOR AS PROVEEDOR FROM CLIENTES C INNER JOIN PROVEEDOR P ON P.NUMEROTOL = C.NUMEROTOL AND P.CODEMPRESA = C.CODEMPRESA " &
                      "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.NUMEROTOL, '') <> '' ORDER BY C.NUMEROTOL", codEmpresa)
    End Function

    ''' <summary>
    ''' What a sale still allows to credit: its total less the credit notes in force (ESTADO 0) that
    ''' return it; 0 when the sale is not found.
    ''' </summary>
    Public Function SaldoNC(ByVal codVenta As Object) As Decimal
        Dim dt As DataTable = Tabla_Parametros("SELECT ISNULL(V.TOTALVENTA, 0) - ISNULL((SELECT SUM(D.TOTALDEVOLUCION) FROM DEVOLUCION D " &
            "WHERE D.CODVENTA = V.CODVENTA AND ISNULL(D.ESTADO, 0) = 0), 0) FROM VENTAS V WHERE V.CODVENTA = @VENTA", "@VENTA", Val(codVenta))
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
        Return CDec(dt.Rows(0)(0))
    End Function

    ''' <summary>
    ''' The company's quotes whose follow-up notice is not yet complete (FormTimer): the hours since
    ''' each was saved, the notice already given (ESTADOCORREO), whether a sale was made from it
    ''' (ESTADOPRESUPUESTO 1), its date, customer and seller.
    ''' </summary>
    Public Function Presupuesto(ByVal codEmpresa As Long) As DataTable
        Return Tabla_Parametros("SELECT P.CODPRESUPUESTO, DATEDIFF(HOUR, ISNULL(P.FECGRA, P.FECHAPRESUPUESTO), GETDATE()) AS CANTIHORAS, ISNULL(P.ESTADOCORREO, 0) AS ESTADOCORREO, " &
            "CASE WHEN EXISTS (SELECT 1 FROM VENTASPRESUPUESTO V WHERE V.CODPRESUPUESTO = P.CODPRESUPUESTO) THEN 1 ELSE 0 END AS ESTADOPRESUPUESTO, " &
            "P.FECHAPRESUPUESTO, ISNULL(P.CODCLIENTE, 0) AS CODCLIENTE, ISNULL(P.CODVENDEDOR, 0) AS CODVENDEDOR FROM PRESUPUESTOVENTAS P " &
            "WHERE P.CODEMPRESA = @EMPRESA AND ISNULL(P.ESTADO, 0) = 0 AND ISNULL(P.ESTADOCORREO, 0) < 2 AND P.FECHAPRESUPUESTO IS NOT NULL", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The quote's follow-up notice moves from the one it had (anterior) to estado.</summary>
    Public Sub ModiEstado(ByVal estado As Integer, ByVal codPresupuesto As Object, ByVal anterior As Integer)
        EjecutarConParametros("UPDATE PRESUPUESTOVENTAS SET ESTADOCORREO = @ESTADO WHERE CODPRESUPUESTO = @CODIGO AND ISNULL(ESTADOCORREO, 0) = @ANTERIOR",
                              "@ESTADO", estado, "@CODIGO", Val(codPresupuesto), "@ANTERIOR", anterior)
    End Sub

    ''' <summary>
    ''' A notice or movement of the day into the log that the daily mails list (MOVIMIENTOCORREO), of
    ''' its class (2: a quote's follow-up).
    ''' </summary>
    Public Sub insertarMovimiento(ByVal comprobante As String, ByVal numero As String, ByVal movimiento As String, ByVal estado As String, ByVal vendedor As String,
                                  ByVal cliente As String, ByVal fechaComprobante As String, ByVal numCliente As String, ByVal monto As String, ByVal observacion As String,
                                  ByVal clase As Integer)
        EjecutarConParametros("INSERT INTO MOVIMIENTOCORREO (CLASE, FECHA, COMPROBANTE, NUMERO, MOVIMIENTO, ESTADO, VENDEDOR, CLIENTE, FECHACOMPROBANTE, NUMCLIENTE, MONTO, OBSERVACION) " &
                              "VALUES (@CLASE, GETDATE(), @COMPROBANTE, @NUMERO, @MOVIMIENTO, @ESTADO, @VENDEDOR, @CLIENTE, @FECHACOMPROBANTE, @NUMCLIENTE, @MONTO, @OBSERVACION)",
                              "@CLASE", clase, "@COMPROBANTE", comprobante, "@NUMERO", numero, "@MOVIMIENTO", movimiento, "@ESTADO", estado, "@VENDEDOR", vendedor,
                              "@CLIENTE", cliente, "@FECHACOMPROBANTE", fechaComprobante, "@NUMCLIENTE", numCliente, "@MONTO", monto, "@OBSERVACION", observacion)
    End Sub

    ''' <summary>The log's rows of a class on the day (yyyy-MM-dd or dd/MM/yyyy), in the order they came.</summary>
    Private Function MovimientosDelDia(ByVal clase As Integer, ByVal fecha As String) As DataTable
        Return Tabla_Parametros("SELECT COMPROBANTE, NUMERO, MOVIMIENTO, ESTADO, VENDEDOR, CLIENTE, FECHACOMPROBANTE, NUMCLIENTE, MONTO, OBSERVACION FROM MOVIMIENTOCORREO " &
            "WHERE CLASE = @CLASE AND FECHA >= CAST(@FECHA AS DATETIME) AND FECHA < DATEADD(DAY, 1, CAST(@FECHA AS DATETIME)) ORDER BY FECHA", "@CLASE", clase, "@FECHA", fecha)
    End Function

    Public Function obtenermensajefac(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(1, fecha)
    End Function

    Public Function obtenermensajepre(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(2, fecha)
    End Function

    Public Function obtenermensajeaju(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(3, fecha)
    End Function

    Public Function obtenermensajenc(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(4, fecha)
    End Function

    Public Function obtenermensajeinve(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(5, fecha)
    End Function

    Public Function obtenermensajemp(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(6, fecha)
    End Function

    Public Function obtenermensajeREC(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(7, fecha)
    End Function

    Public Function obtenermensajeAJE(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(8, fecha)
    End Function

    Public Function obtenermensajeCIERRE(ByVal fecha As String) As DataTable
        Return MovimientosDelDia(9, fecha)
    End Function

    ''' <summary>Marks the day's mails of the hour as sent: True the first time, False when they already were.</summary>
    Public Function INSERTCONTROL(ByVal fecha As String, ByVal hora As String) As Boolean
        If Tabla_Parametros("SELECT 1 FROM CONTROLCORREO WHERE FECHA = @FECHA AND HORA = @HORA", "@FECHA", fecha, "@HORA", hora).Rows.Count > 0 Then Return False
        EjecutarConParametros("INSERT INTO CONTROLCORREO (FECHA, HORA) VALUES (@FECHA, @HORA)", "@FECHA", fecha, "@HORA", hora)
        Return True
    End Function

End Class
