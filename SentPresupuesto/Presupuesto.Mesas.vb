Imports System.Data.SqlClient

''' <summary>
''' A restaurant table's account (the table screens MesaDetalle, MesaDetalleRapida, Mesarapida):
''' the open estimate (ESTADO 0) of the table's customer, whose seller is the waiter, and its lines
''' as the screen keeps them (what was ordered, its kitchen order and, once invoiced, its sale).
''' </summary>
Partial Public Class Presupuesto

    ''' <summary>Opens the table: a new estimate of the customer in the branch for the waiter, dated now. Its code, 0 when it was not saved.</summary>
    Public Function GenerarPresupuestoParaMesa(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codCliente As Long, ByVal codVendedor As Long) As Long
        Dim codigo As Long = 0
        funcion.EnTransaccion(Function(comando)
                                  comando.CommandText = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPRESUPUESTO), 0) + 1 FROM PRESUPUESTOVENTAS WITH (UPDLOCK, HOLDLOCK)) " &
                                      "INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, FECHAPRESUPUESTO, ESTADO, FECGRA) " &
                                      "VALUES (@CODIGO, @USUARIO, @EMPRESA, @SUCURSAL, @CLIENTE, @VENDEDOR, GETDATE(), 0, GETDATE()) SELECT @CODIGO"
                                  comando.Parameters.AddWithValue("@USUARIO", codUsuario)
                                  comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
                                  comando.Parameters.AddWithValue("@SUCURSAL", codSucursal)
                                  comando.Parameters.AddWithValue("@CLIENTE", codCliente)
                                  comando.Parameters.AddWithValue("@VENDEDOR", codVendedor)
                                  codigo = CLng(comando.ExecuteScalar())
                                  Return True
                              End Function)
        Return codigo
    End Function

    ''' <summary>The table's estimate, with nothing ordered, goes with its lines: the table is free again.</summary>
    Public Function EliminarPresupuestoGeneradoParaMesa(ByVal codPresupuesto As Long) As Boolean
        Return funcion.EnTransaccion(Function(comando)
                                         comando.CommandText = "DELETE FROM PRESUPUESTOVENTASDETALLE WHERE CODPRESUPUESTO = @PRESUPUESTO " &
                                                               "DELETE FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = @PRESUPUESTO AND ESTADO = 0"
                                         comando.Parameters.AddWithValue("@PRESUPUESTO", codPresupuesto)
                                         comando.ExecuteNonQuery()
                                         Return True
                                     End Function)
    End Function

    ''' <summary>
    ''' The table's estimate takes its totals (as the screen hands them: exempt and discount as
    ''' typed, taxed and VAT with a decimal point) and the screen's lines (detalles: CodProducto,
    ''' CodMoneda, Cantidad, the prices, CostoUltimo, PorIva, PorDesc, Porcencomi as typed;
    ''' ComandaNumero, and CodVenta and LineaNumeroVenta once invoiced) in place of the ones it had.
    ''' </summary>
    Public Function ActualizarPresupuestoGeneradoParaMesa(ByVal codPresupuesto As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal totalExenta As String,
                                                          ByVal totalGravada As String, ByVal totalIva As String, ByVal totalDescuento As String, ByVal porcentajeDescuento As Decimal,
                                                          ByVal detalles As DataTable, ByVal codMoneda As Long) As Boolean
        Return funcion.EnTransaccion(
            Function(comando)
                comando.CommandText = "UPDATE PRESUPUESTOVENTAS SET TOTALEXENTA = @EXENTA, TOTALGRAVADA = @GRAVADA, TOTALIVA = @IVA, TOTALDESCUENTO = @DESCUENTO, " &
                                      "PORCENTAJEDESCUENTO = @PORCENTAJE, CODUSUARIO = @USUARIO WHERE CODPRESUPUESTO = @PRESUPUESTO AND CODEMPRESA = @EMPRESA " &
                                      "DELETE FROM PRESUPUESTOVENTASDETALLE WHERE CODPRESUPUESTO = @PRESUPUESTO"
                comando.Parameters.AddWithValue("@EXENTA", Numero(totalExenta))
                comando.Parameters.AddWithValue("@GRAVADA", Val(totalGravada))
                comando.Parameters.AddWithValue("@IVA", Val(totalIva))
                comando.Parameters.AddWithValue("@DESCUENTO", Numero(totalDescuento))
                comando.Parameters.AddWithValue("@PORCENTAJE", porcentajeDescuento)
                comando.Parameters.AddWithValue("@USUARIO", codUsuario)
                comando.Parameters.AddWithValue("@PRESUPUESTO", codPresupuesto)
                comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
                If comando.ExecuteNonQuery() = 0 Then Return False
                comando.CommandText = "INSERT INTO PRESUPUESTOVENTASDETALLE (CODPRESUPUESTO, CODPRODUCTO, CODMONEDA, CANTIDAD, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, " &
                                      "COSTOULTIMO, IVA, DESCUENTO, PORCENCOMI, LINEANUMERO, COMANDANUMERO, CODVENTA, LINEANUMEROVENTA) VALUES (@PRESUPUESTO, @PRODUCTO, @MONEDA, " &
                                      "@CANTIDAD, @BRUTO, @NETO, @LISTA, @COSTO, @PORIVA, @PORDESC, @PORCOMI, @LINEA, @COMANDA, @VENTA, @LINEAVENTA)"
                For linea As Integer = 0 To detalles.Rows.Count - 1
                    Dim fila As DataRow = detalles.Rows(linea)
                    comando.Parameters.Clear()
                    comando.Parameters.AddWithValue("@PRESUPUESTO", codPresupuesto)
                    comando.Parameters.AddWithValue("@PRODUCTO", Val(fila("CodProducto")))
                    comando.Parameters.AddWithValue("@MONEDA", Val(fila("CodMoneda")))
                    For Each par As String() In {({"@CANTIDAD", "Cantidad"}), ({"@BRUTO", "Precioventabruto"}), ({"@NETO", "Precioventaneto"}), ({"@LISTA", "Precioventalista"}),
                                                 ({"@COSTO", "CostoUltimo"}), ({"@PORIVA", "PorIva"}), ({"@PORDESC", "PorDesc"}), ({"@PORCOMI", "Porcencomi"})}
                        comando.Parameters.AddWithValue(par(0), Numero(CStr(If(IsDBNull(fila(par(1))), "0", fila(par(1))))))
                    Next
                    comando.Parameters.AddWithValue("@LINEA", linea)
                    comando.Parameters.AddWithValue("@COMANDA", If(IsDBNull(fila("ComandaNumero")), "", fila("ComandaNumero")))
                    comando.Parameters.AddWithValue("@VENTA", If(Val(fila("CodVenta") & "") = 0, CObj(DBNull.Value), fila("CodVenta")))
                    comando.Parameters.AddWithValue("@LINEAVENTA", If(Val(fila("CodVenta") & "") = 0, CObj(DBNull.Value), fila("LineaNumeroVenta")))
                    comando.ExecuteNonQuery()
                Next
                comando.Parameters.Clear()
                auditoria.InsertarTabla("Mesa", CStr(codPresupuesto), "Lineas: " & detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, comando)
                Return True
            End Function)
    End Function

    ''' <summary>An amount as the screens type it (es-PY: dots for thousands, a comma for decimals).</summary>
    Private Shared Function Numero(ByVal texto As String) As Decimal
        Return CDec(Val(If(texto, "0").Replace(".", "").Replace(",", ".")))
    End Function

End Class
