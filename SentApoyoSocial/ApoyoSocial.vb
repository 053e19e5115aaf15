' Stores and reads social-support records (APOYOSOCIAL and its APOYOSOCIALDETALLE lines),
' donations (DONACION and its DONACIONDETALLE branch lines) and the branch vouchers drawn from
' them (VALESUCURSAL) on SQL Server, through one connection, command and reader held in fields.
' The lookup methods build a query, clear one of a few shared DataTables, fill it through a
' SqlDataAdapter and return that same instance. Most write methods start a named ReadCommitted
' transaction, run their statements and an audit call through the same command, and commit; on
' failure they roll back and return 0 or False. Amounts move across three levels: a donation
' line's MONTOASIGNADO and MONTODISPONIBLE change when a voucher is created, edited or removed,
' and a voucher's change when support lines draw on it or are deleted. Most amounts arrive as text
' with '.' for thousands and ',' for decimals, are rewritten to invariant form and parsed by
' ValorNumerico.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Public Class ApoyoSocial
#Region "Variables"

    ''' <summary>
    ''' funciones is used only through Descripcion_Tabla, which the write methods call to turn codes
    ''' into descriptions for the audit text.
    ''' </summary>
    Private funciones As New Funcion.Funcion
    ''' <summary>
    ''' Every call on Auditoria receives cmd while it still carries myTrans, so the audit can run
    ''' inside the same transaction as the change it describes.
    ''' </summary>
    Private Auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD

    ''' <summary>
    ''' sqlc, cmd, dr, da, ds, sql and myTrans are shared by every method and reassigned on each
    ''' call, so calls on one instance must run one at a time; a second call would take over the
    ''' first one's connection, command and transaction. Producto_Precio and Productos_Datos replace
    ''' sqlc with the connection returned by ser.Abrir(), and later calls keep using that object.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    Dim sqlc1 As New SqlClient.SqlConnection
    Dim sqlc2 As SqlClient.SqlConnection
    Dim cmd As New SqlClient.SqlCommand
    Dim cmd1 As New SqlClient.SqlCommand
    Dim cmd2 As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql, sql1, sql2 As String
    ''' <summary>
    ''' These tables are cleared and refilled by each lookup and the same instance is returned, so a
    ''' table a caller still holds is emptied by the next lookup on it. Rows.Clear keeps the columns
    ''' and Fill adds missing ones, so after DsRecorrerDescripcion and then DsRecorrerDescripcionDon
    ''' the table carries both column sets, the unused ones as DBNull; read columns by name.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtPrecio As New DataTable("PRECIO")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim ds As DataSet
    Dim dt As New DataTable("RESULTADO")

#End Region

#Region "Select"

    ''' <summary>
    ''' Lists CODAPOYO for one company. ser.Abrir runs outside the Try, so its errors reach the
    ''' caller, while a failing query is swallowed by the empty Catch and the cleared table comes
    ''' back empty. Every lookup in this region follows that pattern.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The Long is concatenated into the text, so it always renders as plain digits, for
        ' example 12 gives "... WHERE CODEMPRESA = 12".
        sql = "SELECT CODAPOYO FROM APOYOSOCIAL WHERE CODEMPRESA = " & Codigo_Empresa

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Same as DsRecorrerCodigo, narrowed to the records of one seller; records with a NULL
    ''' CODVENDEDOR never match.
    ''' </summary>
    Public Function DsRecorrerCodigoVendedor(ByVal Codigo_Empresa As Long, ByVal Codigo_Vendedor As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODAPOYO FROM APOYOSOCIAL WHERE CODEMPRESA = " & Codigo_Empresa & " AND CODVENDEDOR = " & Codigo_Vendedor

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Lists donation codes in dtCodigo; if DsRecorrerCodigo filled the table before, it now has
    ''' both CODAPOYO (DBNull) and CODDONACION columns.
    ''' </summary>
    Public Function DsRecorrerCodigoDon(ByVal Codigo_Empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODDONACION FROM DONACION WHERE CODEMPRESA = " & Codigo_Empresa

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one support record with its branch, client, currency, voucher type, user, product and
    ''' list price. Each INNER JOIN drops the record when the related row is missing, while VENTAS
    ''' is optional. PRECIO is joined on product and branch, so several price rows for that pair
    ''' return the record once per price row. FECHA is text in style 103 (dd/mm/yyyy), and
    ''' OBSERVACION, CODVALE and CODVENDEDOR default to '' or 0.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT A.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, A.CODAPOYO, A.CODCLIENTE, RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE) AS DESCLIENTE, C.NUMCLIENTE, M.CODMONEDA, M.NUMMONEDA, M.DESMONEDA, CONVERT(VARCHAR(10), A.FECHA, 103) AS FECHA , A.NUMAPOYO, A.CODCOMPROBANTE, T.DESCOMPROBANTE, T.NUMTIPOCOMPRO, RTRIM(U.DESUSUARIO) AS DESUSUARIO, U.CODUSUARIO,  A.TOTALAPOYO, P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, PR.PRECIOVENTA, V.CODVENTA, V.NUMVENTA, ISNULL(A.OBSERVACION, '') AS OBSERVACION, ISNULL(A.CODVALE,0) AS CODVALE, ISNULL(A.CODVENDEDOR,0) AS CODVENDEDOR FROM APOYOSOCIAL A INNER JOIN CLIENTES C ON C.CODCLIENTE = A.CODCLIENTE INNER JOIN MONEDA M ON M.CODMONEDA = A.CODMONEDA INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE INNER JOIN USUARIO U ON U.CODUSUARIO = A.CODUSUARIO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = A.CODPRODUCTO LEFT OUTER JOIN VENTAS V ON V.CODVENTA = A.CODVENTA INNER JOIN PRECIO PR ON PR.CODPRODUCTO = A.CODPRODUCTO AND PR.CODSUCURSAL = A.CODSUCURSAL INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL WHERE A.CODAPOYO =  " & codigo_de_busqueda & " AND A.CODEMPRESA = " & empcodigo

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the product only when its CODFAMILIA is 8 and it belongs to the company; any other
    ''' product gives an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcionProd(ByVal codigo_de_busqueda As Long, empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO FROM  PRODUCTOS WHERE CODFAMILIA = 8 AND CODPRODUCTO = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Lists donations whose FECHAVCTO is later than the server's current time. The ISNULL acts
    ''' only on rows that exist; with no unexpired donation the table is simply empty.
    ''' </summary>
    Public Function DsRecorrerCodigoProd(ByVal Codigo_Empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT isnull((CODDONACION),0) AS CODDONACION FROM DONACION WHERE FECHAVCTO > GETDATE() AND CODEMPRESA = " & Codigo_Empresa

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    Public Function DsRecorrerCodigoProdOper(ByVal Codigo_Empresa As Long, ByVal Codigo_Suc As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT isnull(MAX(D.CODDONACION),0) AS CODDONACION FROM DONACION D INNER JOIN DONACIONDETALLE DD ON D.CODDONACION = DD.CODDONACION WHERE FECHAVCTO > GETDATE() AND D.CODEMPRESA = " & Codigo_Empresa & " AND DD.CODSUCURSAL = " & Codigo_Suc & " GROUP BY DD.LINEANUMERO"

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one donation header with supplier, optional product and user. The LEFT JOIN keeps
    ''' donations without product, and then CODIGOBARRA and DESPRODUCTO come back NULL since they
    ''' have no ISNULL; both dates are dd/mm/yyyy text.
    ''' </summary>
    Public Function DsRecorrerDescripcionDon(ByVal codigo_de_busqueda As Long, empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT D.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, 
 RTRIM(P.APELLIDO) AS DESPROVEEDOR, D.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, 
RTRIM(PR.DESPRODUCTO) AS DESPRODUCTO, RTRIM(D.NUMDONACION) AS NUMDONACION, 
 D.CODUSUARIO, RTRIM(U.DESUSUARIO) AS DESUSUARIO, D.TOTALDONACION, D.TOTALUTILIZADO, 
 D.TOTALDISPONIBLE, CONVERT(VARCHAR(10),D.FECHAEMISION,103) AS FECHAEMISION, CONVERT(VARCHAR(10),D.FECHAVCTO,103) AS FECHAVCTO 
 FROM DONACION D 
 INNER JOIN PROVEEDOR P ON D.CODPROVEEDOR = P.CODPROVEEDOR 
 LEFT OUTER JOIN PRODUCTOS PR ON D.CODPRODUCTO = PR.CODPRODUCTO 
 INNER JOIN USUARIO U ON D.CODUSUARIO = U.CODUSUARIO 
 WHERE CODDONACION = " & codigo_de_busqueda & " AND D.CODEMPRESA = " & empcodigo

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Loads one voucher, found by CODVALE, together with its donation's header data; voucher
    ''' amounts default to 0 and product texts to '' when the voucher has no product.
    ''' </summary>
    Public Function DsRecorrerDescripcionVale(ByVal codigo_de_busqueda As Long, empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT D.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, 
 RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE) AS DESPROVEEDOR, V.CODPRODUCTO, ISNULL(RTRIM(PR.CODIGOBARRA),'') AS CODIGOBARRA, ISNULL(V.MONTOUTILIZADO, 0) AS MONTOUTILIZADO, 
ISNULL(RTRIM(PR.DESPRODUCTO),'') AS DESPRODUCTO, RTRIM(D.NUMDONACION) AS NUMDONACION, ISNULL(V.MONTOASIGNADO,0) AS MONTOASIGNADO,
 D.CODUSUARIO, RTRIM(U.DESUSUARIO) AS DESUSUARIO, ISNULL(V.MONTO,0) AS MONTO, ISNULL(V.MONTODISPONIBLE,0) AS MONTODISPONIBLE, 
 D.TOTALDISPONIBLE, CONVERT(VARCHAR(10),D.FECHAEMISION,103) AS FECHAEMISION, CONVERT(VARCHAR(10),D.FECHAVCTO,103) AS FECHAVCTO 
 FROM VALESUCURSAL V 
 INNER JOIN DONACION D ON D.CODDONACION= V.CODDONACION 
 INNER JOIN PROVEEDOR P ON D.CODPROVEEDOR = P.CODPROVEEDOR 
 LEFT OUTER JOIN PRODUCTOS PR ON V.CODPRODUCTO = PR.CODPRODUCTO 
 INNER JOIN USUARIO U ON D.CODUSUARIO = U.CODUSUARIO 
 WHERE CODVALE = " & codigo_de_busqueda & " AND D.CODEMPRESA = " & empcodigo

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Lists a support record's lines with the balances of the voucher each one drew on; lines
    ''' without voucher get 0 balances through the LEFT JOIN. MONTO is selected twice, the line's
    ''' and the voucher's; Fill keeps the first as MONTO and names the second MONTO1.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigoAjuste As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT AD.CODPROVEEDOR,P.NUMPROVEEDOR, 
RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE) AS DESPROVEEDOR, 
AD.MONTO, AD.LINEANUMERO, AD.CODVALE, ISNULL(VS.MONTOASIGNADO, 0) AS MONTOASIGNADO, ISNULL(VS.MONTODISPONIBLE, 0) AS MONTODISPONIBLE, 
ISNULL(VS.MONTO, 0) AS MONTO, ISNULL(VS.MONTOUTILIZADO, 0) AS MONTOUTILIZADO 
FROM APOYOSOCIALDETALLE AD 
LEFT OUTER JOIN VALESUCURSAL VS ON VS.CODVALE = AD.CODVALE
INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = AD.CODPROVEEDOR 
WHERE AD.CODAPOYO = " & codigoAjuste
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Lists a donation's lines with branch and optional product. LINEANUMERO here starts at 1, as
    ''' InsertarDonacion and ModificarDonacion write it.
    ''' </summary>
    Public Function DsRecorrerDetalleDon(ByVal codigoDonacion As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT AD.CODSUCURSAL,P.NUMSUCURSAL, 
RTRIM(P.DESSUCURSAL) AS DESSUCURSAL, 
AD.MONTO, AD.MONTODISPONIBLE, AD.MONTOUTILIZADO, AD.MONTOASIGNADO, 
AD.INICIOVALIDEZ, AD.FINVALIDEZ, AD.LINEANUMERO, ISNULL(AD.CODPRODUCTO, 0) AS CODPRODUCTO, ISNULL(RTRIM(PD.CODIGOBARRA), '') AS CODIGOBARRA, ISNULL(RTRIM(PD.DESPRODUCTO),'') AS DESPRODUCTO 
FROM DONACIONDETALLE AD 
INNER JOIN SUCURSAL P ON P.CODSUCURSAL = AD.CODSUCURSAL 
LEFT OUTER JOIN PRODUCTOS PD ON PD.CODPRODUCTO = AD.CODPRODUCTO 
WHERE AD.CODDONACION = " & codigoDonacion
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Lists one donation's lines for one branch, with amounts defaulting to 0, validity dates as
    ''' dd/mm/yyyy text or '' and LINEANUMERO returned as LINEA. SERVICIO is the product's trimmed
    ''' barcode, '' when the barcode is NULL, but NULL when no product matches, because the ISNULL
    ''' sits inside the subquery.
    ''' </summary>
    Public Function DsRecorrerDescripcionSuc(ByVal codigo_de_busqueda As Long, empcodigo As Long, codigo_suc As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT DD.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, (SELECT isnull(RTRIM(P.CODIGOBARRA),'') FROM PRODUCTOS P WHERE P.CODPRODUCTO = DD.CODPRODUCTO) AS SERVICIO, ISNULL(DD.MONTODISPONIBLE,0) AS MONTODISPONIBLE, ISNULL(DD.MONTOASIGNADO,0) AS MONTOASIGNADO, ISNULL(DD.MONTOUTILIZADO,0) AS MONTOUTILIZADO, ISNULL(DD.MONTO, 0) AS MONTO, ISNULL(CONVERT(VARCHAR(10),DD.INICIOVALIDEZ, 103),'') AS INICIOVALIDEZ, ISNULL(CONVERT(VARCHAR(10),DD.FINVALIDEZ,103),'') AS FINVALIDEZ, DD.LINEANUMERO AS LINEA FROM DONACION D INNER JOIN DONACIONDETALLE DD ON D.CODDONACION = DD.CODDONACION INNER JOIN SUCURSAL S ON DD.CODSUCURSAL = S.CODSUCURSAL WHERE D.CODDONACION = " & codigo_de_busqueda & " AND D.CODEMPRESA = " & empcodigo & " AND DD.CODSUCURSAL = " & codigo_suc
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
#End Region

#Region "Insert Update Delete"

    ''' <summary>
    ''' Creates a support record and its lines in one transaction and returns the new CODAPOYO, or 0
    ''' after rolling back. numApoyo, totalApoyo and PrecioNormal go straight to ValorNumerico, so
    ''' they must already be invariant numbers such as "1234.5", while each line's Monto is
    ''' converted from "1.234,50" form. The stored number can be higher than numApoyo; the audit
    ''' uses the stored one.
    ''' </summary>
    Public Function Insertar(ByVal CodProducto As Long, ByVal CodCliente As Long, ByVal CodMoneda As Long, ByVal fecha As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal observacion As String, ByVal numApoyo As String, ByVal codigoComprobante As Long, ByVal ipMaquina As String, ByVal totalApoyo As String, ByVal detalles As DataTable, ByVal PrecioNormal As String) As Long
        ser.Abrir(sqlc)
        ' Under ReadCommitted, the UPDLOCK, HOLDLOCK hints in the batch are what hold the range
        ' read for MAX(CODAPOYO) until commit, so two inserts cannot both read the same maximum.
        ' The name lets Rollback target this transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarApoyo")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The batch takes MAX(CODAPOYO)+1 as the new code, then searches for a free number:
            ' starting at @pNumApoyo it adds 1 while a record already has that NUMAPOYO for the
            ' same voucher type and branch. Example: numApoyo "15" with 15 and 16 taken stores 17.
            ' It then inserts the header, writes that number to ULTIMO of the DETPC row for this
            ' machine's IP, company, branch and voucher type, and selects CODIGO and NUMERO.
            sql = "DECLARE @EXISTE INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CONDICION INTEGER, 
@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODAPOYO), 0) + 1 FROM APOYOSOCIAL WITH (UPDLOCK, HOLDLOCK)) SET @CONDICION = 10 SET @NUMORDEN = @pNumApoyo WHILE @CONDICION = 10 
	BEGIN 
 SELECT @EXISTE=ISNULL(MAX(CODAPOYO),0) FROM APOYOSOCIAL        WHERE NUMAPOYO = @NUMORDEN AND CODCOMPROBANTE = " & codigoComprobante & " AND CODSUCURSAL = " & Codigo_Sucursal &
            "		IF @EXISTE = 0 			BEGIN 				SET @NUMEROCOMPROBANTE = @NUMORDEN 				SET @CONDICION=20 			END 		ELSE 			BEGIN 				SET @NUMORDEN=@NUMORDEN + 1 			END 	END 
 INSERT INTO APOYOSOCIAL(CODAPOYO, CODCLIENTE, CODPRODUCTO, CODUSUARIO, CODVENTA, FECGRA, CODMONEDA, OBSERVACION, CODEMPRESA, CODSUCURSAL, FECHA, NUMAPOYO, CODCOMPROBANTE, TOTALAPOYO, PRECIOBRUTOSERVICIO) VALUES ( @CODIGO, " & CodCliente & ", " & CodProducto & ", " & Codigo_Usuario & ", NULL, GETDATE(), " & CodMoneda & ", @pObservacion , " & Codigo_Empresa & ", " & Codigo_Sucursal & ", @pFecha, @NUMEROCOMPROBANTE, " & codigoComprobante & ", @pTotalApoyo, @pPrecioNormal)" _
& "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @pIp AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & codigoComprobante &
" SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Only free-text and amount values travel as parameters; codes are Long values
            ' concatenated into the batch.
            cmd.Parameters.AddWithValue("@pNumApoyo", ValorNumerico(numApoyo))
            cmd.Parameters.AddWithValue("@pObservacion", If(observacion, ""))
            cmd.Parameters.AddWithValue("@pFecha", If(fecha, ""))
            cmd.Parameters.AddWithValue("@pTotalApoyo", ValorNumerico(totalApoyo))
            cmd.Parameters.AddWithValue("@pPrecioNormal", ValorNumerico(PrecioNormal))
            cmd.Parameters.AddWithValue("@pIp", If(ipMaquina, ""))
            ' The reader skips the row counts of the INSERT and UPDATE, so the first result it
            ' reads is the final SELECT, which has no FROM and therefore returns exactly one row.
            dr = cmd.ExecuteReader
            Dim codigo As Long
            Dim numero As String
            If dr.HasRows = True Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If

            ' All lines go into one batch with numbered parameters (@pProveedor0, @pMonto0, ...)
            ' and LINEANUMERO starting at 0. With no rows the CommandText stays empty,
            ' ExecuteNonQuery throws, and the whole insert including the header is rolled back.
            sql = ""
            cmd.Parameters.Clear()
            For a As Integer = 0 To detalles.Rows.Count - 1 Step 1
                Dim montodispdec As String
                ' Assigning the cell to a String throws on DBNull, which also rolls the record
                ' back. Example: "1.234,50" loses its dots to "1234,50", its comma becomes a
                ' point, "1234.50", and ValorNumerico gives 1234.50.
                montodispdec = detalles.Rows(a).Item("Monto")
                montodispdec = montodispdec.Replace(".", "")
                montodispdec = montodispdec.Replace(",", ".")
                sql = sql & "INSERT INTO APOYOSOCIALDETALLE (CODAPOYO, CODPROVEEDOR, MONTO, LINEANUMERO) VALUES (" & codigo & ", @pProveedor" & a & ", @pMonto" & a & "," & a & ")"
                cmd.Parameters.AddWithValue("@pProveedor" & a, detalles.Rows(a).Item("CodProveedor"))
                cmd.Parameters.AddWithValue("@pMonto" & a, ValorNumerico(montodispdec))
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The three flags after the line count are 1, 0, 0 here, where Modificar passes 0, 1,
            ' 0 and Eliminar 0, 0, 1 in the same positions. The number written to the audit is the
            ' one the SQL settled on.
            Auditoria.InsertarMovimiento("Apoyo Social", funciones.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL",
            "CODSUCURSAL", CStr(Codigo_Sucursal), CStr(Codigo_Empresa)), funciones.Descripcion_Tabla("DESCOMPROBANTE",
            "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigoComprobante), CStr(Codigo_Empresa)), numero & " ",
            funciones.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(CodMoneda), CStr(Codigo_Empresa)),
            0, 0, fecha, Now.ToShortDateString, "", totalApoyo,
            detalles.Rows.Count, 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            ' Commit comes after the audit call, so an exception from the audit also undoes the
            ' record.
            myTrans.Commit()

            Return codigo
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarApoyo")
            Catch ex3 As SqlClient.SqlException
                MsgBox(ex3.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' ser.Cerrar runs on every path, including after the Return inside the Try.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Replaces a record's header fields and all its lines in one transaction, returning True on
    ''' commit and False after rollback. Lines are deleted and then rebuilt from detalles, numbered
    ''' from 0, so a line absent from the table is gone; their amounts come from the Costo column,
    ''' not Monto as in Insertar. numero is stored as given, with no search for a free number, and
    ''' no voucher balance is changed.
    ''' </summary>
    Public Function Modificar(ByVal cod_Apoyo As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_comprobante As Long, ByVal numero As String, ByVal fecha As String, ByVal totalApoyo As String, ByVal detalles As DataTable, ByVal codcliente As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarAjuste")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = ""
            ' The old lines go first so the reinserted ones cannot meet earlier rows with the same
            ' CODAPOYO and LINEANUMERO.
            sql = "DELETE FROM APOYOSOCIALDETALLE WHERE CODAPOYO = " & cod_Apoyo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.ExecuteNonQuery()

            sql = ""
            ' numero travels as a parameter, '' when Nothing, while the codes are concatenated;
            ' totalApoyo must be an invariant number.
            sql = "UPDATE APOYOSOCIAL SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & codigo_sucursal & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMAPOYO = @pNumero, FECHA = @pFecha, TOTALAPOYO = @pTotalApoyo, FECGRA = GETDATE(), CODCLIENTE = " & codcliente & " WHERE CODAPOYO = " & cod_Apoyo & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@pNumero", If(numero, ""))
            cmd.Parameters.AddWithValue("@pFecha", If(fecha, ""))
            cmd.Parameters.AddWithValue("@pTotalApoyo", ValorNumerico(totalApoyo))
            cmd.ExecuteNonQuery()

            sql = ""
            ' Same single-batch insert as Insertar, each statement ended by vbNewLine. An empty
            ' detalles leaves CommandText empty, so ExecuteNonQuery throws and the deletion and
            ' header update are rolled back too.
            cmd.Parameters.Clear()
            For i As Integer = 0 To detalles.Rows.Count - 1 Step 1
                Dim costosdec As String
                costosdec = detalles.Rows(i).Item("Costo")
                costosdec = costosdec.Replace(".", "")
                costosdec = costosdec.Replace(",", ".")
                sql = sql & "INSERT INTO APOYOSOCIALDETALLE (CODAPOYO, CODPROVEEDOR, MONTO, LINEANUMERO) VALUES (" & cod_Apoyo & ", @pProveedor" & i & ", @pCosto" & i & "," & i & ")" & vbNewLine
                cmd.Parameters.AddWithValue("@pProveedor" & i, detalles.Rows(i).Item("CodProveedor"))
                cmd.Parameters.AddWithValue("@pCosto" & i, ValorNumerico(costosdec))
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Auditoria.InsertarMovimiento("Apoyo Social", funciones.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL",
            "CODSUCURSAL", CStr(codigo_sucursal), CStr(codigo_empresa)), funciones.Descripcion_Tabla("DESCOMPROBANTE",
            "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigo_comprobante), CStr(codigo_empresa)), numero & " ",
            funciones.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codigo_moneda), CStr(codigo_empresa)),
            0, 0, fecha, Now.ToShortDateString, "", totalApoyo,
            detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarAjuste")
            Catch ex3 As SqlClient.SqlException
                MsgBox(ex3.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Close on an already closed SqlConnection raises no error, so calling it before
            ' ser.Cerrar is harmless.
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a support record that drew on vouchers and gives each line's amount back to its
    ''' voucher, in one transaction; failures return False with no message. Example: a line of
    ''' "100,00" on a voucher with MONTOASIGNADO 300 and MONTODISPONIBLE 700 leaves 200 and 800, the
    ''' reverse of InsertarApoyoSocialVale. The monto and Codvale lookups match the columns Monto
    ''' and CodVale because name lookups on a DataRow ignore case when no exact match exists.
    ''' </summary>
    Public Function Eliminar(ByVal codigoAjuste As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal codEmpresa As Long, ByVal codigoComprobante As Long, ByVal totalcosto As String, ByVal fechaAjuste As String, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal numero As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarValeTS")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            ' Balances are returned before the rows are deleted; a failure at any step rolls back
            ' both.
            For i As Long = 0 To detalles.Rows.Count - 1 Step 1
                Dim montodispdec As String
                montodispdec = detalles.Rows(i).Item("monto")
                montodispdec = montodispdec.Replace(".", "")
                montodispdec = montodispdec.Replace(",", ".")
                sql = ""
                ' Each line runs its own UPDATE, with parameters cleared and re-added per row; a
                ' line whose voucher code matches nothing changes no row and raises no error.
                sql = "UPDATE VALESUCURSAL SET MONTOASIGNADO = MONTOASIGNADO - @pMonto, MONTODISPONIBLE  = MONTODISPONIBLE + @pMonto WHERE CODVALE = @pVale"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pMonto", ValorNumerico(montodispdec))
                cmd.Parameters.AddWithValue("@pVale", detalles.Rows(i).Item("Codvale"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            sql = ""
            ' Lines are deleted before the header so no line is left pointing to a removed record.
            sql = "DELETE FROM APOYOSOCIALDETALLE WHERE CODAPOYO = " & codigoAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM APOYOSOCIAL WHERE CODAPOYO = " & codigoAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Auditoria.InsertarMovimiento("Apoyo Social Vale", funciones.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL",
            "CODSUCURSAL", CStr(codigoSucursal), CStr(codEmpresa)), funciones.Descripcion_Tabla("DESCOMPROBANTE",
            "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigoComprobante), CStr(codEmpresa)), numero & " ",
            funciones.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codigoMoneda), CStr(codEmpresa)),
            0, 0, fechaAjuste, Now.ToShortDateString, "", totalcosto,
            detalles.Rows.Count, 0, 0, 1, codigoUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarValeTS")
            Catch ex3 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Removes one voucher and gives its Monto back to the donation line it came from, matched by
    ''' branch, donation and line number, lowering MONTOASIGNADO and raising MONTODISPONIBLE.
    ''' CodVale, Monto, lineadonaciondet and coddonacion go straight to ValorNumerico, so they must
    ''' be invariant numbers such as "250.00". Example: Monto "250" on a line with 1000 assigned and
    ''' 0 available leaves 750 and 250.
    ''' </summary>
    Public Function EliminarAsignacion(ByVal CodProducto As Long, ByVal Codigo_Sucursal As Long, ByVal CodVale As String, ByVal Monto As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal lineadonaciondet As String, ByVal coddonacion As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarVales")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The voucher is matched by CODVALE together with its branch and product.
            sql = "DELETE FROM VALESUCURSAL WHERE CODSUCURSAL = " & Codigo_Sucursal & " AND CODPRODUCTO=" & CodProducto & " AND CODVALE = @pVale"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pVale", ValorNumerico(CodVale))
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE DONACIONDETALLE SET MONTOASIGNADO = MONTOASIGNADO - @pMonto, MONTODISPONIBLE = MONTODISPONIBLE + @pMonto  WHERE CODSUCURSAL = " & Codigo_Sucursal & " AND CODDONACION=@pDonacion  AND LINEANUMERO = @pLinea"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pMonto", ValorNumerico(Monto))
            cmd.Parameters.AddWithValue("@pDonacion", ValorNumerico(coddonacion))
            cmd.Parameters.AddWithValue("@pLinea", ValorNumerico(lineadonaciondet))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Audit goes through InsertarTabla, with flags 0, 0, 1 and the product barcode and
            ' branch name in the text.
            Auditoria.InsertarTabla("Vales", "Producto: " & funciones.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), CStr(Codigo_Empresa)), "Sucursal: " & funciones.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Codigo_Sucursal), CStr(Codigo_Empresa)) & " MONTO: " & Monto, 0, 0, 1, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarVales")
            Catch ex3 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every support record for one branch, product and client, lines first and then
    ''' headers, as one batch inside a transaction. No audit call is made and failures return False
    ''' with no message.
    ''' </summary>
    Public Function EliminarTodo(ByVal CodSucursal As Long, ByVal codProducto As Long, ByVal codcliente As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The subquery picks the headers before any of them is deleted, so the lines of
            ' exactly those headers are removed first.
            sql = "DELETE FROM APOYOSOCIALDETALLE WHERE CODAPOYO IN (SELECT CODAPOYO FROM APOYOSOCIAL WHERE CODSUCURSAL = " & CodSucursal & " AND CODPRODUCTO = " & codProducto & " AND CODCLIENTE = " & codcliente & ") DELETE FROM APOYOSOCIAL WHERE CODSUCURSAL = " & CodSucursal & " AND CODPRODUCTO = " & codProducto & " AND CODCLIENTE = " & codcliente
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch ex3 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Codsucursal and Codproducto are sent as string parameters, '' when Nothing, and the audit
    ''' names the product through its CODIGOBARRA.
    ''' </summary>
    Public Function EliminarTodoVale(ByVal CodDonacion As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long, ByVal Codsucursal As String, ByVal Codproducto As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosVales")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "--DELETE FROM VALESUCURSAL WHERE CODDONACION=" & CodDonacion & " AND CODSUCURSAL = @pSucursal AND CODPRODUCTO = @pProducto"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pSucursal", If(Codsucursal, ""))
            cmd.Parameters.AddWithValue("@pProducto", If(Codproducto, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Auditoria.InsertarTabla("VALESUCURSAL", "Producto: " & funciones.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(Codproducto), CStr(Codigo_Empresa)), "Todas las listas que tiene el producto", 0, 0, 1, codigo_usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosVales")
            Catch ex3 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "Funciones"

    ''' <summary>
    ''' Parses with the invariant culture and NumberStyles.Float, which accepts surrounding blanks,
    ''' a leading sign, a '.' decimal point and an exponent but no thousands separator: "1234.5" and
    ''' "-3.5E2" (-350) parse, "1,234.5" and "1.234,5" throw. Nothing or "" also throws, which
    ''' inside the write methods leads to rollback.
    ''' </summary>
    Private Shared Function ValorNumerico(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Maps the exact text "NULL" to DBNull.Value so the parameter stores SQL NULL; the donation
    ''' methods first turn product codes "0" and "" into "NULL". Any other text must parse as a
    ''' number.
    ''' </summary>
    Private Shared Function ValorONulo(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return ValorNumerico(valor)
    End Function

    Public Function CargarDescuento(ByVal codCliente As Long, ByVal codproducto As Long, ByVal canDecimales As Integer, ByVal fecha As String, empcodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT AP.CODCLIENTE AS CODCLIENTE, CL.NUMCLIENTE AS NUMCLIENTE, " &
 " RTRIM(CL.NOMBRE) + ', ' + RTRIM(CL.APELLIDO) AS DESCLIENTE, AP.CODPROVEEDOR AS CODPROVEEDOR, " &
 " PV.NUMPROVEEDOR AS NUMPROVEEDOR, (RTRIM(PV.APELLIDO) + ', ' + RTRIM(PV.NOMBRE)) AS DESPROVEEDOR, " &
 " P.CODPRODUCTO AS CODPRODUCTO, P.CODIGOBARRA AS CODIGOBARRA, P.DESPRODUCTO AS DESPRODUCTO, " &
 " ISNULL(AP.CODVENTA, 0) AS CODVENTA, " &
 " ISNULL(V.NUMVENTA, '') AS NUMVENTA, AP.CODMONEDA, M.NUMMONEDA, " &
 " M.DESMONEDA, AP.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL, " &
 " ISNULL((CONVERT(VARCHAR(10),AP.FECHA,103)),'') AS FECHA, AP.MONTO AS MONTO, " &
 " PR.PRECIOVENTA AS PRECIOVENTA " &
 " FROM APOYOSOCIAL AP " &
 " INNER JOIN CLIENTES CL ON CL.CODCLIENTE = AP.CODCLIENTE " &
 " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = AP.CODPROVEEDOR " &
 " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = AP.CODPRODUCTO " &
 " LEFT OUTER JOIN VENTAS V ON V.CODVENTA = AP.CODVENTA " &
 " INNER JOIN MONEDA M ON M.CODMONEDA = AP.CODMONEDA " &
 " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = AP.CODSUCURSAL " &
 " LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = AP.CODPRODUCTO WHERE AP.CODCLIENTE = " & codCliente & " AND AP.CODPRODUCTO = " & codproducto & " AND AP.FECHA = @pFecha "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pFecha", If(fecha, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    Public Function ExisteDetalleDescuento(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodCliente As Long, ByVal Codigo_Moneda As Long, ByVal CodProveedor As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        ' The CASE returns the text 'True' or 'False'; COUNT(*) is never negative, so exactly one
        ' branch matches. The product code is compared as a string parameter, '' when Nothing.
        sql = "select case when (SELECT count(*) as cantidad FROM APOYOSOCIAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @pProducto and codsucursal = " & Codigo_Sucursal & " and codcliente = " & CodCliente & " and codmoneda = " & Codigo_Moneda & " and codproveedor = " & CodProveedor & " ) <= 0  then 'False' when (SELECT count(*) as cantidad FROM APOYOSOCIAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @pProducto and codsucursal = " & Codigo_Sucursal & " and codcliente = " & CodCliente & "  and codmoneda = " & Codigo_Moneda & " and codproveedor = " & CodProveedor & " ) > 0  then 'True' end as Existe "

        cmd.CommandText = sql
        cmd.Connection = sqlc
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@pProducto", If(Codigo_Producto, ""))
        ' A failure to run the query closes the connection and reaches the caller.
        ' A failure while reading is swallowed, and the function then returns False, the default
        ' Boolean value.
        Try
            dr = cmd.ExecuteReader
        Catch
            ser.Cerrar(sqlc)
            Throw
        End Try
        Try
            dr.Read()
            If dr.Item("Existe") = "True" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new DataSet with the price rows of one product at one company and branch.
    ''' PR.CODLISTA is selected twice, so the ISNULL copy is named CODLISTA1 by Fill. On error the
    ''' message is shown and the function ends without a Return, so the caller gets Nothing.
    ''' </summary>
    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet
        sqlc = New SqlConnection
        sqlc = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA, PR.CODSUCURSAL FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU "
        Try
            da = New SqlClient.SqlDataAdapter(sql, sqlc)
            ds = New DataSet
            da.Fill(ds)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet
        ' Like Producto_Precio, this replaces sqlc with the connection returned by ser.Abrir(),
        ' and ds is the new DataSet filled below.
        sqlc = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        sqlc = ser.Abrir
        sql = ""
        ' Errors reach the caller. PRECIOVENTA is taken from the price whose
        ' priority has ORDEN = 1 for the given branch, list and currency. The LEFT JOINs yield one
        ' row for each price row of the product.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SET @TIPOLI = " & codigo_tipolista & " SET @MONEDAVENTA = " & codigo_moneda & " SELECT P.ACTUALIZARSTOCK AS ACTUALIZARSTOCK, P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, P.PRODUCTOACTIVO, ISNULL(P.COSTOPP,0) AS COSTOPP, ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA FROM PRODUCTOS P LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        Try
            da = New SqlClient.SqlDataAdapter(sql, sqlc)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Creates a donation header and its branch lines in one transaction and returns the new
    ''' CODDONACION, or 0 after rollback. The header code is MAX(CODDONACION)+1 and NUMDONACION is
    ''' stored as numApoyo, with no search for a free number. numApoyo, totalApoyo, totaldisponible
    ''' and totalasignado must already be invariant numbers; TOTALUTILIZADO starts at 0.
    ''' </summary>
    Public Function InsertarDonacion(ByVal CodProducto As String, ByVal CodProveedor As Long, ByVal fecha As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal numApoyo As String, ByVal totalApoyo As String, ByVal detalles As DataTable, ByVal fecha2 As String, ByVal totalasignado As String, ByVal totaldisponible As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDon")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' "0" and "" both become "NULL", which ValorONulo later sends as a database NULL.
        If CodProducto = "0" Then
            CodProducto = "NULL"
        ElseIf CodProducto = "" Then
            CodProducto = "NULL"
        End If
        Try
            sql = ""
            sql = "DECLARE @EXISTE INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CONDICION INTEGER, 
@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODDONACION), 0) + 1 FROM DONACION) /*SET @CONDICION = 10 SET @NUMORDEN = @pNumApoyo WHILE @CONDICION = 10 
	BEGIN 
 SELECT @EXISTE=ISNULL(MAX(CODAPOYO),0) FROM APOYOSOCIAL        WHERE NUMAPOYO = @NUMORDEN AND CODCOMPROBANTE =  AND CODSUCURSAL = " &
            "		IF @EXISTE = 0 			BEGIN 				SET @NUMEROCOMPROBANTE = @NUMORDEN 				SET @CONDICION=20 			END 		ELSE 			BEGIN 				SET @NUMORDEN=@NUMORDEN + 1 			END 	END 
 */INSERT INTO DONACION(CODDONACION, CODPROVEEDOR, CODEMPRESA, CODUSUARIO, NUMDONACION, CODPRODUCTO, TOTALDONACION, TOTALDISPONIBLE, TOTALUTILIZADO, FECHAEMISION, FECHAVCTO, FECGRA, TOTALASIGNADO) VALUES ( @CODIGO, " & CodProveedor & ", " & Codigo_Empresa & ", " & Codigo_Usuario & ", @pNumApoyo, @pProducto , @pTotalApoyo,@pTotalDisponible,0, @pFecha, @pFecha2, GETDATE(),@pTotalAsignado)SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNumApoyo", ValorNumerico(numApoyo))
            cmd.Parameters.AddWithValue("@pProducto", ValorONulo(CodProducto))
            cmd.Parameters.AddWithValue("@pTotalApoyo", ValorNumerico(totalApoyo))
            cmd.Parameters.AddWithValue("@pTotalDisponible", ValorNumerico(totaldisponible))
            cmd.Parameters.AddWithValue("@pFecha", If(fecha, ""))
            cmd.Parameters.AddWithValue("@pFecha2", If(fecha2, ""))
            cmd.Parameters.AddWithValue("@pTotalAsignado", ValorNumerico(totalasignado))
            dr = cmd.ExecuteReader
            Dim codigo As Long
            If dr.HasRows = True Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                dr.Close()
            End If

            ' Lines are numbered from 1 (a + 1) and start with MONTOASIGNADO 0. Monto, MontoUtil
            ' and MontoDisp each go from "1.234,50" form to 1234.50; inicioval and finval are
            ' passed as text for SQL to convert, and CodSucursal as the cell's own value. An empty
            ' detalles leaves CommandText empty, so the header is rolled back and 0 returned.
            sql = ""
            cmd.Parameters.Clear()
            For a As Integer = 0 To detalles.Rows.Count - 1 Step 1
                Dim inicioval As String = detalles.Rows(a).Item("inicioval")
                Dim finval As String = detalles.Rows(a).Item("finval")
                Dim montodisp As String
                montodisp = detalles.Rows(a).Item("Monto")
                montodisp = montodisp.Replace(".", "")
                montodisp = montodisp.Replace(",", ".")
                Dim MontoUtil As String
                MontoUtil = detalles.Rows(a).Item("MontoUtil")
                MontoUtil = MontoUtil.Replace(".", "")
                MontoUtil = MontoUtil.Replace(",", ".")
                Dim montoDispDet As String
                montoDispDet = detalles.Rows(a).Item("MontoDisp")
                montoDispDet = montoDispDet.Replace(".", "")
                montoDispDet = montoDispDet.Replace(",", ".")
                Dim codProductoDet As String
                ' A line's product code of "0" or "" is stored as NULL, as for the header.
                codProductoDet = detalles.Rows(a).Item("CodProducto")
                If codProductoDet = "0" Then
                    codProductoDet = "NULL"
                ElseIf codProductoDet = "" Then
                    codProductoDet = "NULL"
                End If

                sql = sql & "INSERT INTO DONACIONDETALLE (CODDONACION, CODSUCURSAL, MONTO, MONTODISPONIBLE, MONTOUTILIZADO," &
                "INICIOVALIDEZ, FINVALIDEZ, LINEANUMERO, MONTOASIGNADO, CODPRODUCTO) " &
                "VALUES (" & codigo & ", @pSucursal" & a & ", @pMonto" & a & ",@pDisp" & a & ",@pUtil" & a & ",@pInicio" & a & ",@pFin" & a & "," & a + 1 & ", 0,@pProducto" & a & ")"
                cmd.Parameters.AddWithValue("@pSucursal" & a, detalles.Rows(a).Item("CodSucursal"))
                cmd.Parameters.AddWithValue("@pMonto" & a, ValorNumerico(montodisp))
                cmd.Parameters.AddWithValue("@pDisp" & a, ValorNumerico(montoDispDet))
                cmd.Parameters.AddWithValue("@pUtil" & a, ValorNumerico(MontoUtil))
                cmd.Parameters.AddWithValue("@pInicio" & a, inicioval)
                cmd.Parameters.AddWithValue("@pFin" & a, finval)
                cmd.Parameters.AddWithValue("@pProducto" & a, ValorONulo(codProductoDet))
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Auditoria.InsertarMovimiento("Donacion", "",
            "", numApoyo & " ",
            funciones.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", "1", CStr(Codigo_Empresa)),
            0, 0, fecha, Now.ToShortDateString, "Donante: " & funciones.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", CStr(CodProveedor), CStr(Codigo_Empresa)), totalApoyo,
            detalles.Rows.Count, 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()

            Return codigo
        Catch ex As Exception
            ' The message also shows the SQL text, which is the lines batch when the failure came
            ' after the header insert.
            MsgBox("adentro_gran " & ex.ToString & " " & sql)
            Try
                myTrans.Rollback("InsertarDon")
            Catch ex3 As SqlClient.SqlException
                MsgBox("adentro_chic " & ex3.ToString & " " & sql)
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Updates a donation's dates and total and upserts each line, all in one transaction; returns
    ''' CodDonacion converted to Long, or 0 after rollback. TOTALDISPONIBLE, TOTALUTILIZADO and
    ''' TOTALASIGNADO on the header are left as stored. CodDonacion must parse both in ValorNumerico
    ''' and as a Long.
    ''' </summary>
    Public Function ModificarDonacion(ByVal CodDonacion As String, ByVal CodProducto As Long, ByVal CodProveedor As Long, ByVal fecha As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal numApoyo As String, ByVal totalApoyo As String, ByVal detalles As DataTable, ByVal fecha2 As String, ByVal totaldisponible As String, ByVal totalutilizado As String, ByVal totalAsignado As String, ByVal linea As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDon")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim sqlDonacion As String = ""
            sqlDonacion = sqlDonacion & " UPDATE DONACION SET FECHAEMISION = @pFecha , FECHAVCTO = @pFecha2, TOTALDONACION = @pTotalApoyo WHERE CODDONACION = @pDonacion"
            cmd.CommandText = sqlDonacion
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pFecha", If(fecha, ""))
            cmd.Parameters.AddWithValue("@pFecha2", If(fecha2, ""))
            cmd.Parameters.AddWithValue("@pTotalApoyo", ValorNumerico(totalApoyo))
            cmd.Parameters.AddWithValue("@pDonacion", ValorNumerico(CodDonacion))
            cmd.ExecuteNonQuery()


            sql = ""
            ' Each line runs as its own command with its own parameters, so an empty detalles just
            ' updates the header and commits. Amount texts go from "1.234,50" to 1234.50, and a
            ' product code of "" or "0" becomes NULL.
            For a As Integer = 0 To detalles.Rows.Count - 1 Step 1
                Dim inicioval As String = detalles.Rows(a).Item("inicioval")
                Dim finval As String = detalles.Rows(a).Item("finval")
                Dim codsuc As String = detalles.Rows(a).Item("CodSucursal")
                Dim codigoProducto As String = detalles.Rows(a).Item("Codproducto")
                Dim montodispdec As String
                montodispdec = detalles.Rows(a).Item("Monto")
                montodispdec = montodispdec.Replace(".", "")
                montodispdec = montodispdec.Replace(",", ".")
                Dim montoUtdec As String
                montoUtdec = detalles.Rows(a).Item("MontoUtil")
                montoUtdec = montoUtdec.Replace(".", "")
                montoUtdec = montoUtdec.Replace(",", ".")
                Dim montoDisdec As String
                montoDisdec = detalles.Rows(a).Item("MontoDisp")
                montoDisdec = montoDisdec.Replace(".", "")
                montoDisdec = montoDisdec.Replace(",", ".")
                If codigoProducto = "" Then
                    codigoProducto = "NULL"
                ElseIf codigoProducto = "0" Then
                    codigoProducto = "NULL"
                End If

                sql = ""
                ' This is an upsert keyed on donation and line number (row index + 1).
                ' MAX(CODDONACION) is 0 only when no such line exists, and then the line is
                ' inserted with MONTOASIGNADO 0. Otherwise it is updated, and MONTOUTILIZADO and
                ' MONTOASIGNADO are kept as stored. Lines numbered above the row count stay in the
                ' table.
                sql = sql & "DECLARE @EXISTE AS NUMERIC(18) SET @EXISTE = (SELECT ISNULL(MAX(CODDONACION), 0) FROM DONACIONDETALLE WHERE CODDONACION = @pDonacion AND LINEANUMERO = " & a + 1 & ")
 IF @EXISTE = 0 BEGIN 
INSERT INTO DONACIONDETALLE (CODDONACION, CODSUCURSAL, MONTO, MONTODISPONIBLE, MONTOUTILIZADO,INICIOVALIDEZ, FINVALIDEZ, LINEANUMERO, MONTOASIGNADO, CODPRODUCTO)
 VALUES (@pDonacion, @pSucursal, @pMonto,@pDisp,@pUtil,@pInicio,@pFin," & a + 1 & ", 0,@pProducto)
" & " END ELSE BEGIN 
" & "UPDATE DONACIONDETALLE SET MONTO = @pMonto, MONTODISPONIBLE = @pDisp, CODSUCURSAL = @pSucursal, INICIOVALIDEZ = @pInicio, FINVALIDEZ = @pFin " & ", CODPRODUCTO = @pProducto WHERE CODDONACION = @pDonacion AND LINEANUMERO = " & a + 1 & "
" & " END "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' The donation code and line values are bound again for every row because the
                ' parameters were cleared just before.
                cmd.Parameters.AddWithValue("@pDonacion", ValorNumerico(CodDonacion))
                cmd.Parameters.AddWithValue("@pSucursal", detalles.Rows(a).Item("CodSucursal"))
                cmd.Parameters.AddWithValue("@pMonto", ValorNumerico(montodispdec))
                cmd.Parameters.AddWithValue("@pDisp", ValorNumerico(montoDisdec))
                cmd.Parameters.AddWithValue("@pUtil", ValorNumerico(montoUtdec))
                cmd.Parameters.AddWithValue("@pInicio", inicioval)
                cmd.Parameters.AddWithValue("@pFin", finval)
                cmd.Parameters.AddWithValue("@pAsignado", ValorNumerico(totalAsignado))
                cmd.Parameters.AddWithValue("@pProducto", ValorONulo(codigoProducto))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            Auditoria.InsertarMovimiento("Apoyo Social", funciones.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL",
            "CODSUCURSAL", Nothing, CStr(Codigo_Empresa)), funciones.Descripcion_Tabla("DESCOMPROBANTE",
            "TIPOCOMPROBANTE", "CODCOMPROBANTE", Nothing, CStr(Codigo_Empresa)), " ",
            funciones.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", "1", CStr(Codigo_Empresa)),
            0, 0, fecha, Now.ToShortDateString, "", totalApoyo,
            detalles.Rows.Count, 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return CodDonacion
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarDon")
            Catch ex3 As SqlClient.SqlException
                MsgBox(ex3.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function ExisteDetalleVale(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodDonacion As Long, ByVal CodVendedor As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM VALESUCURSAL where /*codempresa = " & Codigo_Empresa & " and*/ CODPRODUCTO = @pProducto and codsucursal = " & Codigo_Sucursal & "  and CODVENDEDOR = " & CodVendedor & " and CODDONACION = " & CodDonacion & ") <= 0  then 'False' when (SELECT count(*) as cantidad FROM VALESUCURSAL where /*codempresa = " & Codigo_Empresa & " and*/ CODPRODUCTO = @pProducto and codsucursal = " & Codigo_Sucursal & " and CODVENDEDOR = " & CodVendedor & "  and CODDONACION = " & CodDonacion & ") > 0  then 'True' end as Existe "

        cmd.CommandText = sql
        cmd.Connection = sqlc
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@pProducto", If(Codigo_Producto, ""))
        Try
            dr = cmd.ExecuteReader
        Catch
            ser.Cerrar(sqlc)
            Throw
        End Try
        Try
            dr.Read()
            ' The text 'True' from the CASE is compared as a string; a read failure is swallowed
            ' and the function returns False.
            If dr.Item("Existe") = "True" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' In one transaction, sets a voucher's MONTO from PrecioVenta and its MONTODISPONIBLE from
    ''' codmoneda, then sets the donation line's MONTODISPONIBLE and MONTOASIGNADO to disponibleSuc
    ''' and asignadoSuc. These replace what is stored instead of adjusting it, so the caller
    ''' computes them. Each text goes from "1.234,50" form to 1234.50. Failures return False with no
    ''' message.
    ''' </summary>
    Public Function ModificarVale(ByVal CodProducto As Long, ByVal CodVendedor As Long, ByVal CodDonacion As Long, ByVal CodSucursal As Long, ByVal PrecioVenta As String, ByVal codmoneda As String, ByVal codlistabase As String, ByVal inicioval As String, ByVal finval As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal lineadonacion As Long, ByVal disponibleSuc As String, asignadoSuc As String) As Boolean
        Dim montodispdec As String
        montodispdec = PrecioVenta
        montodispdec = montodispdec.Replace(".", "")
        montodispdec = montodispdec.Replace(",", ".")
        Dim moneda As String
        moneda = codmoneda
        moneda = moneda.Replace(".", "")
        moneda = moneda.Replace(",", ".")
        disponibleSuc = disponibleSuc.Replace(".", "")
        disponibleSuc = disponibleSuc.Replace(",", ".")
        asignadoSuc = asignadoSuc.Replace(".", "")
        asignadoSuc = asignadoSuc.Replace(",", ".")
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' The voucher is found by branch, product, seller, donation and line, so every voucher
            ' matching all five gets the same MONTO and MONTODISPONIBLE.
            sql = "UPDATE VALESUCURSAL SET MONTO = @pMonto, MONTODISPONIBLE=@pDisponible WHERE codsucursal = " & CodSucursal & " and codproducto = " & CodProducto & " and CODVENDEDOR = " & CodVendedor & "  and coddonacion = " & CodDonacion & " and lineadonacion = " & lineadonacion
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pMonto", ValorNumerico(montodispdec))
            cmd.Parameters.AddWithValue("@pDisponible", ValorNumerico(moneda))
            cmd.ExecuteNonQuery()

            sql = ""
            ' Example: disponibleSuc "7.500,00" and asignadoSuc "2.500,00" store 7500.00 and
            ' 2500.00 on that donation line.
            sql = "UPDATE DONACIONDETALLE SET MONTODISPONIBLE = @pDisponibleSuc ,MONTOASIGNADO = @pAsignadoSuc " &
            "WHERE CODDONACION = " & CodDonacion &
            " AND CODSUCURSAL = " & CodSucursal &
            " AND LINEANUMERO = " & lineadonacion
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pDisponibleSuc", ValorNumerico(disponibleSuc))
            cmd.Parameters.AddWithValue("@pAsignadoSuc", ValorNumerico(asignadoSuc))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' codmoneda is also passed as the CODLISTA code to Descripcion_Tabla for the audit
            ' text; the flags are 0, 1, 0.
            Auditoria.InsertarTabla("VALESUCURSAL", "Producto: " & funciones.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), CStr(Codigo_Empresa)), "TRABAJADOR SOC.: " & funciones.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codmoneda, CStr(Codigo_Empresa)) & " Precio:" & montodispdec & " Modifica todas las Listas Bases que correpondan", 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPrecio")
            Catch ex3 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Creates a voucher coded MAX(CODVALE)+1 with MONTOASIGNADO 0, then sets the donation line's
    ''' MONTODISPONIBLE and MONTOASIGNADO to the given branch totals, in one transaction; returns
    ''' True, or shows the error and returns False after rollback. The totals replace the stored
    ''' ones: for a line with 1000 available to show a new 300 voucher, the caller sends
    ''' disponibleSuc "700" and asignadoSuc "300".
    ''' </summary>
    Public Function InsertarVale(ByVal CodProducto As Long, ByVal CodVendedor As Long, ByVal CodDonacion As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal montodisp As String, montoutil As String, ByVal inicioval As String, ByVal finval As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal montoasig As String, ByVal disponibleSuc As String, asignadoSuc As String, lineaDonacion As String) As Boolean
        Dim montodispdec As String
        montodispdec = PrecioVenta
        montodispdec = montodispdec.Replace(".", "")
        montodispdec = montodispdec.Replace(",", ".")
        montodisp = montodisp.Replace(".", "")
        montodisp = montodisp.Replace(",", ".")
        montoutil = montoutil.Replace(".", "")
        montoasig = montoasig.Replace(".", "")
        disponibleSuc = disponibleSuc.Replace(".", "")
        disponibleSuc = disponibleSuc.Replace(",", ".")
        asignadoSuc = asignadoSuc.Replace(".", "")
        asignadoSuc = asignadoSuc.Replace(",", ".")
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVale")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODVALE), 0) + 1 FROM VALESUCURSAL) " &
" INSERT INTO VALESUCURSAL(CODVALE, CODDONACION, CODSUCURSAL, LINEADONACION, MONTO, MONTODISPONIBLE, MONTOUTILIZADO, 
CODPRODUCTO, CODVENDEDOR, CODUSUARIO, INICIOVALIDEZ, FINVALIDEZ, MONTOASIGNADO) 
 VALUES (@CODIGO, " & CodDonacion & ", " & Codigo_Sucursal & " , @pLinea,@pMonto ,@pDisponible,@pUtilizado, " & CodProducto & ", " & CodVendedor & ", " & Codigo_Usuario & ", @pInicio,@pFin, 0) 
"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' lineaDonacion is parsed here for the voucher's LINEADONACION and again below for the
            ' line the UPDATE targets, so both refer to the same donation line.
            cmd.Parameters.AddWithValue("@pLinea", ValorNumerico(lineaDonacion))
            cmd.Parameters.AddWithValue("@pMonto", ValorNumerico(montodispdec))
            cmd.Parameters.AddWithValue("@pDisponible", ValorNumerico(montodisp))
            cmd.Parameters.AddWithValue("@pUtilizado", ValorNumerico(montoutil))
            cmd.Parameters.AddWithValue("@pInicio", If(inicioval, ""))
            cmd.Parameters.AddWithValue("@pFin", If(finval, ""))
            cmd.ExecuteNonQuery()

            sql = ""
            ' The donation line is matched by donation, branch and line number; no match changes
            ' no row and raises no error.
            sql = "UPDATE DONACIONDETALLE SET MONTODISPONIBLE = @pDisponibleSuc ,MONTOASIGNADO = @pAsignadoSuc " &
            "WHERE CODDONACION = " & CodDonacion &
            " AND CODSUCURSAL = " & Codigo_Sucursal &
            " AND LINEANUMERO = @pLinea"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pDisponibleSuc", ValorNumerico(disponibleSuc))
            cmd.Parameters.AddWithValue("@pAsignadoSuc", ValorNumerico(asignadoSuc))
            cmd.Parameters.AddWithValue("@pLinea", ValorNumerico(lineaDonacion))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Auditoria.InsertarTabla("Valesucursal", "Servicio: " & funciones.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), CStr(Codigo_Empresa)), "SUCURSAL: " & funciones.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Codigo_Sucursal), CStr(Codigo_Empresa)) & " Vendedor:" & funciones.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CStr(CodVendedor), CStr(Codigo_Empresa)) & "Nueva trabajadora social", 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarVale")
            Catch ex3 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists the vouchers of one branch, given as codigo_de_busqueda, on one donation line, with
    ''' seller, branch and optional product. CODVALE is returned both as LINEA and as CODVALE, and
    ''' the INNER JOINs drop a voucher whose branch or seller row is missing. The table is dt,
    ''' shared with CargarDescuento.
    ''' </summary>
    Public Function CargarValeDetalle(ByVal codigo_de_busqueda As Long, ByVal coddonacion As Long, ByVal lineadonacion As Long, empcodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT v.CODVALE AS LINEA, v.CODVENDEDOR, v2.DESVENDEDOR AS VENDEDOR,
 v.CODSUCURSAL, s.DESSUCURSAL AS DESSUCURSAL, ISNULL(v.CODPRODUCTO,0) AS CODPRODUCTO, ISNULL(p.DESPRODUCTO,'') AS DESPRODUCTO, 
 v.MONTO, v.MONTODISPONIBLE AS TOTALDISPONIBLE, v.MONTOUTILIZADO AS TOTALUTILIZADO, v.MONTOASIGNADO AS TOTALASIGNADO,  
v.INICIOVALIDEZ AS INICIOVAL, v.FINVALIDEZ AS FINVAL, v.CODVALE 
 FROM dbo.VALESUCURSAL v 
 JOIN dbo.SUCURSAL s ON v.CODSUCURSAL = s.CODSUCURSAL 
 LEFT OUTER JOIN dbo.PRODUCTOS p ON v.CODPRODUCTO = p.CODPRODUCTO 
 JOIN dbo.VENDEDOR v2 ON v.CODVENDEDOR = v2.CODVENDEDOR 
 WHERE v.CODSUCURSAL = " & codigo_de_busqueda & " AND v.CODDONACION = " & coddonacion & " AND v.LINEADONACION = " & lineadonacion

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function


    ''' <summary>
    ''' Works like Insertar, but the header also stores the voucher and seller, and each line
    ''' records the voucher it draws on and moves its amount on that voucher from MONTODISPONIBLE to
    ''' MONTOASIGNADO. Returns the new CODAPOYO, or 0 after rollback. codVale and codVendedor must
    ''' parse as invariant numbers; Eliminar is the method that gives these amounts back.
    ''' </summary>
    Public Function InsertarApoyoSocialVale(ByVal CodProducto As Long, ByVal CodCliente As Long, ByVal CodMoneda As Long, ByVal fecha As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal observacion As String, ByVal numApoyo As String, ByVal codigoComprobante As Long, ByVal ipMaquina As String, ByVal totalApoyo As String, ByVal detalles As DataTable, ByVal PrecioNormal As String, ByVal codVale As String, ByVal codVendedor As String, ByVal montoasignado As Decimal, ByVal montodisponible As Decimal) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarApoyo")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Same batch as Insertar: next CODAPOYO under UPDLOCK, HOLDLOCK, first free NUMAPOYO
            ' from @pNumApoyo upward for the voucher type and branch, header insert, DETPC.ULTIMO
            ' update, then CODIGO and NUMERO selected.
            sql = "DECLARE @EXISTE INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CONDICION INTEGER, 
@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODAPOYO), 0) + 1 FROM APOYOSOCIAL WITH (UPDLOCK, HOLDLOCK)) SET @CONDICION = 10 SET @NUMORDEN = @pNumApoyo WHILE @CONDICION = 10 
	BEGIN 
 SELECT @EXISTE=ISNULL(MAX(CODAPOYO),0) FROM APOYOSOCIAL        WHERE NUMAPOYO = @NUMORDEN AND CODCOMPROBANTE = " & codigoComprobante & " AND CODSUCURSAL = " & Codigo_Sucursal &
            "		IF @EXISTE = 0 			BEGIN 				SET @NUMEROCOMPROBANTE = @NUMORDEN 				SET @CONDICION=20 			END 		ELSE 			BEGIN 				SET @NUMORDEN=@NUMORDEN + 1 			END 	END 
 INSERT INTO APOYOSOCIAL(CODAPOYO, CODCLIENTE, CODPRODUCTO, CODUSUARIO, CODVENTA, FECGRA, CODMONEDA, OBSERVACION, CODEMPRESA, CODSUCURSAL, FECHA, NUMAPOYO, CODCOMPROBANTE, TOTALAPOYO, PRECIOBRUTOSERVICIO, CODVALE, CODVENDEDOR) VALUES ( @CODIGO, " & CodCliente & ", " & CodProducto & ", " & Codigo_Usuario & ", NULL, GETDATE(), " & CodMoneda & ", @pObservacion , " & Codigo_Empresa & ", " & Codigo_Sucursal & ", @pFecha, @NUMEROCOMPROBANTE, " & codigoComprobante & ", @pTotalApoyo, @pPrecioNormal,@pVale,@pVendedor)" _
& "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @pIp AND CODEMPRESA = " & Codigo_Empresa & " AND CODSUCURSAL = " & Codigo_Sucursal & " AND CODCOMPROBANTE = " & codigoComprobante &
" SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNumApoyo", ValorNumerico(numApoyo))
            cmd.Parameters.AddWithValue("@pObservacion", If(observacion, ""))
            cmd.Parameters.AddWithValue("@pFecha", If(fecha, ""))
            cmd.Parameters.AddWithValue("@pTotalApoyo", ValorNumerico(totalApoyo))
            cmd.Parameters.AddWithValue("@pPrecioNormal", ValorNumerico(PrecioNormal))
            cmd.Parameters.AddWithValue("@pVale", ValorNumerico(codVale))
            cmd.Parameters.AddWithValue("@pVendedor", ValorNumerico(codVendedor))
            cmd.Parameters.AddWithValue("@pIp", If(ipMaquina, ""))
            dr = cmd.ExecuteReader
            Dim codigo As Long
            Dim numero As String
            If dr.HasRows = True Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If

            sql = ""
            ' @pVendedor is shared by every line's UPDATE, which changes a voucher only when it
            ' belongs to that seller; otherwise no voucher row changes while the line is still
            ' inserted. Example: a line of "250,00" on a voucher with 0 assigned and 1000
            ' available leaves 250 and 750. An empty detalles leaves CommandText empty and rolls
            ' back everything.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pVendedor", ValorNumerico(codVendedor))
            For a As Integer = 0 To detalles.Rows.Count - 1 Step 1
                Dim montodispdec As String
                montodispdec = detalles.Rows(a).Item("Monto")
                montodispdec = montodispdec.Replace(".", "")
                montodispdec = montodispdec.Replace(",", ".")
                montoasignado = montoasignado + Val(montodispdec)
                montodisponible = montodisponible - Val(montodispdec)
                ' Each line's INSERT and its voucher UPDATE share @pMonto and @pValeDet with the
                ' same index, so the amount recorded and the amount moved are always equal.
                sql = sql & "INSERT INTO APOYOSOCIALDETALLE (CODAPOYO, CODPROVEEDOR, MONTO, LINEANUMERO, CODVALE) VALUES (" & codigo & ", @pProveedor" & a & ", @pMonto" & a & "," & a & ",@pValeDet" & a & ")"
                sql = sql & vbNewLine & ""
                sql = sql & " UPDATE VALESUCURSAL SET MONTOASIGNADO = MONTOASIGNADO + @pMonto" & a & ", MONTODISPONIBLE = MONTODISPONIBLE - @pMonto" & a & " WHERE CODVALE = @pValeDet" & a & " AND CODVENDEDOR = @pVendedor" & vbNewLine & ""
                cmd.Parameters.AddWithValue("@pProveedor" & a, detalles.Rows(a).Item("CodProveedor"))
                cmd.Parameters.AddWithValue("@pMonto" & a, ValorNumerico(montodispdec))
                cmd.Parameters.AddWithValue("@pValeDet" & a, detalles.Rows(a).Item("CodVale"))
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Labelled "Apoyo Social Vale", the same label Eliminar uses, with flags 1, 0, 0 as in
            ' Insertar.
            Auditoria.InsertarMovimiento("Apoyo Social Vale", funciones.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL",
            "CODSUCURSAL", CStr(Codigo_Sucursal), CStr(Codigo_Empresa)), funciones.Descripcion_Tabla("DESCOMPROBANTE",
            "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigoComprobante), CStr(Codigo_Empresa)), numero & " ",
            funciones.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(CodMoneda), CStr(Codigo_Empresa)),
            0, 0, fecha, Now.ToShortDateString, "", totalApoyo,
            detalles.Rows.Count, 1, 0, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()

            Return codigo
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarApoyo")
            Catch ex3 As SqlClient.SqlException
                MsgBox(ex3.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

End Class
