' Converts previously issued tickets into a single invoice and supplies the lookups a
' ticket-to-invoice screen needs. Each of InsertarCambioTicket and InsertarCambioTicketCredito
' runs one transaction on sqlc through cmd. Inside it they create the VENTAS header with the next
' free voucher number, link each source ticket in TICKETSCONVERTIDAS, add up to three
' VENTASDETALLE summary lines, and record a cash-register income, then commit. The DTCargar* and
' Recuperar* functions read through cmd2 on the separate sqlc2 connection without a transaction.
' Every call opens its connection first and closes it in a Finally block.
Imports BD
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports SentAuditoria.Auditoria
''' <summary>
''' Every method overwrites the shared fields sql, cmd, cmd2, da, myTrans and the DataTable fields,
''' so calls on one instance must not overlap.
''' </summary>
Public Class CambioTicketFac

#Region "Definiciones"

	Dim sql As String
	''' <summary>
	''' Used only by the two insert methods. It is bound to sqlc and to myTrans so every statement,
	''' including the audit call, commits or rolls back together.
	''' </summary>
	Private cmd As SqlCommand
	''' <summary>
	''' Used only by the read methods. It runs on sqlc2 with no transaction, so reads never block on
	''' or join an insert transaction.
	''' </summary>
	Private cmd2 As SqlCommand

	Private dr As SqlDataReader
	Private dr1 As SqlDataReader
	Private dr2 As SqlDataReader

	Private da As SqlDataAdapter

	Private cnn As SqlConnection
	Private cnn2 As SqlConnection

	Private ser As New ABD
	Private ser2 As New ABD

	Private sentFuncion As New Funcion.Funcion
	Private sentFuncion2 As New Funcion.Cadenas

	''' <summary>
	''' Set fresh by each insert method; the Catch blocks roll it back by the same name passed to
	''' BeginTransaction.
	''' </summary>
	Private myTrans As SqlTransaction
	Private sqlc As SqlConnection
	Private sqlc2 As SqlConnection

	Dim strFecha As String
	Dim formato As New System.Globalization.CultureInfo("es-PY", True)
	Private fecha As Date
	Private b As Date

	Private dtTicket As DataTable
	Private dtDetPC As DataTable
	Private dtTicketDetalle As DataTable

	Private objAuditoria As New SentAuditoria.Auditoria

#End Region

	''' <summary>
	''' Replaces ser and creates new, unopened connection objects. Every method then opens its
	''' connection with ser.Abrir before use and closes it with ser.Cerrar afterwards.
	''' </summary>
	Public Sub New()
		ser = New ABD
		cmd = New SqlCommand
		cmd2 = New SqlCommand
		sqlc = New SqlConnection
		sqlc2 = New SqlConnection
	End Sub

	''' <summary>
	''' Creates one invoice from the tickets in dtVentas and returns its CODVENTA, or 0 when any
	''' step inside the Try fails. The tax-rate amounts arrive as strings and are compared and added
	''' numerically through Visual Basic's implicit conversion.
	''' </summary>
	Public Function InsertarCambioTicket(ByVal dtVentas As DataTable, ByVal totalexenta As String,
						  ByVal totalgravada As Long, ByVal totaliva As String, ByVal totaldescuento As String,
						  ByVal preciobruto5 As String, ByVal precioneto5 As String,
							ByVal preciobruto10 As String, ByVal precioneto10 As String,
							ByVal preciobrutoexe As String, ByVal precionetoexe As String,
						  ByVal codcliente1 As Long, ByVal codcliente2 As Long, ByVal si_afecta As Short,
							ByVal codcomprobanteFac As Long,
							ByVal cotizacion1 As String, ByVal cotizacion2 As String,
							ByVal ipmaquina As String, ByVal puntoexpedicion As String, ByVal numsucursal As String,
							ByVal empcodigo As Long, ByVal codsucursal As Long, ByVal codmoneda As Long, ByVal codusuario As Long,
							ByVal codvendedor As Long, ByVal nrotimbrado As String, ByVal imputaiva As Integer, ByVal imputaire As Integer,
							ByVal IMPUTAIRP_RSP As Integer, ByVal noimputa As Integer, ByVal codcobrador As Long, ByVal codlista As Long) As Long

		' ser.Abrir and BeginTransaction run before the Try, so a failure here reaches the caller
		' as an exception instead of returning 0. BeginTransaction needs sqlc to be open once
		' Abrir returns.
		ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCambiosTicFac")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans

		Dim codfac As Long = 0
		Dim numcomprobante As String = ""
		Dim codcliente As Long = 0
		Dim aux As String
		' si_afecta picks which client owns the invoice. For example, si_afecta = 1 with
		' codcliente1 = 10 and codcliente2 = 25 invoices client 25; any other value invoices
		' client 10.
		If si_afecta = 1 Then
			codcliente = codcliente2
		Else
			codcliente = codcliente1
		End If
		Try
			' The batch reads DETPC.ULTIMO + 1 for this company, branch, machine IP and voucher
			' type. It then loops: it builds branch + expedition point + the order number
			' left-padded with zeros to 7 digits, and advances the order number until no VENTAS
			' row of this voucher type has that NUMVENTA. Example: "001", "002" and order 45 give
			' "0010020000045". Both prefixes are CHAR(3), so shorter values are space-padded
			' inside the number.
			sql = ""
			' After numbering, the batch inserts the header with CODVENTA = MAX + 1, NUMVENTA =
			' the free number and NUMVENTATIMBRADO = the order number, with MODALIDADPAGO 0 and
			' CUOTAS 0. It then stores that order number back into DETPC.ULTIMO so the next call
			' starts after it. Last, it selects CODIGO and NUMERO for the reader below.
			sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf &
					"@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf &
					"@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf &
					"@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf &
					"@NUMORDEN NUMERIC(18), " & vbCrLf &
					"@NUMSUCURSAL AS CHAR(3), " & vbCrLf &
					"@NROTIMBRADO AS CHAR(3) " & vbCrLf &
					"SET @NUMSUCURSAL = @pNumSucursal" & vbCrLf &
					"SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS) SET @CONDICION = 10 " & vbCrLf &
					"SET @NROTIMBRADO = @pPuntoExpedicion " & vbCrLf &
					"SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
					"WHERE D.CODEMPRESA = " & empcodigo & " " & vbCrLf &
					"AND D.CODSUCURSAL = " & codsucursal & " " & vbCrLf &
					"AND D.IP = @pIpMaquina " & vbCrLf &
					"AND D.CODCOMPROBANTE = " & codcomprobanteFac & ") " & vbCrLf &
					"WHILE @CONDICION = 10 " & vbCrLf &
					"	BEGIN " & vbCrLf &
					"       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf &
					"		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf &
					"       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf &
					"       --AND CODSUCURSAL = " & codsucursal & " " & vbCrLf &
					"       AND CODCOMPROBANTE = " & codcomprobanteFac & " " & vbCrLf &
					"		IF @EXISTE = 0 " & vbCrLf &
					"			BEGIN " & vbCrLf &
					"				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
					"				SET @CONDICION = 20 " & vbCrLf &
					"			END " & vbCrLf &
					"		ELSE " & vbCrLf &
					"			BEGIN " & vbCrLf &
					"				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
					"			END " & vbCrLf &
					"	END " & vbCrLf &
					"INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL," &
					"CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, " &
					" FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, " &
					"TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, " &
					" COMISIONPROFESIONAL, CODRUTA, CODCONDICION, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, " &
					"NROTIMBRADO, IMPUTAIVA, IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA, CODLISTA) " &
					" VALUES (" &
					"@CODVENTA, " & codmoneda & ", " & codusuario & "," & empcodigo & "," & codsucursal & ", " &
					codcliente & "," & codcomprobanteFac & ", @NUMEROCOMPROBANTE1, @NUMORDEN, " &
					"'" & Now.ToShortDateString & "', " & 0 & ", " & codvendedor & " , " &
					1 & ", @pCotizacion1, @pCotizacion2, " &
					0 & ", @pTotalExenta, " & totalgravada &
					", @pTotalIva , @pTotalDescuento, " & 0 & ", GETDATE() , " &
					0 & ", " & 0 & ", 1,2,1,0,NULL,0,0,@pNroTimbrado, " & imputaiva & ", " & imputaire & ", " & IMPUTAIRP_RSP & ", " & noimputa & ", " & codlista & " )" & " " &
					"UPDATE DETPC SET ULTIMO =  @NUMORDEN " &
					"WHERE IP = @pIpMaquina " &
					"AND CODEMPRESA = " & empcodigo & " " &
					"AND CODSUCURSAL = " & codsucursal & " " &
					"AND CODCOMPROBANTE = " & codcomprobanteFac & " " &
					"SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

			' The text values go in as parameters, and a Nothing argument becomes an empty string
			' so AddWithValue never receives a null reference.
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@pNumSucursal", If(numsucursal, ""))
			cmd.Parameters.AddWithValue("@pPuntoExpedicion", If(puntoexpedicion, ""))
			cmd.Parameters.AddWithValue("@pIpMaquina", If(ipmaquina, ""))
			cmd.Parameters.AddWithValue("@pNroTimbrado", If(nrotimbrado, ""))
			cmd.Parameters.AddWithValue("@pCotizacion1", If(cotizacion1, ""))
			cmd.Parameters.AddWithValue("@pCotizacion2", If(cotizacion2, ""))
			cmd.Parameters.AddWithValue("@pTotalExenta", If(totalexenta, ""))
			cmd.Parameters.AddWithValue("@pTotalIva", If(totaliva, ""))
			cmd.Parameters.AddWithValue("@pTotalDescuento", If(totaldescuento, ""))
			cmd.CommandText = sql
			' codfac and numcomprobante stay 0 and "" unless the batch returns its final row.
			' Every later insert uses codfac as the invoice key.
			dr = cmd.ExecuteReader
			If dr.HasRows Then
				dr.Read()
				codfac = dr.Item("CODIGO")
				numcomprobante = dr.Item("NUMERO")
				dr.Close()
			End If

			' Records one TICKETSCONVERTIDAS row per ticket. dtVentas must have CODVENTA and
			' FECHAVENTA columns, and FECHAVENTA is stored as its text form. DTCargarDatosTicket
			' skips tickets listed here, so a converted ticket is not offered again. An empty
			' table still produces an invoice.
			For x As Integer = 0 To dtVentas.Rows.Count - 1
				sql = ""
				sql = "INSERT INTO TICKETSCONVERTIDAS VALUES (" & codfac & ", @pCodTicket, @pFechaTicket, GETDATE())"
				cmd.Parameters.Clear()
				cmd.Parameters.AddWithValue("@pCodTicket", dtVentas.Rows(x)("CODVENTA"))
				cmd.Parameters.AddWithValue("@pFechaTicket", dtVentas.Rows(x)("FECHAVENTA").ToString())
				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
			Next
			cmd.Parameters.Clear()

			' The string is converted to a number for this test, so a non-numeric value raises an
			' exception that leads to rollback and a return of 0. This line is written with IVA 10
			' and LINEANUMERO 1.
			If preciobruto10 <> 0 Then
				sql = ""
				sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO) " & vbCrLf &
						"VALUES (" & 1298 & " , " & codfac & ", " & codmoneda & ", 1, @pPrecioBruto, @pPrecioNeto, " & 0 & ", " & 0 & ", " & 0 & " , 10, 0, 0, 1 )"
				cmd.Parameters.Clear()
				cmd.Parameters.AddWithValue("@pPrecioBruto", If(preciobruto10, ""))
				cmd.Parameters.AddWithValue("@pPrecioNeto", If(precioneto10, ""))
				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
			End If

			' Same pattern as the line above, with IVA 5 and LINEANUMERO 2; it is skipped when the
			' amount is zero.
			If preciobruto5 <> 0 Then
				sql = ""
				sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO) " & vbCrLf &
						  "VALUES (" & 1297 & " , " & codfac & ", " & codmoneda & ", 1, @pPrecioBruto, @pPrecioNeto, " & 0 & ", " & 0 & ", " & 0 & " , 5, 0, 0, 2 )"
				cmd.Parameters.Clear()
				cmd.Parameters.AddWithValue("@pPrecioBruto", If(preciobruto5, ""))
				cmd.Parameters.AddWithValue("@pPrecioNeto", If(precioneto5, ""))
				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
			End If

			' Same pattern again, with IVA 0 and LINEANUMERO 3. Each rate produces at most one
			' summary line, each with quantity 1.
			If preciobrutoexe <> 0 Then
				sql = ""
				sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO) " & vbCrLf &
						"VALUES (" & 1299 & " , " & codfac & ", " & codmoneda & ", 1, @pPrecioBruto, @pPrecioNeto, " & 0 & ", " & 0 & ", " & 0 & " , 0, 0, 0, 3 )"
				cmd.Parameters.Clear()
				cmd.Parameters.AddWithValue("@pPrecioBruto", If(preciobrutoexe, ""))
				cmd.Parameters.AddWithValue("@pPrecioNeto", If(precionetoexe, ""))
				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
			End If
			' The result is inserted unquoted as NUMCAJA in the batch below.
			Dim nrocaja = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", "099", empcodigo)

			' The mixed Long and String operands are added numerically. For example, gravada
			' 100000, IVA "10000", exenta "5000" and descuento "0" give 115000, which becomes the
			' IMPORTE of the payment row.
			Dim total As Decimal = totalgravada + totaliva + totalexenta - totaldescuento
			sql = ""
			' In one batch this takes the next CODINGRESO (MAX + 1), inserts the income header,
			' links it to the new invoice in CAJAFACTURASCOBRADAS and adds a single payment row
			' for the whole total. The total is written with the invariant culture so its decimal
			' separator is a dot whatever the machine culture. The SELECT result is not read.
			sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf &
				  "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) " &
				  "VALUES(@CODIGO, 0, " & codusuario & ", " & empcodigo & ", " & nrocaja & ", " & codmoneda & ", @pCotizacion1, @pCotizacion2, " & 0 & ", '" & Now.ToShortDateString & "', GETDATE(), '', " & codcobrador & ") " & vbCrLf &
				  "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codfac & ") SELECT @CODIGO AS CODIGO " & vbCrLf &
				  "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO,CODINGRESO,CODFORCOBRO,CODMONEDA,COTIZACION1,COTIZACION2,IMPORTE) VALUES (" & 1 & ", @CODIGO, 1 , " & codmoneda & ", @pCotizacion1, @pCotizacion2, " & total.ToString(System.Globalization.CultureInfo.InvariantCulture) & " )"
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@pCotizacion1", If(cotizacion1, ""))
			cmd.Parameters.AddWithValue("@pCotizacion2", If(cotizacion2, ""))
			cmd.CommandText = sql
			cmd.ExecuteNonQuery()
			cmd.Parameters.Clear()

			' The audit entry receives cmd while it still carries myTrans. Its descriptive fields
			' come from sentFuncion.Descripcion_Tabla for the branch, voucher type, currency and
			' chosen client, and it includes the new voucher number.
			objAuditoria.InsertarMovimiento("Proceso Venta - Cambio Tic a Fac", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, empcodigo), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobanteFac, empcodigo) & "  ", numcomprobante, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, empcodigo), 0, 0, Now.ToShortDateString, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, empcodigo), "", "", 0, 1, 0, codusuario, empcodigo, cmd)

			' Commit happens only after the header, ticket links, detail lines, cash income and
			' audit call have all succeeded.
			myTrans.Commit()
			Return codfac
		Catch ex As Exception
			myTrans.Rollback("InsertarCambiosTicFac")
			Return 0
		Finally
			' Runs on both success and failure, so sqlc is released even after a rollback.
			ser.Cerrar(sqlc)
		End Try
	End Function

	''' <summary>
	''' Follows the same steps as InsertarCambioTicket. It differs in the header's CUOTAS value, the
	''' transaction name, the audit label, and an error message box before returning 0.
	''' </summary>
	Public Function InsertarCambioTicketCredito(ByVal dtVentas As DataTable, ByVal totalexenta As String,
						  ByVal totalgravada As Long, ByVal totaliva As String, ByVal totaldescuento As String,
						  ByVal preciobruto5 As String, ByVal precioneto5 As String,
							ByVal preciobruto10 As String, ByVal precioneto10 As String,
							ByVal preciobrutoexe As String, ByVal precionetoexe As String,
						  ByVal codcliente1 As Long, ByVal codcliente2 As Long, ByVal si_afecta As Short,
							ByVal codcomprobanteFac As Long,
							ByVal cotizacion1 As String, ByVal cotizacion2 As String,
							ByVal ipmaquina As String, ByVal puntoexpedicion As String, ByVal numsucursal As String,
							ByVal empcodigo As Long, ByVal codsucursal As Long, ByVal codmoneda As Long, ByVal codusuario As Long,
							ByVal codvendedor As Long, ByVal nrotimbrado As String, ByVal imputaiva As Integer, ByVal imputaire As Integer,
							ByVal IMPUTAIRP_RSP As Integer, ByVal noimputa As Integer, ByVal codcobrador As Long, ByVal codlista As Long) As Long

		ser.Abrir(sqlc)
		' This name must match the one passed to Rollback in the Catch below.
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCambiosTicFacCre")
		cmd.Connection = sqlc
		cmd.Transaction = myTrans

		Dim codfac As Long = 0
		Dim numcomprobante As String = ""
		Dim codcliente As Long = 0
		Dim aux As String
		Dim forcobrar As Long
		Dim limite As Long = 0
		If si_afecta = 1 Then
			codcliente = codcliente2
		Else
			codcliente = codcliente1
		End If
		' As in the cash version, the client is chosen before the Try, and codfac = 0 is the
		' failure result.
		Try
			sql = ""
			' Same numbering loop and header insert as the cash version, except that CUOTAS is 1
			' instead of 0. MODALIDADPAGO is still written as 0.
			sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf &
					"@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf &
					"@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf &
					"@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf &
					"@NUMORDEN NUMERIC(18), " & vbCrLf &
					"@NUMSUCURSAL AS CHAR(3), " & vbCrLf &
					"@NROTIMBRADO AS CHAR(3) " & vbCrLf &
					"SET @NUMSUCURSAL = @pNumSucursal" & vbCrLf &
					"SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS) SET @CONDICION = 10 " & vbCrLf &
					"SET @NROTIMBRADO = @pPuntoExpedicion " & vbCrLf &
					"SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
					"WHERE D.CODEMPRESA = " & empcodigo & " " & vbCrLf &
					"AND D.CODSUCURSAL = " & codsucursal & " " & vbCrLf &
					"AND D.IP = @pIpMaquina " & vbCrLf &
					"AND D.CODCOMPROBANTE = " & codcomprobanteFac & ") " & vbCrLf &
					"WHILE @CONDICION = 10 " & vbCrLf &
					"	BEGIN " & vbCrLf &
					"       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf &
					"		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf &
					"       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf &
					"       --AND CODSUCURSAL = " & codsucursal & " " & vbCrLf &
					"       AND CODCOMPROBANTE = " & codcomprobanteFac & " " & vbCrLf &
					"		IF @EXISTE = 0 " & vbCrLf &
					"			BEGIN " & vbCrLf &
					"				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
					"				SET @CONDICION = 20 " & vbCrLf &
					"			END " & vbCrLf &
					"		ELSE " & vbCrLf &
					"			BEGIN " & vbCrLf &
					"				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
					"			END " & vbCrLf &
					"	END " & vbCrLf &
					"INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL," &
					"CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, " &
					" FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, " &
					"TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, " &
					" COMISIONPROFESIONAL, CODRUTA, CODCONDICION, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, " &
					"NROTIMBRADO, IMPUTAIVA, IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA, CODLISTA) " &
					" VALUES (" &
					"@CODVENTA, " & codmoneda & ", " & codusuario & "," & empcodigo & "," & codsucursal & ", " &
					codcliente & "," & codcomprobanteFac & ", @NUMEROCOMPROBANTE1, @NUMORDEN, " &
					"'" & Now.ToShortDateString & "', " & 0 & ", " & codvendedor & " , " &
					1 & ", @pCotizacion1, @pCotizacion2, " &
					0 & ", @pTotalExenta, " & totalgravada &
					", @pTotalIva , @pTotalDescuento, " & 0 & ", GETDATE() , " &
					0 & ", " & 0 & ", 1,2,1,0,NULL,0,1,@pNroTimbrado, " & imputaiva & ", " & imputaire & ", " & IMPUTAIRP_RSP & ", " & noimputa & ", " & codlista & " )" & " " &
					"UPDATE DETPC SET ULTIMO =  @NUMORDEN " &
					"WHERE IP = @pIpMaquina " &
					"AND CODEMPRESA = " & empcodigo & " " &
					"AND CODSUCURSAL = " & codsucursal & " " &
					"AND CODCOMPROBANTE = " & codcomprobanteFac & " " &
					"SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@pNumSucursal", If(numsucursal, ""))
			cmd.Parameters.AddWithValue("@pPuntoExpedicion", If(puntoexpedicion, ""))
			cmd.Parameters.AddWithValue("@pIpMaquina", If(ipmaquina, ""))
			cmd.Parameters.AddWithValue("@pNroTimbrado", If(nrotimbrado, ""))
			cmd.Parameters.AddWithValue("@pCotizacion1", If(cotizacion1, ""))
			cmd.Parameters.AddWithValue("@pCotizacion2", If(cotizacion2, ""))
			cmd.Parameters.AddWithValue("@pTotalExenta", If(totalexenta, ""))
			cmd.Parameters.AddWithValue("@pTotalIva", If(totaliva, ""))
			cmd.Parameters.AddWithValue("@pTotalDescuento", If(totaldescuento, ""))
			cmd.CommandText = sql
			dr = cmd.ExecuteReader
			If dr.HasRows Then
				dr.Read()
				codfac = dr.Item("CODIGO")
				numcomprobante = dr.Item("NUMERO")
				dr.Close()
			End If

			For x As Integer = 0 To dtVentas.Rows.Count - 1
				sql = ""
				sql = "INSERT INTO TICKETSCONVERTIDAS VALUES (" & codfac & ", @pCodTicket, @pFechaTicket, GETDATE())"
				cmd.Parameters.Clear()
				cmd.Parameters.AddWithValue("@pCodTicket", dtVentas.Rows(x)("CODVENTA"))
				cmd.Parameters.AddWithValue("@pFechaTicket", dtVentas.Rows(x)("FECHAVENTA").ToString())
				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
			Next
			cmd.Parameters.Clear()

			' Detail lines are built exactly as in InsertarCambioTicket, with the same product
			' codes, IVA values and line numbers.
			If preciobruto10 <> 0 Then
				sql = ""
				sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO) " & vbCrLf &
						"VALUES (" & 1298 & " , " & codfac & ", " & codmoneda & ", 1, @pPrecioBruto, @pPrecioNeto, " & 0 & ", " & 0 & ", " & 0 & " , 10, 0, 0, 1 )"
				cmd.Parameters.Clear()
				cmd.Parameters.AddWithValue("@pPrecioBruto", If(preciobruto10, ""))
				cmd.Parameters.AddWithValue("@pPrecioNeto", If(precioneto10, ""))
				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
			End If

			If preciobruto5 <> 0 Then
				sql = ""
				sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO) " & vbCrLf &
						  "VALUES (" & 1297 & " , " & codfac & ", " & codmoneda & ", 1, @pPrecioBruto, @pPrecioNeto, " & 0 & ", " & 0 & ", " & 0 & " , 5, 0, 0, 2 )"
				cmd.Parameters.Clear()
				cmd.Parameters.AddWithValue("@pPrecioBruto", If(preciobruto5, ""))
				cmd.Parameters.AddWithValue("@pPrecioNeto", If(precioneto5, ""))
				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
			End If

			If preciobrutoexe <> 0 Then
				sql = ""
				sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO) " & vbCrLf &
						"VALUES (" & 1299 & " , " & codfac & ", " & codmoneda & ", 1, @pPrecioBruto, @pPrecioNeto, " & 0 & ", " & 0 & ", " & 0 & " , 0, 0, 0, 3 )"
				cmd.Parameters.Clear()
				cmd.Parameters.AddWithValue("@pPrecioBruto", If(preciobrutoexe, ""))
				cmd.Parameters.AddWithValue("@pPrecioNeto", If(precionetoexe, ""))
				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
			End If
			' The cash-register income and its payment row are recorded here too, for the full
			' computed total.
			Dim nrocaja = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", "099", empcodigo)

			Dim total As Decimal = totalgravada + totaliva + totalexenta - totaldescuento
			sql = ""
			sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf &
				  "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) " &
				  "VALUES(@CODIGO, 0, " & codusuario & ", " & empcodigo & ", " & nrocaja & ", " & codmoneda & ", @pCotizacion1, @pCotizacion2, " & 0 & ", '" & Now.ToShortDateString & "', GETDATE(), '', " & codcobrador & ") " & vbCrLf &
				  "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codfac & ") SELECT @CODIGO AS CODIGO " & vbCrLf &
				  "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO,CODINGRESO,CODFORCOBRO,CODMONEDA,COTIZACION1,COTIZACION2,IMPORTE) VALUES (" & 1 & ", @CODIGO, 1 , " & codmoneda & ", @pCotizacion1, @pCotizacion2, " & total.ToString(System.Globalization.CultureInfo.InvariantCulture) & " )"
			cmd.Parameters.Clear()
			cmd.Parameters.AddWithValue("@pCotizacion1", If(cotizacion1, ""))
			cmd.Parameters.AddWithValue("@pCotizacion2", If(cotizacion2, ""))
			cmd.CommandText = sql
			cmd.ExecuteNonQuery()
			cmd.Parameters.Clear()

			' Only the audit label differs from the cash version.
			objAuditoria.InsertarMovimiento("Proceso Venta - Cambio Tic a Fac Credito", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, empcodigo), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobanteFac, empcodigo) & "  ", numcomprobante, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, empcodigo), 0, 0, Now.ToShortDateString, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, empcodigo), "", "", 0, 1, 0, codusuario, empcodigo, cmd)

			myTrans.Commit()
			Return codfac
		Catch ex As Exception
			' Shows the exception text to the user before returning 0; the rollback has already
			' undone every statement.
			myTrans.Rollback("InsertarCambiosTicFacCre")
			MsgBox("Error: " & ex.Message)
			Return 0
		Finally
			ser.Cerrar(sqlc)
		End Try
	End Function

	''' <summary>
	''' Returns True without touching the database.
	''' </summary>
	Public Function InsertarCobroCaja() As Boolean

		Return True
	End Function

	''' <summary>
	''' Returns convertible tickets as one table combining two groups. The first is credit sales
	''' (MODALIDADPAGO 1) whose FACTURACOBRAR balances add up to 0. The second is cash sales
	''' (MODALIDADPAGO 0) that appear in CAJAFACTURASCOBRADAS. Only codcliente, fechainicio and
	''' fechafin are passed in without being used; the filtering comes from condicion.
	''' </summary>
	Public Function DTCargarDatosTicket(codcliente As Long, fechainicio As String, fechafin As String, condicion As String) As DataTable
		dtTicket = New DataTable("dtTickets")
		dtTicket.Rows.Clear()
		ser.Abrir(sqlc2)
		sql = ""
		' condicion is pasted after the fixed filters in both branches, so it must be empty or
		' start with AND. Both branches keep only CODCOMPROBANTE 1 with no CODCOMPROBANTEFAC and
		' not already in TICKETSCONVERTIDAS. TOTALFACTURA sums quantity × gross price over
		' billable products, or 0 if there are none. FECHAVENTA comes back as dd/mm/yyyy text, and
		' MARCAR is a constant 0 column in each row.
		sql = "SELECT
                V.CODVENTA AS CODVENTA,
                MAX('CREDITO') AS MODALIDAD,
                MAX(CONVERT(VARCHAR,V.FECHAVENTA,103)) AS FECHAVENTA,
                MAX(V.NUMVENTA) AS NUMVENTA,
                MAX(RTRIM(C.APELLIDO + ' ' +  C.NOMBRE)) AS CLIENTE,
                ISNULL(
                ((SELECT SUM(CANTIDADVENTA * VD.PRECIOVENTABRUTO) 
				FROM VENTASDETALLE VD 
				INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO 
				WHERE VD.CODVENTA = MAX(V.CODVENTA) AND ISNULL(P.NOFACTURABLE,0) = 0 )),0) AS TOTALFACTURA,
				SUM(V.TOTALGRAVADA + V.TOTALEXENTA + V.TOTALIVA - V.TOTALDESCUENTO) AS TV
				, ISNULL(0,0) AS MARCAR
                FROM VENTAS V
                INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE
                INNER JOIN FACTURACOBRAR FC ON V.CODVENTA = FC.CODVENTA
                WHERE V.MODALIDADPAGO = 1 AND V.CODVENTA NOT IN (SELECT CODTICKET FROM TICKETSCONVERTIDAS) AND V.CODCOMPROBANTE = 1 AND ISNULL(CODCOMPROBANTEFAC,0) = 0 " & condicion & "  GROUP BY V.CODVENTA HAVING SUM(FC.SALDOCUOTA) = 0 
                UNION ALL
                SELECT
                V.CODVENTA AS CODVENTA,
                MAX('CONTADO') AS MODALIDAD,
                MAX(CONVERT(VARCHAR,V.FECHAVENTA,103)) AS FECHAVENTA,
                MAX(V.NUMVENTA) AS NUMVENTA,
                MAX(RTRIM(C.APELLIDO + ' ' +  C.NOMBRE)) AS CLIENTE,
                ISNULL(
                ((SELECT SUM(CANTIDADVENTA * VD.PRECIOVENTABRUTO) 
				FROM VENTASDETALLE VD 
				INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO 
				WHERE VD.CODVENTA = MAX(V.CODVENTA) AND ISNULL(P.NOFACTURABLE,0) = 0 )),0) AS TOTALFACTURA,
				SUM(V.TOTALGRAVADA + V.TOTALEXENTA + V.TOTALIVA - V.TOTALDESCUENTO) AS TV
				, ISNULL(0,0) AS MARCAR
                FROM VENTAS V
                INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE
                INNER JOIN CAJAFACTURASCOBRADAS FC ON V.CODVENTA = FC.CODVENTA
                WHERE V.MODALIDADPAGO = 0 AND V.CODVENTA NOT IN (SELECT CODTICKET FROM TICKETSCONVERTIDAS) AND V.CODCOMPROBANTE = 1 AND ISNULL(CODCOMPROBANTEFAC,0) = 0 " & condicion & " GROUP BY V.CODVENTA"

		' A failed query is discarded silently, and the method returns whatever rows Fill loaded,
		' possibly none.
		Try
			cmd2.Connection = sqlc2
			cmd2.CommandText = sql
			cmd2.CommandTimeout = 900000000
			da = New SqlDataAdapter(cmd2)
			da.Fill(dtTicket)
		Catch ex As Exception
		Finally
			ser.Cerrar(sqlc2)
		End Try
		Return dtTicket
	End Function
	''' <summary>
	''' Runs only the credit branch of DTCargarDatosTicket and has no HAVING on the balance, so it
	''' lists credit tickets whether or not their installments are paid. Cash tickets are not
	''' included.
	''' </summary>
	Public Function DTCargarDatosTicketNOCANCELADOS(codcliente As Long, fechainicio As String, fechafin As String, condicion As String) As DataTable
		dtTicket = New DataTable("dtTickets")
		dtTicket.Rows.Clear()
		ser.Abrir(sqlc2)
		sql = ""
		' Grouping by CODVENTA collapses the FACTURACOBRAR rows to one row per sale, and the MAX
		' wrappers pick the single header value.
		sql = "SELECT
                V.CODVENTA AS CODVENTA,
                MAX('CREDITO') AS MODALIDAD,
                MAX(CONVERT(VARCHAR,V.FECHAVENTA,103)) AS FECHAVENTA,
                MAX(V.NUMVENTA) AS NUMVENTA,
                MAX(RTRIM(C.APELLIDO + ' ' +  C.NOMBRE)) AS CLIENTE,
                ISNULL(
                ((SELECT SUM(CANTIDADVENTA * VD.PRECIOVENTABRUTO) 
				FROM VENTASDETALLE VD 
				INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO 
				WHERE VD.CODVENTA = MAX(V.CODVENTA) AND ISNULL(P.NOFACTURABLE,0) = 0 )),0) AS TOTALFACTURA,
				SUM(V.TOTALGRAVADA + V.TOTALEXENTA + V.TOTALIVA - V.TOTALDESCUENTO) AS TV
				, ISNULL(0,0) AS MARCAR
                FROM VENTAS V
                INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE
                INNER JOIN FACTURACOBRAR FC ON V.CODVENTA = FC.CODVENTA
                WHERE V.MODALIDADPAGO = 1 AND V.CODVENTA NOT IN (SELECT CODTICKET FROM TICKETSCONVERTIDAS) AND V.CODCOMPROBANTE = 1 AND ISNULL(CODCOMPROBANTEFAC,0) = 0 " & condicion & "  GROUP BY V.CODVENTA "

		Try
			cmd2.Connection = sqlc2
			cmd2.CommandText = sql
			cmd2.CommandTimeout = 900000000
			da = New SqlDataAdapter(cmd2)
			da.Fill(dtTicket)
		Catch ex As Exception
		Finally
			ser.Cerrar(sqlc2)
		End Try
		Return dtTicket
	End Function
	''' <summary>
	''' Reads the DETPC row for this machine IP, voucher type and branch. ULTIMO is the counter the
	''' insert methods advance.
	''' </summary>
	Public Function RecuperarDetPC(ByVal ipmaquina As String, ByVal codcomprobante As Long, ByVal codsucursal As Long) As DataTable
		dtDetPC = New DataTable("dtDetPC")
		dtDetPC.Rows.Clear()
		ser.Abrir(sqlc2)
		sql = ""
		' ISNULL keeps nulls out of the table: ULTIMO defaults to 0 and the text columns to empty
		' strings. VALIDEZ is formatted as dd/mm/yyyy text.
		sql = "SELECT ISNULL(ULTIMO,0) AS ULTIMO, ISNULL(RTRIM(IMPRESORA),'') AS IMPRESORA, ISNULL(NROTIMBRADO,'') AS NROTIMBRADO, ISNULL(CONVERT(VARCHAR,VALIDEZ,103),'') AS VALIDEZ " & vbCrLf &
				" FROM DETPC WHERE [IP] = @pIpMaquina AND CODCOMPROBANTE = " & codcomprobante & " AND CODSUCURSAL = " & codsucursal
		Try
			cmd2.Connection = sqlc2
			cmd2.CommandText = sql
			cmd2.Parameters.Clear()
			' cmd2 keeps its parameters after the call; the other read methods do not clear them,
			' but their queries have no placeholders.
			cmd2.Parameters.AddWithValue("@pIpMaquina", If(ipmaquina, ""))
			cmd2.CommandTimeout = 900000000
			da = New SqlDataAdapter(cmd2)
			da.Fill(dtDetPC)
		Catch ex As Exception
			' Unlike the other reads, a failure is shown to the user, and then the empty or partly
			' filled table is still returned.
			MsgBox("Error: " & ex.Message)
		Finally
			ser.Cerrar(sqlc2)
		End Try
		Return dtDetPC
	End Function

	''' <summary>
	''' Returns the billable detail lines of one sale, with prices already multiplied by quantity.
	''' It uses the same NOFACTURABLE filter as TOTALFACTURA in DTCargarDatosTicket, so its gross
	''' amounts add up to that total apart from rounding.
	''' </summary>
	Public Function RecuperarDetalleVenta(ByVal CODVENTA As Long) As DataTable
		dtTicketDetalle = New DataTable("dtTicDet")
		dtTicketDetalle.Rows.Clear()
		ser.Abrir(sqlc2)
		sql = ""
		' Casting to numeric(18,0) rounds each line total to whole units, for example 3333.5 × 3 =
		' 10000.5 becomes 10001. Because of the WHERE filter, the NOFACTURABLE column is 0 in each
		' returned row.
		sql = " SELECT
             P.CODPRODUCTO AS CODPRODUCTO,
             P.CODIGOBARRA,
             P.DESPRODUCTO,
             CAST(VD.PRECIOVENTABRUTO * VD.CANTIDADVENTA AS numeric(18,0)) AS PRECIOVENTABRUTO,
             CAST(VD.PRECIOVENTANETO * VD.CANTIDADVENTA AS numeric(18,0)) AS PRECIOVENTANETO,
             CAST(VD.IVA AS numeric(18,0)) AS IVA, ISNULL(NOFACTURABLE,0) AS NOFACTURABLE
             FROM
             VENTASDETALLE VD
             INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO 
 WHERE VD.CODVENTA = " & CODVENTA & " AND ISNULL(P.NOFACTURABLE,0) = 0"

		Try
			cmd2.Connection = sqlc2
			cmd2.CommandText = sql
			cmd2.CommandTimeout = 900000000
			da = New SqlDataAdapter(cmd2)
			da.Fill(dtTicketDetalle)
		Catch ex As Exception
		Finally
			' Closes sqlc2 in every case; on failure the table is returned with whatever rows were
			' loaded.
			ser.Cerrar(sqlc2)
		End Try
		Return dtTicketDetalle
	End Function

End Class
