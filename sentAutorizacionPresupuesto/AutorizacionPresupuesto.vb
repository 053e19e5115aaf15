' Reads and updates sales budgets (PRESUPUESTOVENTAS) for authorization. actualizar writes the
' status, authorization date and user inside a named transaction, DsRecorrerCodigo and
' DsRecorrerDescripcion load header data into DataSets, and drDetalle streams the detail lines.
' Each method opens its own connection through ser.Abrir. The shared fields sql, cnn, da, ds, cmd
' and dr are overwritten on every call, so they only hold the latest call's objects.
Imports Funcion.Cadenas
Imports Funcion.Funcion
Imports SentDetallePc.DetPc
Imports BD.ABD
Imports System.Data.SqlClient

Public Class AutorizacionPresupuesto
    Private sql As String
    Private cmd As SqlCommand
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection
    Private ser As New BD.ABD
    Private max As New Funcion.Funcion
    Private sentFuncion As New Funcion.Funcion
    Private sentFuncion2 As New Funcion.Cadenas
    Private sendetpc As New SentDetallePc.DetPc
    Private codA As Long
    Private costo_promedio As Decimal
    Private ds As DataSet
    Private myTrans As SqlTransaction
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date

    ''' <summary>
    ''' Returns True only after the commit succeeds. Any exception rolls back and returns False, and
    ''' the Finally block closes the connection on both paths. Status, user and budget code are
    ''' concatenated into the SQL text as numbers; only the date goes in as a parameter.
    ''' </summary>
    Public Function actualizar(ByVal cod_presupuesto As Long, ByVal estado As Long, ByVal usuCodigo As Long, ByVal fecha As String) As Boolean
        cnn = New SqlConnection()
        cnn = ser.Abrir
        Dim dbComando = cnn.CreateCommand
        ' The transaction name given here must match the name passed to Rollback in the Catch
        ' block.
        Dim dbTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "presupuestoventas")


        dbComando.Connection = cnn
        dbComando.Transaction = dbTrans
        Try
            'PARA REALIZAR LAS TRANSACCIONES
            sql = ""
            sql = ("UPDATE PRESUPUESTOVENTAS SET ESTADO = " & estado & ", FECHAAUTORI = @fecha, USUAUTORI = " & usuCodigo & "  WHERE CODPRESUPUESTO = " & cod_presupuesto) & ""
            dbComando.CommandText = sql
            ' A Nothing date is sent as an empty string, so the @fecha parameter that the SQL text
            ' references is always supplied.
            dbComando.Parameters.AddWithValue("@fecha", If(fecha, ""))
            dbComando.ExecuteNonQuery()

            dbTrans.Commit()

            Return True

        Catch ex As Exception
            ' If Rollback itself throws, both the inner branch and the outer return give False, so
            ' the caller sees the same result either way.
            Try

                dbTrans.Rollback("presupuestoventas")

            Catch ex2 As Exception

                If dbTrans.Connection IsNot Nothing Then

                    Return False
                End If

            End Try
            Return False

        Finally
            ' Finally also runs after the Return True above, so the connection is closed after a
            ' commit as well.
            ser.Cerrar(cnn)
        End Try


    End Function

    ''' <summary>
    ''' Returns a single-column table of budget codes for the company, skipping budgets whose ESTADO
    ''' is 5. For example, company 3 with budgets in states 1, 5 and 2 yields two rows.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter()
        sql = ""
        sql = "select codpresupuesto from presupuestoventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5 "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet()
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Loads one budget header by code, excluding status 5, joined to client, currency, seller,
    ''' branch and voucher type. Because every join is INNER, the DataSet is empty when any
    ''' referenced row is missing. On error a message box is shown and whatever ds holds is
    ''' returned.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New BD.ABD()
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter()
        sql = ""

        ' Dates use style 103 (dd/mm/yyyy). FECHAAUTORIZACION comes back as '' rather than NULL
        ' when the budget has no authorization date, and CONSULTA defaults to 0.
        sql = "SELECT P.CODPRESUPUESTO,P.CODVENTAS, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL, " & _
                "CONVERT(VARCHAR(10), P.FECHAPRESUPUESTO, 103) AS FECHAPRESUPUESTO, P.TOTALEXENTA, P.TOTALGRAVADA, P.TOTALIVA, " & _
                "P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, P.NUMPRESUPUESTO, P.FECGRA, P.TIPOVENTA, P.MODALIDADPAGO, " & _
                "P.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR)+' - ' + RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
                "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
                " RTRIM(M.NUMMONEDA)+' - ' + RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO,ISNULL(P.CONSULTA,0)CONSULTA, " & _
                "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, P.PORCENTAJEDESCUENTO, P.ESTADO, ISNULL(CONVERT(VARCHAR(10),P.FECHAAUTORI, 103),'') AS FECHAAUTORIZACION " & _
                "FROM PRESUPUESTOVENTAS P INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE " & _
                "INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA " & _
                "INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR " & _
                "INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
                "INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                "WHERE P.CODPRESUPUESTO = " & codigo_de_busqueda & " AND P.ESTADO <> 5"
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet()
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' The reader is returned still open and closing it also closes the connection, so the caller
    ''' owns both. Returns Nothing if the query fails, after closing the connection.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_presupuesto As Long, ByVal EmpCodigo As Long) As SqlDataReader
        ser = New BD.ABD()
        cnn = ser.Abrir
        Dim strFecha As String = Now.ToShortDateString()
        sql = ""

        ' Lines come back in LINEANUMERO order. CODMONEDAPRESU is the budget header's currency,
        ' separate from the product's own CODMONEDA, and CostoPP is 0 when null.
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD, " & vbNewLine & _
                "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESCUENTO], V.PORCENCOMI, " & vbNewLine & _
                "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbNewLine & _
                "P.CODMONEDA, P.CODIVA,  P.CODMONEDA,VV.CODMONEDA AS CODMONEDAPRESU, " & vbNewLine & _
                "isnull(P.CostoPP, 0) AS CostoPP " & vbNewLine & _
                "FROM PRESUPUESTOVENTASDETALLE V " & vbNewLine & _
                "INNER JOIN PRESUPUESTOVENTAS VV ON VV.CODPRESUPUESTO=V.CODPRESUPUESTO" & vbNewLine & _
                "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine & _
                "WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " ORDER BY V.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            ' CloseConnection ties the connection's lifetime to the returned reader, which is why
            ' the connection is not closed here.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
            MsgBox(ex.ToString)
        Finally

        End Try
        Return Nothing
    End Function

End Class
