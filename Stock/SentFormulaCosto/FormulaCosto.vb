Namespace SentFormulaCosto
''' <summary>
''' The cost formulas of the services (FORMULACOSTO, with its lines in FORMULACOSTODETALLE): for a
''' service product, the products and quantities that make its cost, in a currency with its rates,
''' numbered by a voucher of a branch. A formula moves no stock. The number asked for is kept unless
''' the voucher already has it, then the next free one is taken; the terminal's range (DETPC) is
''' left at the number used. Quantities and costs of the lines come as the screen shows them.
''' </summary>
Public Class FormulaCosto
    Public Function Insertar(ByVal codSucursalPertenece As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long,
                             ByVal codComprobante As Long, ByVal numero As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal codProducto As Long, ByVal totalCosto As String, ByVal detalles As DataTable, ByVal ip As String) As Long
        Return Sentencia.Grabar(Function(t)
                                    Dim codigo As Long = CLng(t.Escalar("SELECT ISNULL(MAX(CODFORMULA), 0) + 1 FROM FORMULACOSTO"))
                                    Dim libre As Long = CLng(Val(numero))
                                    Do While CInt(t.Escalar("SELECT COUNT(*) FROM FORMULACOSTO WHERE CODCOMPROBANTE = @COMPROBANTE AND NUMFORMULA = @NUMERO", "@COMPROBANTE", codComprobante, "@NUMERO", CStr(libre))) > 0
                                        libre += 1
                                    Loop
                                    t.Ejecutar("INSERT INTO FORMULACOSTO (CODFORMULA, NUMFORMULA, FECHAFORMULA, CODSUCURSAL, CODCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, TOTALCOSTO, CODEMPRESA, CODUSUARIO, FECGRA) " &
                                               "VALUES (@CODIGO, @NUMERO, @FECHA, @SUCURSAL, @COMPROBANTE, @MONEDA, @COTIZACION1, @COTIZACION2, @PRODUCTO, @TOTAL, @EMPRESA, @USUARIO, GETDATE())",
                                               Cabecera(codigo, CStr(libre), fecha, codSucursal, codComprobante, codMoneda, cotizacion1, cotizacion2, codProducto, totalCosto, codUsuario, "@EMPRESA", codEmpresa))
                                    Lineas(t, codigo, detalles)
                                    t.Ejecutar("UPDATE DETPC SET ULTIMO = @NUMERO WHERE IP = @IP AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE",
                                               "@NUMERO", libre, "@IP", ip & "", "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursalPertenece, "@COMPROBANTE", codComprobante)
                                    t.Auditar("Formula de Costo", CStr(libre), "Producto = " & codProducto & " Fecha = " & fecha & " Total = " & totalCosto, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa)
                                    Return codigo
                                End Function, 0)
    End Function

    ''' <summary>
    ''' The lines are replaced by the screen's.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long,
                              ByVal codComprobante As Long, ByVal numero As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal codProducto As Long, ByVal totalCosto As String, ByVal detalles As DataTable) As Boolean
        Return Sentencia.Grabar(Sub(t)
                                    t.Ejecutar("UPDATE FORMULACOSTO SET NUMFORMULA = @NUMERO, FECHAFORMULA = @FECHA, CODSUCURSAL = @SUCURSAL, CODCOMPROBANTE = @COMPROBANTE, CODMONEDA = @MONEDA, " &
                                               "COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, CODPRODUCTO = @PRODUCTO, TOTALCOSTO = @TOTAL, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODFORMULA = @CODIGO",
                                               Cabecera(codigo, numero, fecha, codSucursal, codComprobante, codMoneda, cotizacion1, cotizacion2, codProducto, totalCosto, codUsuario))
                                    t.Ejecutar("DELETE FROM FORMULACOSTODETALLE WHERE CODFORMULA = @CODIGO", "@CODIGO", codigo)
                                    Lineas(t, codigo, detalles)
                                    t.Auditar("Formula de Costo", numero, "Producto = " & codProducto & " Fecha = " & fecha & " Total = " & totalCosto, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa)
                                End Sub)
    End Function

    ''' <summary>
    ''' The formula and its lines; the other values only describe it in the audit row.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal codSucursal As Long, ByVal detalles As DataTable, ByVal linea As Integer, ByVal codEmpresa As Long, ByVal codComprobante As Long,
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalCosto As String, ByVal fecha As String, ByVal codMoneda As Long,
                             ByVal codUsuario As Long, ByVal numero As String) As Boolean
        Return Sentencia.Grabar(Sub(t)
                                    t.Ejecutar("DELETE FROM FORMULACOSTODETALLE WHERE CODFORMULA = @CODIGO DELETE FROM FORMULACOSTO WHERE CODFORMULA = @CODIGO", "@CODIGO", codigo)
                                    t.Auditar("Formula de Costo", numero, "Sucursal = " & codSucursal & " Fecha = " & fecha & " Total = " & totalCosto & " Lineas = " & detalles.Rows.Count, SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa)
                                End Sub)
    End Function

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("CODIGO", "SELECT CODFORMULA FROM FORMULACOSTO WHERE CODEMPRESA = @EMPRESA ORDER BY CODFORMULA", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The formulas of the branches that belong to the user's branch.
    ''' </summary>
    Public Function DsRecorrerCodigoSucursalPertenece(ByVal codEmpresa As Long, ByVal codSucursalPertenece As String) As DataTable
        Return Sentencia.Tabla("CODIGO", "SELECT CODFORMULA FROM FORMULACOSTO WHERE CODEMPRESA = @EMPRESA " &
                               "AND CODSUCURSAL IN (SELECT CODSUCURSAL FROM SUCURSAL WHERE CODSUCURSALPERTENECE = @PERTENECE) ORDER BY CODFORMULA",
                               "@EMPRESA", codEmpresa, "@PERTENECE", Val(codSucursalPertenece))
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return Sentencia.Tabla("DESCRIPCION", "SELECT F.CODFORMULA, F.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "F.CODCOMPROBANTE, ISNULL(RTRIM(TC.NUMTIPOCOMPRO), '') AS NUMTIPOCOMPRO, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " &
            "RTRIM(F.NUMFORMULA) AS NUMFORMULA, CONVERT(VARCHAR(10), F.FECHAFORMULA, 103) AS FECHAFORMULA, " &
            "F.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "F.CODMONEDA, ISNULL(RTRIM(M.NUMMONEDA), '') AS NUMMONEDA, ISNULL(RTRIM(M.DESMONEDA), '') AS DESMONEDA, F.COTIZACION1, F.COTIZACION2, F.TOTALCOSTO " &
            "FROM FORMULACOSTO F LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = F.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = F.CODCOMPROBANTE " &
            "LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = F.CODPRODUCTO LEFT JOIN MONEDA M ON M.CODMONEDA = F.CODMONEDA WHERE F.CODFORMULA = @CODIGO", "@CODIGO", codigo)
    End Function

    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        Return Sentencia.Tabla("DETALLE", "SELECT D.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODMONEDA, " &
            "D.CANTIDAD, D.COSTO, ISNULL(D.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, ISNULL(D.COSTOPROMEDIO, 0) AS COSTOPROMEDIO " &
            "FROM FORMULACOSTODETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODFORMULA = @CODIGO ORDER BY D.LINEANUMERO", "@CODIGO", codigo)
    End Function

    Public Function ProductoDatos(ByVal codProducto As Long) As DataTable
        Return New SentAjustes.Ajustes().ProductoDatos(codProducto)
    End Function

    Private Function Cabecera(ByVal codigo As Long, ByVal numero As String, ByVal fecha As String, ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal codMoneda As Long,
                              ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codProducto As Long, ByVal totalCosto As String, ByVal codUsuario As Long,
                              ByVal ParamArray otros() As Object) As Object()
        Return New Object() {"@CODIGO", codigo, "@NUMERO", numero & "", "@FECHA", fecha, "@SUCURSAL", codSucursal, "@COMPROBANTE", codComprobante, "@MONEDA", codMoneda,
                             "@COTIZACION1", Val(cotizacion1), "@COTIZACION2", Val(cotizacion2), "@PRODUCTO", codProducto, "@TOTAL", Val(totalCosto), "@USUARIO", codUsuario}.Concat(otros).ToArray()
    End Function

    Private Sub Lineas(ByVal t As Sentencia, ByVal codigo As Long, ByVal detalles As DataTable)
        For i As Integer = 0 To detalles.Rows.Count - 1
            Dim fila As DataRow = detalles.Rows(i)
            t.Ejecutar("INSERT INTO FORMULACOSTODETALLE (CODFORMULA, LINEANUMERO, CODPRODUCTO, CANTIDAD, COSTO, ULTIMOCOSTO, COSTOPROMEDIO) " &
                       "VALUES (@CODIGO, @LINEA, @PRODUCTO, @CANTIDAD, @COSTO, @ULTIMOCOSTO, @COSTOPROMEDIO)",
                       "@CODIGO", codigo, "@LINEA", i, "@PRODUCTO", fila("CodProducto"), "@CANTIDAD", Sentencia.Numero(fila("Cantidad")), "@COSTO", Sentencia.Numero(fila("Costo")),
                       "@ULTIMOCOSTO", Sentencia.Numero(fila("UltimoCosto")), "@COSTOPROMEDIO", Sentencia.Numero(fila("Costopromedio")))
        Next
    End Sub
End Class
End Namespace
