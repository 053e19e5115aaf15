Imports System.Data.SqlClient

''' <summary>
''' What the pharmacy and manual sale screens (VentasFarmacia, VentasFarmaciaManuales, VentasManual)
''' read and write of a sale beside the counter sale's: its doctor, cost centre and clinic of
''' origin, the bank deposits of its collection, the social support (APOYOSOCIAL) that a customer
''' has for a product and that the sale takes up, and its lines sent to a cost centre.
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The sale with its collection as insertar saves it (header, lines, stock, instalments, the
    ''' income's payment lines, cheques, cards and credit notes; nroTimbrado as its NROTIMBRADO),
    ''' then its doctor and cost centre, its deposits and the social support it takes up
    ''' (DatosFarmacia). The new sale's code, 0 when nothing was saved.
    ''' </summary>
    Public Function insertarConCobroFarmacia(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long,
                                             ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                             ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                                             ByVal codvendedor As Integer, ByVal codMedico As Long, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable,
                                             ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String,
                                             ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long,
                                             ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String,
                                             ByVal numSucursalPertenece As String, ByVal nroTimbrado As String, ByVal numCaja As Long, ByVal vuelto As String, ByVal codCentro As Long,
                                             ByVal dtFormaCobro As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal dtDeposito As DataTable,
                                             ByVal codCobrador As String, ByVal stocknegativo As String, ByVal codApoyo As Long, ByVal Timbrado As String, ByVal IVA_VENTAS As String,
                                             ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, Optional ByVal codPedido As String = "0",
                                             Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long
        Dim codVenta As Long = insertar(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2,
                                        total_exenta, total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, detalles, detcobranza,
                                        modalidad, codigo_ip, tipoprecio, direnvio, codigo_ip2, codCompro, comisionprofesional, codClienteprofesional, codruta, codcondicion,
                                        codlista, codchofer, numSucursal, promedioComision, numSucursalPertenece, nroTimbrado, numCaja, vuelto, dtFormaCobro, dtCheque,
                                        dtTarjeta, dtNotaCredito, codCobrador, stocknegativo, Timbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS,
                                        codPedido, codpresupuesto, entregado, cuotas)
        If codVenta <> 0 Then DatosFarmacia(codVenta, codMedico, 0, codCentro, 0, "", Nothing, dtDeposito, {codApoyo})
        Return codVenta
    End Function

    ''' <summary>
    ''' The manual sale (VentasManual): the pharmacy sale, with its technical doctor, its clinic of
    ''' origin (code and name), its remark, and every social support its lines took up (apoyos'
    ''' CodApoyo besides codApoyo).
    ''' </summary>
    Public Function insertarConCobroManual(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long,
                                           ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                           ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                                           ByVal codvendedor As Integer, ByVal codMedico As Long, ByVal codMedicoTecnico As Long, ByVal estado As Integer, ByVal tipoVenta As String,
                                           ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer,
                                           ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String,
                                           ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String,
                                           ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal nroTimbrado As String, ByVal numCaja As Long, ByVal vuelto As String,
                                           ByVal codCentro As Long, ByVal dtFormaCobro As DataTable, ByVal dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtDeposito As DataTable,
                                           ByVal dtNotaCredito As DataTable, ByVal apoyos As DataTable, ByVal codCobrador As String, ByVal stocknegativo As String, ByVal codApoyo As Long,
                                           ByVal Timbrado As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String,
                                           ByVal codClinica As Long, ByVal clinica As String, ByVal codPedido As String, ByVal codpresupuesto As Long, ByVal entregado As Long,
                                           ByVal cuotas2 As Long, ByVal cuotas As String, ByVal observacion As String) As Long
        Dim codVenta As Long = insertarConCobroFarmacia(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2,
                                                        total_exenta, total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, codMedico, estado, tipoVenta,
                                                        detalles, detcobranza, modalidad, codigo_ip, tipoprecio, direnvio, codigo_ip2, codCompro, comisionprofesional,
                                                        codClienteprofesional, codruta, codcondicion, codlista, codchofer, numSucursal, promedioComision, numSucursalPertenece,
                                                        nroTimbrado, numCaja, vuelto, codCentro, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, dtDeposito, codCobrador,
                                                        stocknegativo, codApoyo, Timbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, codPedido, codpresupuesto,
                                                        entregado, cuotas)
        If codVenta <> 0 Then
            Dim codigos As New List(Of Long)
            If apoyos IsNot Nothing AndAlso apoyos.Columns.Contains("CodApoyo") Then
                For Each fila As DataRow In apoyos.Rows
                    If fila.RowState <> DataRowState.Deleted Then codigos.Add(CLng(Val(fila("CodApoyo") & "")))
                Next
            End If
            DatosFarmacia(codVenta, codMedico, codMedicoTecnico, codCentro, codClinica, clinica, observacion, Nothing, codigos.ToArray)
        End If
        Return codVenta
    End Function

    ''' <summary>
    ''' The sale changed as Modificar changes it (its Timbrado and quote as given), then its doctor
    ''' and cost centre, and the remark of the manual sale (the pharmacy screens hand 0 there: none).
    ''' </summary>
    Public Function Modificar(ByVal cod_venta As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long,
                              ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                              ByVal codvendedor As Integer, ByVal codMedico As Long, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable,
                              ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer,
                              ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long,
                              ByVal codchofer As Long, ByVal numSucursal As Integer, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal codCentro As Long,
                              ByVal observacion As String, ByVal Timbrado As String, Optional ByVal codpresupuesto As Long = 0) As Boolean
        If Not Modificar(cod_venta, codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2, total_exenta,
                         total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, detalles, detcobranza, modalidad, codigo_ip, tipoprecio,
                         direnvio, codigo_ip2, codCompro, comisionprofesional, codClienteprofesional, codruta, codcondicion, codlista, codchofer, numSucursal, promedioComision,
                         numSucursalPertenece, Timbrado, codpresupuesto) Then Return False
        DatosFarmacia(cod_venta, codMedico, -1, codCentro, -1, Nothing, If(observacion = "0", Nothing, observacion), Nothing, {})
        Return True
    End Function

    ''' <summary>
    ''' What the pharmacy sale keeps beside the sale: its doctor and cost centre, the technical
    ''' doctor and the clinic (left as they are when -1, and the clinic's name and the remark when
    ''' Nothing), the deposits of its income (CAJADEPOSITOS, by the lines of dtDeposito) and the
    ''' social supports it takes up (APOYOSOCIAL.CODVENTA). One transaction.
    ''' </summary>
    Private Sub DatosFarmacia(ByVal codVenta As Long, ByVal codMedico As Long, ByVal codMedicoTecnico As Long, ByVal codCentro As Long, ByVal codClinica As Long,
                              ByVal clinica As String, ByVal observacion As String, ByVal dtDeposito As DataTable, ByVal codApoyos() As Long)
        Dim cn As SqlConnection = ser.Abrir()
        Dim tr As SqlTransaction = cn.BeginTransaction()
        Try
            Dim ejecutar = Sub(consulta As String, valores() As Object)
                               Dim comando As New SqlCommand(consulta, cn, tr)
                               For i As Integer = 0 To valores.Length - 2 Step 2
                                   comando.Parameters.AddWithValue(CStr(valores(i)), If(valores(i + 1), DBNull.Value))
                               Next
                               comando.ExecuteNonQuery()
                           End Sub
            ejecutar("UPDATE VENTAS SET CODMEDICO = @MEDICO, CODCENTRO = @CENTRO, " &
                     "CODMEDICOTECNICO = CASE WHEN @TECNICO = -1 THEN CODMEDICOTECNICO ELSE @TECNICO END, " &
                     "CODCLINICA = CASE WHEN @CODCLINICA = -1 THEN CODCLINICA ELSE @CODCLINICA END, " &
                     "CLINICAORIGEN = ISNULL(@CLINICA, CLINICAORIGEN), OBSERVACION = ISNULL(@OBSERVACION, OBSERVACION) WHERE CODVENTA = @VENTA",
                     {"@MEDICO", codMedico, "@CENTRO", codCentro, "@TECNICO", codMedicoTecnico, "@CODCLINICA", codClinica, "@CLINICA", clinica,
                      "@OBSERVACION", observacion, "@VENTA", codVenta})
            If dtDeposito IsNot Nothing Then
                For Each deposito As DataRow In dtDeposito.Rows
                    ejecutar("INSERT INTO CAJADEPOSITOS (CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCUENTA, NUMDEPOSITO, CODTIPOCREDITO, FECHA) " &
                             "SELECT @LINEA, MAX(CODINGRESO), @BANCO, @CUENTA, @NUMERO, @TIPO, @FECHA FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = @VENTA",
                             {"@LINEA", deposito("Linea"), "@BANCO", deposito("CodBanco"), "@CUENTA", deposito("NumCuenta"), "@NUMERO", deposito("Numero"),
                              "@TIPO", deposito("CodTipoCredito"), "@FECHA", deposito("Fecha"), "@VENTA", codVenta})
                Next
            End If
            For Each codApoyo As Long In codApoyos
                If codApoyo <> 0 Then ejecutar("UPDATE APOYOSOCIAL SET CODVENTA = @VENTA WHERE CODAPOYO = @APOYO", {"@VENTA", codVenta, "@APOYO", codApoyo})
            Next
            tr.Commit()
        Catch ex As Exception
            tr.Rollback()
            MsgBox(ex.Message)
        Finally
            ser.Cerrar(cn)
        End Try
    End Sub

    ''' <summary>The deposits of an income (CAJADEPOSITOS) in the columns of the screens' dtDeposito.</summary>
    Public Function DsRecorrerDeposito(ByVal codIngreso As Long) As DataTable
        Dim depositos As DataTable = Leer("SELECT D.CODFORMACOBRO AS Linea, D.CODBANCO AS CodBanco, RTRIM(ISNULL(B.DESBANCO, '')) AS Banco, D.NUMCUENTA AS NumCuenta, " &
                                          "D.NUMDEPOSITO AS Numero, D.CODTIPOCREDITO AS CodTipoCredito, D.FECHA AS Fecha FROM CAJADEPOSITOS D " &
                                          "LEFT JOIN BANCO B ON B.CODBANCO = D.CODBANCO WHERE D.CODINGRESO = @INGRESO ORDER BY D.CODFORMACOBRO", "@INGRESO", codIngreso).Tables(0)
        depositos.TableName = "dtDeposito"
        depositos.PrimaryKey = {depositos.Columns("Linea")}
        Return depositos
    End Function

    ''' <summary>
    ''' The sale's header as DsRecorrerDescripcion reads it, with its doctor (CODMEDICO, NUMMEDICO,
    ''' DESMEDICO), its cost centre (CODCENTRO, NUMCENTRO, DESCENTRO) and its clinic of origin.
    ''' </summary>
    Public Function DsRecorrerDescripcionFarma(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        Dim ds As DataSet = DsRecorrerDescripcion(codigo_de_busqueda, codigo_empresa)
        Dim farmacia As DataTable = Leer("SELECT ISNULL(V.CODMEDICO, 0) AS CODMEDICO, RTRIM(ISNULL(ME.NUMMEDICO, '')) AS NUMMEDICO, RTRIM(ISNULL(ME.DESMEDICO, '')) AS DESMEDICO, " &
                                         "ISNULL(V.CODCENTRO, 0) AS CODCENTRO, RTRIM(ISNULL(CC.NUMCENTRO, '')) AS NUMCENTRO, RTRIM(ISNULL(CC.DESCENTRO, '')) AS DESCENTRO, " &
                                         "RTRIM(ISNULL(V.CLINICAORIGEN, '')) AS CLINICAORIGEN FROM VENTAS V LEFT JOIN MEDICO ME ON ME.CODMEDICO = V.CODMEDICO " &
                                         "LEFT JOIN CENTROCOSTO CC ON CC.CODCENTRO = V.CODCENTRO WHERE V.CODVENTA = @VENTA", "@VENTA", codigo_de_busqueda).Tables(0)
        Dim cabecera As DataTable = ds.Tables(0)
        For Each columna As DataColumn In farmacia.Columns
            If Not cabecera.Columns.Contains(columna.ColumnName) Then cabecera.Columns.Add(columna.ColumnName, columna.DataType)
        Next
        If farmacia.Rows.Count > 0 Then
            For Each fila As DataRow In cabecera.Rows
                For Each columna As DataColumn In farmacia.Columns
                    fila(columna.ColumnName) = farmacia.Rows(0)(columna)
                Next
            Next
        End If
        Return ds
    End Function

    ''' <summary>The sale's lines sent to a cost centre (VENTASAJUSTE).</summary>
    Public Function DsRecorrerDetalleAjustes(ByVal codVenta As Long) As DataTable
        Dim ajustes As DataTable = Leer("SELECT CODPRODUCTO, CODCENTRO FROM VENTASAJUSTE WHERE CODVENTA = @VENTA", "@VENTA", codVenta).Tables(0)
        ajustes.TableName = "detAjustes"
        Return ajustes
    End Function

    ''' <summary>Not 0 when the product keeps stock (PRODUCTOS.ACTUALIZARSTOCK), whose branch stock the screens check; 0 for a service.</summary>
    Public Function ProductoServicio(ByVal codProducto As Object) As Decimal
        Dim filas As DataTable = Leer("SELECT ISNULL(ACTUALIZARSTOCK, 0) FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO", "@PRODUCTO", Val(codProducto & "")).Tables(0)
        Return If(filas.Rows.Count = 0, 0D, CDec(filas.Rows(0)(0)))
    End Function

    ''' <summary>
    ''' The social supports (CODAPOYO) that the customer has for the product at the branch on the
    ''' sale's date (dd/MM/yyyy) and that no sale has taken up yet.
    ''' </summary>
    Public Function ExisteApoyoSocial(ByVal codProducto As Object, ByVal fecha As String, ByVal codCliente As Long, ByVal codSucursal As Object) As SqlDataReader
        Return Lector("SELECT CODAPOYO FROM APOYOSOCIAL WHERE CODPRODUCTO = @PRODUCTO AND CODCLIENTE = @CLIENTE AND CODSUCURSAL = @SUCURSAL AND CODVENTA IS NULL " &
                      "AND CONVERT(VARCHAR(10), FECHA, 103) = @FECHA ORDER BY CODAPOYO",
                      "@PRODUCTO", Val(codProducto & ""), "@CLIENTE", codCliente, "@SUCURSAL", Val(codSucursal & ""), "@FECHA", If(fecha, "").Trim)
    End Function

    ''' <summary>The first of those supports (ExisteApoyoSocial), 0 when there is none.</summary>
    Public Function RecuperaApoyoSocial(ByVal codProducto As Object, ByVal fecha As String, ByVal codCliente As Object, ByVal codSucursal As Object) As Long
        Using lector As SqlDataReader = ExisteApoyoSocial(codProducto, fecha, CLng(Val(codCliente & "")), codSucursal)
            Return If(lector.Read(), CLng(lector("CODAPOYO")), 0)
        End Using
    End Function

    ''' <summary>
    ''' A support's lines as the sale's discount lines: the product it is for (CODPRODUCTOAPOYO,
    ''' CODIGOBARRAAPOYO, DESPRODUCTOAPOYO, CODMONEDAPRODUCTOAPOYO) and each supplier's amount
    ''' (PRECIOVENTA), which the screens put in as a negative price.
    ''' </summary>
    Public Function ApoyoSocialDetalle(ByVal codApoyo As Object) As SqlDataReader
        Return Lector("SELECT P.CODPRODUCTO AS CODPRODUCTOAPOYO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRAAPOYO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTOAPOYO, " &
                      "P.CODMONEDA AS CODMONEDAPRODUCTOAPOYO, ISNULL(D.MONTO, 0) AS PRECIOVENTA FROM APOYOSOCIAL A " &
                      "INNER JOIN APOYOSOCIALDETALLE D ON D.CODAPOYO = A.CODAPOYO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = A.CODPRODUCTO " &
                      "WHERE A.CODAPOYO = @APOYO ORDER BY D.LINEANUMERO", "@APOYO", Val(codApoyo & ""))
    End Function

End Class
