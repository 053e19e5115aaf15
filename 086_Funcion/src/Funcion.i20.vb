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

End Class
