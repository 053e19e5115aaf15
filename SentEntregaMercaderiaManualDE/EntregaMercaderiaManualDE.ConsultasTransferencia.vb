' Reads the header and the product lines of a delivery note (REMISION) tied to a stock transfer
' between branches. DsRecorrerDescripcionTransferencia returns a DataSet with one header row:
' transfer, origin and destination branches, driver, vehicle, voucher types and emission reason.
' drDetalleTransf returns an open reader over the note's product lines. Both methods use ser, cnn,
' sql, da, ds, cmd and dr, which are not declared inside them, so each call overwrites the
' previous one's connection and objects and calls must not overlap.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion


Partial Public Class EntregaMercaderiaManualDE

#Region "Declaraciones"

#End Region

#Region "Recorrer descripcion Transferencia"
    ''' <summary>
    ''' Fetches the header for note codigo within transfer codigo_de_busqueda of company
    ''' codigo_empresa. Joining TRANSFERENCIASDETALLE yields one row per transfer line, so GROUP BY
    ''' CODTRANSFERENCIA with MAX on every other column collapses them; a transfer with three lines
    ''' gives three joined rows and one result row. When nothing matches, the DataSet holds a table
    ''' with no rows.
    ''' </summary>
    Public Function DsRecorrerDescripcionTransferencia(ByVal codigo As Long, ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, ByVal tipo As Long) As DataSet
        ser = New BD.ABD

        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""

        sql = "SELECT" & vbCrLf
        sql = sql & "/*TRANSFERENCIA*/" & vbCrLf
        sql = sql & "MAX(TT.CODCOMPROBANTE)CODCOMPROBANTE,MAX(RTRIM (TT.NUMTIPOCOMPRO))NUMTIPOCOMPRO,MAX(RTRIM (TT.DESCOMPROBANTE)) AS DESCOMPROBANTE, " & vbCrLf
        sql = sql & "----" & vbCrLf
        ' Dates are converted with style 103 to dd/mm/yyyy text, so callers receive strings rather
        ' than date values.
        sql = sql & "MAX(T.NUMTRANSFERENCIA) AS NUMTRASNFERENCIA, MAX(CONVERT (VARCHAR (10),(T.FECHATRANSFERENCIA),103)) AS FECHATRANSFERENCIA, T.CODTRANSFERENCIA, " & vbCrLf
        sql = sql & "MAX(ISNULL(RE.ESTADO,0)) AS ESTADO, MAX(SO.NUMSUCURSAL) AS NUMSUCURSALORIGEN, MAX(RTRIM(SO.DESSUCURSAL)) AS SUCURSALORIGEN, MAX(T.CODSUCURSAL) AS CODSUCURSALORIGEN, " & vbCrLf
        sql = sql & "MAX(RTRIM(SD.NUMSUCURSAL)) AS NUMSUCURSALDESTINO, MAX(SD.DESSUCURSAL) AS SUCURSALDESTINO, MAX(T.SUCURSALDESTINO) AS CODSUCURSALDESTINO, " & vbCrLf
        sql = sql & "/*DATOS VEHICULOS*/" & vbCrLf
        sql = sql & "MAX(RTRIM(CH.CODCHOFER)) AS CODCHOFER,MAX(RTRIM(CH.NUMCHOFER)) AS NUMCHOFER, MAX(RTRIM(CH.DESCHOFER)) AS CHOFER, " & vbCrLf
        sql = sql & "MAX(RTRIM(VH.CODVEHICULO)) AS CODVEHICULO, MAX(RTRIM(VH.NUMVEHICULO)) AS NUMVEHICULO, MAX(RTRIM(VH.DESVEHICULO)) AS VEHICULO, " & vbCrLf
        sql = sql & "/*REMISION*/" & vbCrLf
        sql = sql & "MAX(TC.CODCOMPROBANTE)CODCOMPROBANTERE, MAX(RTRIM (TC.NUMTIPOCOMPRO))NUMTIPOCOMPRORE, MAX(RTRIM (TC.DESCOMPROBANTE)) AS DESCOMPROBANTERE, MAX(ISNULL(RE.NUMREMISION,'')) AS NUMREMISION," & vbCrLf
        sql = sql & "MAX(ISNULL(RE.CODREMISION,'')) AS CODREMISION, MAX(CONVERT (VARCHAR (10), (RE.FECHAENTREGA),103)) as FECHAENTREGA, MAX(CONVERT (VARCHAR (10), (RE.FECHATERMINO),103)) as FECHATERMINO, " & vbCrLf
        sql = sql & "/*MOTIVO EMISION*/" & vbCrLf
        sql = sql & "MAX(ISNULL(ME.CODMOTIVOEMISION, 0)) AS TIPOEMSION, MAX(RTRIM(ISNULL(ME.DESMOTIVOEMISION, 'NO ASIGNADO'))) AS DESMOTIVOEMSION " & vbCrLf
        sql = sql & "FROM REMISION RE" & vbCrLf
        sql = sql & "INNER JOIN TIPOCOMPROBANTE TC ON RE.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf
        sql = sql & "INNER JOIN CHOFERES CH ON RE.CODCHOFER=CH.CODCHOFER " & vbCrLf
        sql = sql & "INNER JOIN VEHICULOS VH ON RE.CODVEHICULO=VH.CODVEHICULO " & vbCrLf
        sql = sql & "INNER JOIN TRANFERENCIA T ON RE.CODTRANSFERENCIA = T.CODTRANSFERENCIA " & vbCrLf
        sql = sql & "INNER JOIN SUCURSAL SO ON T.CODSUCURSAL = SO.CODSUCURSAL " & vbCrLf
        sql = sql & "INNER JOIN SUCURSAL SD ON T.SUCURSALDESTINO = SD.CODSUCURSAL " & vbCrLf
        sql = sql & "INNER JOIN TRANSFERENCIASDETALLE TD ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA" & vbCrLf
        sql = sql & "INNER JOIN TIPOCOMPROBANTE TT ON T.CODCOMPROBANTE = TT.CODCOMPROBANTE " & vbCrLf
        ' MOTIVOEMISION is left-joined, so a note without a reason still returns its row, with
        ' code 0 and the text NO ASIGNADO.
        sql = sql & "LEFT JOIN MOTIVOEMISION ME ON RE.CODMOTIVOEMISION = ME.CODMOTIVOEMISION " & vbCrLf
        sql = sql & "WHERE T.CODEMPRESA = @codigo_empresa AND RE.CODREMISION = @codigo AND T.CODTRANSFERENCIA = @codigo_de_busqueda" & vbCrLf
        sql = sql & "GROUP BY T.CODTRANSFERENCIA "

        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@codigo_empresa", codigo_empresa)
        da.SelectCommand.Parameters.AddWithValue("@codigo", codigo)
        da.SelectCommand.Parameters.AddWithValue("@codigo_de_busqueda", codigo_de_busqueda)
        ds = New DataSet

        ' A failed query is only shown to the user, and ds is returned without tables; the
        ' connection is still closed afterwards.
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

        ser.Cerrar(cnn)

        Return ds

    End Function

    ''' <summary>
    ''' Returns the lines of note codigo that belong to transfer codigo_venta, ordered by
    ''' LINEANUMERO. On success the reader stays open on cnn, so the caller must read it and close
    ''' it. On an error the message is shown and the connection closed. The function then ends
    ''' without a Return, so it yields Nothing, which callers must check for.
    ''' </summary>
    Public Function drDetalleTransf(ByVal codigo As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New BD.ABD

        cnn = ser.Abrir

        sql = ""
        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO,-- max(str(VD.CANTIDADVENTA,15,2)) as CANTIDADVENTA, " & vbCrLf
        ' Quantities come back as text from STR(x,15,2): right-aligned to 15 characters with two
        ' decimals, so 3 becomes '           3.00'. CANTIDADVENTA is this product's quantity in
        ' the transfer, and CANTIDADENTREGA22 is the quantity on this note line.
        sql = sql & "ISNULL((SELECT str(VD1.CANTIDADTRANFERENCIA,15,2) FROM TRANSFERENCIASDETALLE VD1  WHERE VD1.CODTRANSFERENCIA = RE.CODTRANSFERENCIA AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA, " & vbCrLf
        sql = sql & "(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, (ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO,  " & vbCrLf
        sql = sql & "(P.CODMONEDA) AS CODMONEDA, (P.CODIVA) AS CODIVA,  " & vbCrLf
        sql = sql & " str(red.CANTIDAD,15,2) as CANTIDADENTREGA22,(RED.LINEANUMERO)LINEANUMERO, " & vbCrLf
        ' CANTIDADENTREGA totals the product across every note that shares this note's
        ' CODPRESUPUESTO. For example, 2 and 5 on two such notes give 7.00. It falls back to 0
        ' when no rows match.
        sql = sql & "ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) " & vbCrLf
        sql = sql & "FROM REMISION RE1,REMISIONDETALLE VD1  " & vbCrLf
        sql = sql & "WHERE(RE1.CODREMISION = VD1.CODREMISION) " & vbCrLf
        sql = sql & "and re1.CODPRESUPUESTO = RE.CODPRESUPUESTO " & vbCrLf
        sql = sql & "AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADENTREGA, " & vbCrLf
        sql = sql & "(RE.CODREMISION) as CODENTREGA, " & vbCrLf
        sql = sql & "ISNULL((RE.FECHAENTREGA),'') as FECHAENTREGA " & vbCrLf
        sql = sql & " from REMISION  rE " & vbCrLf
        sql = sql & "INNER JOIN REMISIONDETALLE RED ON RED.CODREMISION=rE.CODREMISION " & vbCrLf
        ' Although TRANFERENCIA is outer-joined, the WHERE test on V.CODTRANSFERENCIA drops notes
        ' without a matching transfer. The inner joins to LINEA and RUBRO also drop products that
        ' lack those rows.
        sql = sql & "LEFT OUTER JOIN TRANFERENCIA V ON V.CODTRANSFERENCIA=RE.CODTRANSFERENCIA " & vbCrLf
        sql = sql & "inner join SUCURSAL SU on SU.CODSUCURSAL = rE.CODSUCURSAL " & vbCrLf
        sql = sql & "LEFT OUTER JOIN TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = RE.CODCOMPROBANTE " & vbCrLf
        sql = sql & "inner join SUCURSAL SD on  RE.SUCURSALDESTINO = SD.CODSUCURSAL " & vbCrLf
        sql = sql & "inner join EMPRESA E on RE.CODEMPRESA = E.CODEMPRESA " & vbCrLf
        sql = sql & "inner join PRODUCTOS P on RED.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & "inner join LINEA L on P.CODLINEA = L.CODLINEA " & vbCrLf
        sql = sql & "Inner join RUBRO R on P.CODRUBRO = R.CODRUBRO " & vbCrLf
        sql = sql & "left outer join UNIDADMEDIDA U on U.CODMEDIDA = P.CODMEDIDA " & vbCrLf
        sql = sql & "left outer join MARCA M on M.CODMARCA = P.CODMARCA  " & vbCrLf
        sql = sql & "WHERE  V.CODTRANSFERENCIA = @codigo_venta AND  RE.CODREMISION = @codigo ORDER BY LINEANUMERO  "

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codigo_venta", codigo_venta)
            cmd.Parameters.AddWithValue("@codigo", codigo)
            dr = cmd.ExecuteReader()
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)

        Finally

        End Try


    End Function

#End Region

End Class
