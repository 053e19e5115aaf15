' Stores, checks, updates, deletes and lists exchange-rate rows in the COTIZACION table, keyed by
' company, currency code and movement date, and reads a company's CONPARAMETRO row. Every method
' opens its own connection through ser.Abrir and releases it through ser.Cerrar in a Finally
' block. No call depends on an earlier one. The fields hold only scratch values, and each method
' overwrites them. Text rates arrive in comma-decimal form and are normalised to dot-decimal
' before they are sent as parameters.
Imports System.Globalization

Public Class Cotizacion

    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sql As String
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim strFecha As String
    ''' <summary>
    ''' The es-PY culture is used to parse the current time before it is stored as the FECGRA text.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date

    ''' <summary>
    ''' Adds one rate row and returns True when the insert ran. It has no Catch, so any database
    ''' error reaches the caller after the connection is closed, and False is never returned.
    ''' </summary>
    Public Function Insertar(ByVal fecha_movimiento As String, _
                             ByVal codigo_moneda As Integer, _
                             ByVal codigo_usuario As Integer, _
                             ByVal codigo_empresa As Integer, _
                             ByVal factor_venta As Long, _
                             ByVal factor_cobro As Long, _
                             ByVal factorVentaSET As String, _
                             ByVal factorCobroSet As String) As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        ' Now is turned into text and parsed back under es-PY. The resulting Date is then
        ' converted to text with the current culture and saved in strFecha for @fecgra.
        b = DateTime.Parse(Now, formato)
        strFecha = b

        ' Removes thousands dots, then turns the decimal comma into a dot. For example, "1.234,56"
        ' becomes "1234,56" and then "1234.56". The order matters, because swapping the two steps
        ' would remove the decimal point as well.
        factorVentaSET = Replace(factorVentaSET, ".", "")
        factorVentaSET = Replace(factorVentaSET, ",", ".")

        factorCobroSet = Replace(factorCobroSet, ".", "")
        factorCobroSet = Replace(factorCobroSet, ",", ".")

        Try
            sql = ""
            sql = "INSERT INTO COTIZACION(FECHAMOVIMIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, " & _
                  " FACTORVENTA, FACTORCOBRO, FECGRA, FACTORVENTASET, FACTORCOBROSET) " & _
                  "VALUES (@fechamovimiento, " & codigo_moneda & ", " & codigo_usuario & ", " & _
                " " & codigo_empresa & ", " & factor_venta & ", " & factor_cobro & ", @fecgra, " & _
                " @factorventaset, @factorcobroset)"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' A Nothing date is sent as an empty string rather than a null parameter.
            cmd.Parameters.AddWithValue("@fechamovimiento", If(fecha_movimiento, ""))
            cmd.Parameters.AddWithValue("@fecgra", strFecha)
            cmd.Parameters.AddWithValue("@factorventaset", factorVentaSET)
            cmd.Parameters.AddWithValue("@factorcobroset", factorCobroSet)
            cmd.ExecuteNonQuery()
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reports whether a row already exists for this company, currency and date.
    ''' </summary>
    Public Function ExisteCotizacionDeHoy(ByVal fecha_movimiento As String, _
                                          ByVal codigo_moneda As Integer, _
                                          ByVal codigo_empresa As Integer) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        ' The CASE yields 'False' for a count of zero and 'True' for any positive count. A count
        ' is never negative, so one of the two branches always applies and the reader always gets
        ' exactly one row.
        sql = "select case when (SELECT count(*) as cantidad FROM cotizacion where codempresa = " & codigo_empresa & " " & _
              "and fechamovimiento = @fechamovimiento and codmoneda = " & codigo_moneda & ") <= 0  then 'False' " & _
              "when (SELECT count(*) as cantidad FROM cotizacion where codempresa = " & codigo_empresa & " " & _
              "and fechamovimiento = @fechamovimiento and codmoneda = " & codigo_moneda & ") > 0  then " & _
              "'True' end as Existe "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@fechamovimiento", If(fecha_movimiento, ""))
            dr = cmd.ExecuteReader
            Try

                dr.Read()
                If dr("Existe") = "True" Then
                    Return True
                Else : Return False
                End If

            Catch ex As Exception

            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every row matching the date, currency and company, and returns False on any
    ''' exception. A Nothing date throws at Trim, which is caught, so the method returns False.
    ''' </summary>
    Public Function Eliminar(ByVal fecha_movimiento As String, _
                             ByVal codigo_moneda As Integer, _
                             ByVal codigo_empresa As Integer) As Boolean
        cnn = ser.Abrir
        sql = ""
        Try
            sql = "DELETE FROM COTIZACION " & _
                  "WHERE FECHAMOVIMIENTO = @fechamovimiento " & _
                  "AND CODMONEDA = " & codigo_moneda & " " & _
                  "AND CODEMPRESA = " & codigo_empresa & ""
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@fechamovimiento", fecha_movimiento.Trim)
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Overwrites the rates and the FECGRA stamp on the rows matching company, date and currency,
    ''' and returns False on any exception. When no row matches, no row changes and the method still
    ''' returns True.
    ''' </summary>
    Public Function Modificar(ByVal fecha_movimiento As String, _
                              ByVal codigo_moneda As Integer, _
                              ByVal codigo_usuario As Integer, _
                              ByVal codigo_empresa As Integer, _
                              ByVal factor_venta As Long, _
                              ByVal factor_cobro As Long, _
                              ByVal factorVentaSET As String, _
                              ByVal factorCompraSET As String) As Boolean
        b = DateTime.Parse(Now, formato)
        strFecha = b
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        b = DateTime.Parse(Now, formato)
        strFecha = b

        factorVentaSET = Replace(factorVentaSET, ".", "")
        factorVentaSET = Replace(factorVentaSET, ",", ".")

        ' factorCompraSET is stored in the FACTORCOBROSET column through @factorcobroset.
        factorCompraSET = Replace(factorCompraSET, ".", "")
        factorCompraSET = Replace(factorCompraSET, ",", ".")

        Try
            sql = ""
            sql = "UPDATE COTIZACION " & _
                  "SET FACTORVENTA          = " & factor_venta & " , " & _
                  "FACTORCOBRO          = " & factor_cobro & " , " & _
                  "FACTORVENTASET       = @factorventaset , " & _
                  "FACTORCOBROSET       = @factorcobroset , " & _
                  "FECGRA               = @fecgra                 " & _
                  "WHERE CODEMPRESA     = " & codigo_empresa & " " & _
                  "AND FECHAMOVIMIENTO = @fechamovimiento " & _
                  "AND CODMONEDA =  " & codigo_moneda & ""
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@factorventaset", factorVentaSET)
            cmd.Parameters.AddWithValue("@factorcobroset", factorCompraSET)
            cmd.Parameters.AddWithValue("@fecgra", strFecha)
            cmd.Parameters.AddWithValue("@fechamovimiento", If(fecha_movimiento, ""))
            cmd.ExecuteNonQuery()
        Catch
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Lists the company's rates for one currency, newest date first, and returns them as text
    ''' columns.
    ''' </summary>
    Public Function CargarCotizacion(ByVal codigo_empresa As Integer, _
                                     ByVal codigo_moneda As Integer, _
                                     ByVal canDecimales As Integer) As DataSet
        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        ' Style 103 formats the date as dd/mm/yyyy. STR pads each factor to width 10 with
        ' canDecimales decimals; for example, 6500 with 2 decimals becomes "   6500.00". The SET
        ' factors always use 2 decimals, and NULL is shown as 0.
        sql = " SELECT CONVERT(VARCHAR(10), FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO, " & _
        " STR(FACTORVENTA, 10, " & canDecimales & ")AS FACTORVENTA , " & _
        " STR(FACTORCOBRO, 10, " & canDecimales & ") AS FACTORCOBRO, " & _
        " STR(ISNULL(FACTORVENTASET, 0), 10, 2) AS FACTORVENTASET , " & _
        " STR(ISNULL(FACTORCOBROSET, 0), 10, 2) AS FACTORCOBROSET " & _
        " FROM COTIZACION " & _
        " WHERE CODEMPRESA = " & codigo_empresa & " " & _
        "AND CODMONEDA = " & codigo_moneda & " " & _
        " ORDER BY CAST(FECHAMOVIMIENTO AS DATETIME) DESC"

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            ' Any Fill error reaches the caller after the connection is closed.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns all CONPARAMETRO columns for the company. When no row matches, the DataSet holds an
    ''' empty table.
    ''' </summary>
    Public Function DsRecuperarRegistro(ByVal codigo_de_empresa As Int64) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT * FROM CONPARAMETRO WHERE CODEMPRESA = " & codigo_de_empresa & "", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
End Class
