Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The lists of the Archivos screens' Reporte buttons: the rows of one table of the company, with
''' the company's name (EMPRESA) for the report's header.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The countries (PAIS) for Reportes.infPais, in alphabetical order (tipo 0) or by number (1).
    ''' </summary>
    Public Function infPais(ByVal tipo As Integer) As DataSet
        Return Lista("Pais", "SELECT RTRIM(NUMPAIS) AS NUMPAIS, RTRIM(DESPAIS) AS DESPAIS, @EMPRESADES AS EMPRESA FROM PAIS WHERE CODEMPRESA = @EMPRESA ORDER BY " &
                     If(tipo = 1, "NUMPAIS", "DESPAIS"))
    End Function

    ''' <summary>
    ''' The branches (SUCURSAL) with their zone, for Reportes.infSucursal, by number (tipo 1) or in
    ''' alphabetical order (0).
    ''' </summary>
    Public Function InfSucursal(Optional ByVal tipo As Integer = 1) As DataSet
        Return Lista("Sucursal", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(ISNULL(S.DIRECCION, '')) AS DIRECCION, " &
                     "RTRIM(ISNULL(S.TELEFONO, '')) AS TELEFONO, RTRIM(ISNULL(Z.DESZONA, '')) AS DESZONA, @EMPRESADES AS EMPRESA " &
                     "FROM SUCURSAL S LEFT JOIN ZONA Z ON Z.CODZONA = S.CODZONA WHERE S.CODEMPRESA = @EMPRESA ORDER BY " & If(tipo = 1, "S.NUMSUCURSAL", "S.DESSUCURSAL"))
    End Function

    ''' <summary>
    ''' The price priorities (PRECIOPRIORIDAD) in their order, for infPrecioPrioridad.
    ''' </summary>
    Public Function InfPrecioPrioridad() As DataSet
        Return Lista("PrecioPrioridad", "SELECT RTRIM(NUMPRIORIDAD) AS NUMPRIORIDAD, RTRIM(DESPRIORIDAD) AS DESPRIORIDAD, ORDEN, @EMPRESADES AS EMPRESA " &
                     "FROM PRECIOPRIORIDAD WHERE CODEMPRESA = @EMPRESA ORDER BY ORDEN")
    End Function

    ''' <summary>
    ''' The discount percentages (DESCUENTOPRODUCTO), for infDescuentoProducto.
    ''' </summary>
    Public Function InfDescuentoProducto() As DataSet
        Return Lista("DescuentoProducto", "SELECT RTRIM(NUMDESCUENTO) AS NUMDESCUENTO, PORCENTAJEDESCUENTO, @EMPRESADES AS EMPRESA " &
                     "FROM DESCUENTOPRODUCTO WHERE CODEMPRESA = @EMPRESA ORDER BY NUMDESCUENTO")
    End Function

    ''' <summary>
    ''' The units of measure (UNIDADMEDIDA), for infUnidadMedida.
    ''' </summary>
    Public Function InfUnidadMedida() As DataSet
        Return Lista("UnidadMedida", "SELECT RTRIM(NUMMEDIDA) AS NUMMEDIDA, RTRIM(DESMEDIDA) AS DESMEDIDA, @EMPRESADES AS EMPRESA " &
                     "FROM UNIDADMEDIDA WHERE CODEMPRESA = @EMPRESA ORDER BY NUMMEDIDA")
    End Function

    Private Function Lista(ByVal tabla As String, ByVal consulta As String) As DataSet
        cnn = ser.Abrir
        Try
            Dim cmd As New SqlCommand(consulta, cnn)
            cmd.Parameters.AddWithValue("@EMPRESA", empCodigo)
            cmd.Parameters.AddWithValue("@EMPRESADES", empDescripcion & "")
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ds, tabla)
            Return ds
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace
