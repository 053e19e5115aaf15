Namespace stock
Partial Module MdBuscador

    ''' <summary>The voucher type (TIPOCOMPROBANTE.NUMTIPOCOMPRO) of the purchase that Buscar_Tabla_Dig chose.</summary>
    Public Campo5_clave As String

    ''' <summary>
    ''' The purchase search of the digitizing screens: Buscar_Tabla over the purchases (the key the
    ''' supplier, the number the payment order, Campo1-4 the supplier's RUC and number and the
    ''' purchase's date and number), and Campo5_clave the voucher type of the purchase chosen.
    ''' </summary>
    Public Sub Buscar_Tabla_Dig(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String,
                                ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal group_by As String, ByVal having As String,
                                ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String, ByVal opCampo3 As String, ByVal opCampo3Text As String,
                                ByVal opCampo4 As String, ByVal opCampo4Text As String, ByVal PrimerasPalabras As String)
        Buscar_Tabla(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having,
                     opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, PrimerasPalabras)
        Campo5_clave = "0"
        If Campo_clave_tablas = "0" Then Exit Sub
        Dim cn As SqlClient.SqlConnection = New BD.ABD().Abrir()
        Try
            Dim comando As New SqlClient.SqlCommand("SELECT RTRIM(TC.NUMTIPOCOMPRO) FROM COMPRAS C INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " &
                                                    "WHERE C.CODPROVEEDOR = @PROVEEDOR AND C.NROORDEN = @ORDEN AND RTRIM(C.NUMCOMPRA) = @NUMERO", cn)
            comando.Parameters.AddWithValue("@PROVEEDOR", Val(Campo_clave_tablas))
            comando.Parameters.AddWithValue("@ORDEN", Val(Campo_numero_tablas))
            comando.Parameters.AddWithValue("@NUMERO", Campo4_clave.Trim)
            Campo5_clave = If(comando.ExecuteScalar(), "0").ToString
        Finally
            cn.Close()
        End Try
    End Sub

End Module
End Namespace
