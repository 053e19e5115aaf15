Imports System.Data.SqlClient

Partial Public Class Funcion

    ''' <summary>
    ''' The number of the company's rows whose two columns hold the two values (the year's comparison
    ''' of a branch, COMPARATIVOANUAL's SUCURSAL and ANIO), for the screens that refuse a repeat.
    ''' </summary>
    Public Function Validar_Tabla_Doble(ByVal campo1 As String, ByVal campo2 As String, ByVal nombre_tabla As String, ByVal valor1 As String, ByVal valor2 As String, ByVal codigo_empresa As Long) As Long
        Return CLng(Tabla_Parametros("SELECT COUNT(*) FROM " & nombre_tabla & " WHERE " & campo1 & " = @VALOR1 AND " & campo2 & " = @VALOR2 AND CODEMPRESA = @EMPRESA",
                                     "@VALOR1", If(valor1, "").Trim, "@VALOR2", If(valor2, "").Trim, "@EMPRESA", codigo_empresa).Rows(0)(0))
    End Function

    ''' <summary>
    ''' The code of the variable cost (COSTOVARIABLELISTA) of the product, cost centre and branch for
    ''' those dates (dd/mm/yyyy), which Costo Variable updates; 0 when there is none.
    ''' </summary>
    Public Function getCodigoCostoVariable(ByVal codProducto As Object, ByVal codCentro As Object, ByVal codSucursal As Object, ByVal fechaInicio As String, ByVal fechaFin As String) As Long
        Dim filas As DataTable = Tabla_Parametros("SELECT MAX(CODCOSTOVARIABLE) FROM COSTOVARIABLELISTA WHERE CODPRODUCTO = @PRODUCTO AND CODCENTRO = @CENTRO AND CODSUCURSAL = @SUCURSAL " &
                                                  "AND FECHAINI = CONVERT(DATETIME, @INICIO, 103) AND FECHAFIN = CONVERT(DATETIME, @FIN, 103)",
                                                  "@PRODUCTO", Val(codProducto), "@CENTRO", Val(codCentro), "@SUCURSAL", Val(codSucursal), "@INICIO", If(fechaInicio, ""), "@FIN", If(fechaFin, ""))
        If IsDBNull(filas.Rows(0)(0)) Then Return 0
        Return CLng(filas.Rows(0)(0))
    End Function

    ''' <summary>
    ''' Conversión a Factura Electrónica: the company's remissions (vouchers RCON and RCRE) of condicion
    ''' (on V, the customer CL and the seller VEN), to mark for converting (Convertir 0), with their
    ''' number, date, customer and amount (Monto).
    ''' </summary>
    Public Function CargarRemisiones(ByVal tabla As DataTable, ByVal condicion As String) As DataTable
        Return Tabla_Parametros("SELECT 0 AS Convertir, V.CODVENTA AS CodVenta, RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, " &
                                "RTRIM(T.NUMTIPOCOMPRO) AS COMPROBANTE, ISNULL(RTRIM(CL.NUMCLIENTE), '') AS NUMCLIENTE, RTRIM(ISNULL(CL.APELLIDO, '')) + ', ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS CLIENTE, " &
                                "ISNULL(V.TOTALVENTA, 0) AS Monto FROM VENTAS V INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = V.CODCOMPROBANTE " &
                                "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR " &
                                "WHERE T.NUMTIPOCOMPRO IN ('RCON', 'RCRE') AND ISNULL(V.ESTADO, 0) <> 5 " & condicion & " ORDER BY V.FECHAVENTA, V.NUMVENTA")
    End Function

    ''' <summary>What converting the remissions of ventas (CodVenta) reads of each: its voucher (NUMTIPOCOMPRO), branch and customer.</summary>
    Public Function CamposRemision(ByVal ventas As DataTable, ByVal codigo_empresa As Long) As DataTable
        Dim codigos As New List(Of String)
        For Each fila As DataRow In ventas.Rows
            codigos.Add(CStr(CLng(fila("CodVenta"))))
        Next
        If codigos.Count = 0 Then codigos.Add("0")
        Return Tabla_Parametros("SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, V.CODSUCURSAL, V.CODVENTA, V.CODCLIENTE " &
                                "FROM VENTAS V INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = V.CODCOMPROBANTE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
                                "WHERE V.CODEMPRESA = @EMPRESA AND V.CODVENTA IN (" & String.Join(", ", codigos) & ") ORDER BY V.CODVENTA", "@EMPRESA", codigo_empresa)
    End Function

    ''' <summary>The sale's number and voucher as they stand, to check a conversion (NUMVENTA, CODCOMPROBANTE).</summary>
    Public Function DatosVerificacion(ByVal codigo_venta As Object) As DataTable
        Return Tabla_Parametros("SELECT RTRIM(NUMVENTA) AS NUMVENTA, CODCOMPROBANTE FROM VENTAS WHERE CODVENTA = @VENTA", "@VENTA", Val(codigo_venta))
    End Function

End Class
