''' <summary>
''' The promotions of a supplier's products (Promocion2): a discount for the products of
''' the supplier within ranges of line, family and rubro, between two dates (PROMOCIONPROVEEDOR).
''' </summary>
Partial Public Class Sentpromocion

    Private Const Promocion2 As String = "SELECT P.CODPROMOCION, P.CODPROVEEDOR, RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) AS PROVEEDOR, " &
        "P.CODLINEAD, RTRIM(LD.NUMLINEA) AS NUMLINEAD, RTRIM(LD.DESLINEA) AS DESLINEAD, P.CODLINEAH, RTRIM(LH.NUMLINEA) AS NUMLINEAH, RTRIM(LH.DESLINEA) AS DESLINEAH, " &
        "P.CODFAMILIAD, RTRIM(FD.NUMFAMILIA) AS NUMFAMILIAD, RTRIM(FD.DESFAMILIA) AS DESFAMILIAD, P.CODFAMILIAH, RTRIM(FH.NUMFAMILIA) AS NUMFAMILIAH, RTRIM(FH.DESFAMILIA) AS DESFAMILIAH, " &
        "P.CODRUBROD, RTRIM(RD.NUMRUBRO) AS NUMRUBROD, RTRIM(RD.DESRUBRO) AS DESRUBROD, P.CODRUBROH, RTRIM(RH.NUMRUBRO) AS NUMRUBROH, RTRIM(RH.DESRUBRO) AS DESRUBROH, " &
        "P.PROMOCION, CONVERT(VARCHAR(10), P.FECHAINICIO, 103) AS FECHAINICIO, CONVERT(VARCHAR(10), P.FECHAFIN, 103) AS FECHAFIN, " &
        "CAST(ISNULL(P.INACTIVO, 0) AS BIT) AS INACTIVO, CAST(ISNULL(P.IMPRESIONTOTAL, 0) AS BIT) AS IMPRESIONTOTAL FROM PROMOCIONPROVEEDOR P " &
        "LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR LEFT JOIN LINEA LD ON LD.CODLINEA = P.CODLINEAD LEFT JOIN LINEA LH ON LH.CODLINEA = P.CODLINEAH " &
        "LEFT JOIN FAMILIA FD ON FD.CODFAMILIA = P.CODFAMILIAD LEFT JOIN FAMILIA FH ON FH.CODFAMILIA = P.CODFAMILIAH " &
        "LEFT JOIN RUBRO RD ON RD.CODRUBRO = P.CODRUBROD LEFT JOIN RUBRO RH ON RH.CODRUBRO = P.CODRUBROH WHERE P.CODPROMOCION = @CODIGO"

    ''' <summary>The codes of the company's supplier promotions, in order.</summary>
    Public Function DsRecorrerCodProm(ByVal codEmpresa As Long) As DataTable
        Return objFuncion.Tabla_Parametros("SELECT CODPROMOCION FROM PROMOCIONPROVEEDOR WHERE CODEMPRESA = @EMPRESA ORDER BY CODPROMOCION", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The promotion with its supplier, the ends of its ranges (number and description) and its dates as dd/mm/yyyy.</summary>
    Public Function DsRecorrerDescripcionProm(ByVal codigo As Long) As DataTable
        Return objFuncion.Tabla_Parametros(Promocion2, "@CODIGO", codigo)
    End Function

    ''' <summary>A new promotion under the next code, which it returns (0 when nothing was saved).</summary>
    Public Function InsertarProm2(ByVal codProveedor As Object, ByVal fechaInicio As String, ByVal fechaFin As String, ByVal inactivo As Integer, ByVal lineaDesde As Object,
                                  ByVal lineaHasta As Object, ByVal familiaDesde As Object, ByVal familiaHasta As Object, ByVal rubroDesde As Object, ByVal rubroHasta As Object,
                                  ByVal promocion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal impresion As Integer) As Long
        Dim codigo As Long = CLng(objFuncion.Tabla_Parametros("SELECT ISNULL(MAX(CODPROMOCION), 0) + 1 FROM PROMOCIONPROVEEDOR").Rows(0)(0))
        If Not GrabarProm2("INSERT INTO PROMOCIONPROVEEDOR (CODPROMOCION, CODPROVEEDOR, FECHAINICIO, FECHAFIN, INACTIVO, CODLINEAD, CODLINEAH, CODFAMILIAD, CODFAMILIAH, " &
                           "CODRUBROD, CODRUBROH, PROMOCION, IMPRESIONTOTAL, CODUSUARIO, CODEMPRESA, FECGRA) VALUES (@CODIGO, @PROVEEDOR, @INICIO, @FIN, @INACTIVO, @LINEAD, " &
                           "@LINEAH, @FAMILIAD, @FAMILIAH, @RUBROD, @RUBROH, @PROMOCION, @IMPRESION, @USUARIO, @EMPRESA, GETDATE())", 1, 0, codigo, codProveedor, fechaInicio, fechaFin,
                           inactivo, lineaDesde, lineaHasta, familiaDesde, familiaHasta, rubroDesde, rubroHasta, promocion, codUsuario, codEmpresa, impresion) Then Return 0
        Return codigo
    End Function

    ''' <summary>The promotion takes the screen's supplier, dates, ranges and discount.</summary>
    Public Function ModificarProm2(ByVal codProveedor As Object, ByVal codigo As Long, ByVal fechaInicio As String, ByVal fechaFin As String, ByVal inactivo As Integer,
                                   ByVal lineaDesde As Object, ByVal lineaHasta As Object, ByVal familiaDesde As Object, ByVal familiaHasta As Object, ByVal rubroDesde As Object,
                                   ByVal rubroHasta As Object, ByVal promocion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal impresion As Integer) As Boolean
        Return GrabarProm2("UPDATE PROMOCIONPROVEEDOR SET CODPROVEEDOR = @PROVEEDOR, FECHAINICIO = @INICIO, FECHAFIN = @FIN, INACTIVO = @INACTIVO, CODLINEAD = @LINEAD, " &
                           "CODLINEAH = @LINEAH, CODFAMILIAD = @FAMILIAD, CODFAMILIAH = @FAMILIAH, CODRUBROD = @RUBROD, CODRUBROH = @RUBROH, PROMOCION = @PROMOCION, " &
                           "IMPRESIONTOTAL = @IMPRESION, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODPROMOCION = @CODIGO AND CODEMPRESA = @EMPRESA", 0, 1, codigo,
                           codProveedor, fechaInicio, fechaFin, inactivo, lineaDesde, lineaHasta, familiaDesde, familiaHasta, rubroDesde, rubroHasta, promocion, codUsuario, codEmpresa, impresion)
    End Function

    ''' <summary>The supplier promotion goes.</summary>
    Public Function EliminarProm(ByVal codigo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return objFuncion.EjecutarAuditado("DELETE FROM PROMOCIONPROVEEDOR WHERE CODPROMOCION = @CODIGO AND CODEMPRESA = @EMPRESA", "PROMOCIONPROVEEDOR", CStr(codigo), "",
                                           0, 0, 1, codUsuario, codEmpresa, "@CODIGO", codigo, "@EMPRESA", codEmpresa)
    End Function

    Private Function GrabarProm2(ByVal consulta As String, ByVal insertar As Byte, ByVal modificar As Byte, ByVal codigo As Long, ByVal codProveedor As Object, ByVal fechaInicio As String,
                                 ByVal fechaFin As String, ByVal inactivo As Integer, ByVal lineaDesde As Object, ByVal lineaHasta As Object, ByVal familiaDesde As Object,
                                 ByVal familiaHasta As Object, ByVal rubroDesde As Object, ByVal rubroHasta As Object, ByVal promocion As String, ByVal codUsuario As Long,
                                 ByVal codEmpresa As Long, ByVal impresion As Integer) As Boolean
        Dim porcentaje As Decimal
        Decimal.TryParse(promocion & "", Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, porcentaje)
        Return objFuncion.EjecutarAuditado(consulta, "PROMOCIONPROVEEDOR", CStr(codigo), "PROMOCION " & promocion, insertar, modificar, 0, codUsuario, codEmpresa,
                                           "@CODIGO", codigo, "@PROVEEDOR", Val(codProveedor & ""), "@INICIO", CDate(fechaInicio), "@FIN", CDate(fechaFin), "@INACTIVO", inactivo,
                                           "@LINEAD", Val(lineaDesde & ""), "@LINEAH", Val(lineaHasta & ""), "@FAMILIAD", Val(familiaDesde & ""), "@FAMILIAH", Val(familiaHasta & ""),
                                           "@RUBROD", Val(rubroDesde & ""), "@RUBROH", Val(rubroHasta & ""), "@PROMOCION", porcentaje, "@IMPRESION", impresion,
                                           "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

End Class
