Namespace SentProcesarInventario
''' <summary>
''' The inventory process: the book stock of a branch, product by product, is recorded as a general
''' inventory (INVENTARIO and INVENTARIODETALLE, open, to be counted and closed by the inventory
''' screens), numbered by the inventory voucher's range of terminal 099 (DETPC), with the voucher,
''' subdiary, section and concept it is processed under.
''' </summary>
Public Class ProcesarInventario
    ''' <summary>
    ''' The terminal whose range numbers the processed inventories.
    ''' </summary>
    Private Const TERMINAL As String = "099"

    ''' <summary>
    ''' The stock of every product that updates stock, in each branch (CODSUCURSAL, CODPRODUCTO,
    ''' CANTIDAD, COSTOPP).
    ''' </summary>
    Public Function RecuperarDatos() As DataTable
        Return Sentencia.Tabla("DATOS", "SELECT PS.CODSUCURSAL, PS.CODPRODUCTO, ISNULL(PS.CANTIDAD, 0) AS CANTIDAD, ISNULL(P.COSTOPP, 0) AS COSTOPP " &
                               "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO WHERE ISNULL(P.ACTUALIZARSTOCK, 1) = 1 " &
                               "ORDER BY PS.CODSUCURSAL, PS.CODPRODUCTO")
    End Function

    ''' <summary>
    ''' Records the rows of datos of the branch as a new inventory: its code, or 0 when it could not
    ''' be written.
    ''' </summary>
    Public Function ProcesarInventario(ByVal codSucursal As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As Integer, ByVal codComprobante As Integer, ByVal codSubdiario As Integer,
                                       ByVal nroSeccion As Integer, ByVal datos As DataTable, ByVal codConcepto As Integer) As Long
        Return Sentencia.Grabar(Function(t)
                                    Dim codigo As Long = CLng(t.Escalar("SELECT ISNULL(MAX(CODINVENTARIO), 0) + 1 FROM INVENTARIO"))
                                    Dim numero As Long = CLng(t.Escalar("SELECT ISNULL(MAX(ULTIMO), 0) + 1 FROM DETPC WHERE IP = @IP AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE",
                                                                        "@IP", TERMINAL, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal, "@COMPROBANTE", codComprobante))
                                    t.Ejecutar("INSERT INTO INVENTARIO (CODINVENTARIO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMINVENTARIO, FECHAINVENTARIO, TIPOINVENTARIO, ESTADO, " &
                                               "CODSUBDIARIO, NROSECCION, CODCONCEPTO, FECGRA) VALUES (@CODIGO, @USUARIO, @EMPRESA, @SUCURSAL, @COMPROBANTE, @NUMERO, @HOY, 1, 0, @SUBDIARIO, @SECCION, @CONCEPTO, GETDATE()) " &
                                               "UPDATE DETPC SET ULTIMO = @NUMERO WHERE IP = @IP AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE",
                                               "@CODIGO", codigo, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal, "@COMPROBANTE", codComprobante, "@NUMERO", numero,
                                               "@HOY", Today, "@SUBDIARIO", codSubdiario, "@SECCION", nroSeccion, "@CONCEPTO", codConcepto, "@IP", TERMINAL)
                                    For Each fila As DataRow In datos.Select("CODSUCURSAL = " & codSucursal)
                                        t.Ejecutar("INSERT INTO INVENTARIODETALLE (CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, FECGRA) VALUES (@PRODUCTO, @CODIGO, @CANTIDAD, @COSTO, GETDATE())",
                                                   "@PRODUCTO", fila("CODPRODUCTO"), "@CODIGO", codigo, "@CANTIDAD", fila("CANTIDAD"), "@COSTO", fila("COSTOPP"))
                                    Next
                                    t.Auditar("Procesar Inventario", CStr(numero), "Sucursal = " & codSucursal & " Productos = " & datos.Select("CODSUCURSAL = " & codSucursal).Length,
                                              SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa)
                                    Return codigo
                                End Function, 0)
    End Function
End Class
End Namespace
