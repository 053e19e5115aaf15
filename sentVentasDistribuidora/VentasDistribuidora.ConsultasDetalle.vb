' Data-access routines for sales, quotes, products, VAT and instalments, each opening its own
' connection through the `ser`, `ser2` or `sqlc` helpers and closing it before returning, except
' `drDetallePresupuesto`. Command text, readers, adapters and result tables live in class-level
' fields (`sql`, `cmd`, `dr`, `da`, `ds`, `dtDetalle`, `dtProducto`, `dtPrecio`), so calls reuse
' and overwrite them and must not overlap. `ModificaEstado` writes the instalment rows in
' FACTURACOBRAR that `DsRecorrerCuotas` later reads back. Errors are mostly shown in a message box
' and turned into a False, zero or Nothing result rather than rethrown.
Imports BD.ABD
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class VentasDistribuidora


    ''' <summary>
    ''' Marks each authorized sale in `dtGenerar` with ESTADO 0 and splits its TotalFactura into
    ''' NumeroCuotas instalments in FACTURACOBRAR, all inside one transaction, so either every
    ''' listed sale is processed or none is. Returns True only after the commit.
    ''' </summary>
    Public Function ModificaEstado(ByVal dtGenerar As DataTable, ByVal usuCodigo As Long, ByVal empCodigo As Long) As Boolean
        Dim trans As SqlTransaction
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand()
        ' The name given here is the one passed to Rollback in the Catch block below.
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")
        cmd.Connection = cnn
        cmd.Transaction = trans
        ' Taken once before the loop, so every sale updated in this call gets the same FECGRA; the
        ' instalment rows instead get the server's GETDATE().
        b = Date.Parse(CStr(Now()), formato)
        strFecha = b

        Try
            For i As Integer = 0 To dtGenerar.Rows.Count - 1


                ' Rows whose autorizado is DBNull or False are skipped entirely: no status change
                ' and no instalments.
                If Not IsDBNull(dtGenerar.Rows(i).Item("autorizado")) Then
                    If dtGenerar.Rows(i).Item("autorizado") Then
                        sql = ""
                        sql = "UPDATE VENTAS SET ESTADO = 0, CODUSUARIO = @usuario, FECGRA = @fecgra WHERE CODVENTA = @codventa "
                        cmd.CommandText = sql
                        ' The same command object is reused for the update and for every insert,
                        ' so parameters from the previous statement must be cleared first.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@usuario", usuCodigo)
                        cmd.Parameters.AddWithValue("@fecgra", strFecha)
                        cmd.Parameters.AddWithValue("@codventa", dtGenerar.Rows(i).Item("codventa"))
                        cmd.ExecuteNonQuery()


                        Dim llaveNumeroCuota As Integer = 0
                        Dim llaveCantidadCuota As Integer = 0
                        Dim llaveCantidadDias As Integer = 0
                        Dim llaveCantidadDecimal As Integer = 0
                        Dim llaveImporteTotal As Decimal = 0
                        Dim acumuladorSaldo As Decimal = 0
                        Dim llaveImporteCuota As Decimal = 0
                        Dim importeCal As String

                        llaveNumeroCuota = 0
                        ' These columns are converted implicitly; a DBNull or non-numeric value
                        ' throws, which rolls back the whole batch, including sales already
                        ' processed.
                        llaveCantidadCuota = dtGenerar.Rows(i).Item("NumeroCuotas")
                        llaveCantidadDias = dtGenerar.Rows(i).Item("DiasVencimiento")
                        llaveCantidadDecimal = dtGenerar.Rows(i).Item("CantDecimales")
                        fecha = dtGenerar.Rows(i).Item("PrimerVencimiento")
                        llaveImporteTotal = dtGenerar.Rows(i).Item("TotalFactura")
                        ' Example: TotalFactura 100, 3 instalments, 2 decimals gives 33.33. If
                        ' NumeroCuotas is 0 the Decimal division throws and the entire transaction
                        ' is rolled back.
                        llaveImporteCuota = Math.Round(llaveImporteTotal / llaveCantidadCuota, llaveCantidadDecimal)

                        For llaveNumeroCuota = 1 To llaveCantidadCuota
                            ' The date moves forward before each insert after the first, so the first due date is
                            ' PrimerVencimiento itself. Later instalments follow at the same interval.
                            If llaveNumeroCuota > 1 Then fecha = fecha.AddDays(llaveCantidadDias)
                            ' Sums the rounded instalment amounts so the last instalment can be
                            ' compared against the true total.
                            acumuladorSaldo += llaveImporteCuota

                            'Diferencia de Peso

                            If llaveNumeroCuota = llaveCantidadCuota Then
                                ' The last instalment absorbs the rounding difference. Continuing
                                ' the example, three times 33.33 is 99.99, which is below 100, so
                                ' the third instalment becomes 33.34 and the instalments add up
                                ' exactly to TotalFactura.
                                If acumuladorSaldo < llaveImporteTotal Then
                                    Dim importeDP As Decimal = llaveImporteTotal - acumuladorSaldo
                                    llaveImporteCuota = llaveImporteCuota + importeDP
                                ElseIf acumuladorSaldo > llaveImporteTotal Then
                                    Dim importeDP As Decimal = acumuladorSaldo - llaveImporteTotal
                                    llaveImporteCuota = llaveImporteCuota - importeDP
                                End If
                            End If

                            importeCal = ""
                            ' The Decimal is turned into text using the current culture, then
                            ' thousands dots are removed and the decimal comma becomes a dot; for
                            ' example "1.234,56" becomes "1234.56", which SQL Server can convert
                            ' to a number.
                            importeCal = llaveImporteCuota
                            importeCal = importeCal.Replace(".", "")
                            importeCal = importeCal.Replace(",", ".")

                            Dim numeroCuota As Integer
                            ' A sale paid in a single instalment is stored with instalment number
                            ' 0, not 1.
                            If llaveCantidadCuota = 1 Then
                                numeroCuota = 0
                            Else
                                numeroCuota = llaveNumeroCuota
                            End If

                            sql = ""
                            ' SALDOCUOTA starts equal to IMPORTECUOTA, so each new instalment is
                            ' fully outstanding.
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, CODVENTA, FECHAVCTO, " &
                                  "SALDOCUOTA,IMPORTECUOTA, FECGRA)" &
                                  "VALUES(@cuota, @usuario, @empresa, @codventa, " &
                                  "@fechavcto, @importe, @importe, GETDATE())"
                            cmd.CommandText = sql
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@cuota", numeroCuota)
                            cmd.Parameters.AddWithValue("@usuario", usuCodigo)
                            cmd.Parameters.AddWithValue("@empresa", empCodigo)
                            cmd.Parameters.AddWithValue("@codventa", dtGenerar.Rows(i).Item("codventa"))
                            cmd.Parameters.AddWithValue("@fechavcto", fecha)
                            cmd.Parameters.AddWithValue("@importe", importeCal)
                            cmd.ExecuteNonQuery()

                        Next

                    End If
                End If

            Next
            ' Reached only when every row succeeded; nothing is visible to other connections
            ' before this point.
            trans.Commit()
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' If the rollback itself fails with a SqlException, the method still returns
                ' False.
                trans.Rollback("ComprobanteDesmarca")
            Catch ex1 As SqlException
                If Not trans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ' Runs on success and on failure alike, so the connection is closed in every outcome.
            ser.Cerrar(cnn)
        End Try

    End Function


    ''' <summary>
    ''' Returns CODMONEDA of the given sale, or 0 (the Long default) when the sale does not exist or
    ''' the query fails.
    ''' </summary>
    Public Function DevuelveMoneda(ByVal codVenta As Long) As Long
        Dim valor As Long
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        ser = New BD.ABD
        cnn = New SqlConnection()
        cnn = ser.Abrir()

        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS " &
              "WHERE CODVENTA = " & codVenta & ""


        cmd.Connection = cnn
        cmd.CommandText = sql
        Try
            dr = cmd.ExecuteReader

            ' Only the first row is used; CODVENTA is expected to identify a single sale.
            Do While dr.Read()

                valor = dr("CODMONEDA")
                Exit Do
            Loop

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' `dr` is still Nothing if ExecuteReader threw, hence the check before closing.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
        Return valor


    End Function

    ''' <summary>
    ''' Returns an open reader over the quote's lines, ordered by LINEANUMERO. The connection in
    ''' `cnn` stays open after return, so the caller has to finish with the reader before the next
    ''' call reuses `cnn`. On error it returns Nothing.
    ''' </summary>
    Public Function drDetallePresupuesto(ByVal codigo_presupuesto As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD AS CANTIDADVENTA, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, " &
              "V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESCUENTO] as [DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
              "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA FROM PRESUPUESTOVENTASDETALLE V " &
              "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " &
              "WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " ORDER BY V.LINEANUMERO "


        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' Only the error path closes the connection here; the success path leaves it open for
            ' the returned reader.
            ser.Cerrar(cnn)
        Finally
        End Try

    End Function


    ''' <summary>
    ''' Bracket-quotes each dot-separated part of an identifier and doubles any inner "]". For
    ''' example "dbo.Ventas" becomes "[dbo].[Ventas]", "[x]" stays "[x]", and "a]b" becomes
    ''' "[a]]b]". Every dot splits a part, even one inside brackets.
    ''' </summary>
    Private Shared Function NombreSql(ByVal nombre As String) As String
        Dim partes() As String = nombre.Split("."c)
        For j As Integer = 0 To partes.Length - 1
            partes(j) = "[" & partes(j).Trim().TrimStart("["c).TrimEnd("]"c).Replace("]", "]]") & "]"
        Next
        Return String.Join(".", partes)
    End Function

    ''' <summary>
    ''' Returns 1, 2 or 3 for the lowest ESTADO among those three for which rows matching
    ''' `campo_buscado = variable_ingresada` in the given company have a positive
    ''' MAX(`nombre_campo`). Returns 0 when no such state exists. Column and table names are quoted
    ''' by `NombreSql`, and the values travel as parameters.
    ''' </summary>
    Public Function Validar_Presupuesto(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Long

        nombre_campo = NombreSql(nombre_campo)
        nombre_tabla = NombreSql(nombre_tabla)
        campo_buscado = NombreSql(campo_buscado)

        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        ' The CASE tests ESTADO 1, then 2, then 3, and stops at the first match. With no match it
        ' yields NULL; a SELECT without FROM still returns exactly one row.
        sql = "select case when " &
              "(SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = @empresa AND ESTADO=1) > 0  " &
              "then 1 when " &
              "(SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = @empresa AND ESTADO=2) > 0  " &
              "then 2 when " &
              "(SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @valor and codempresa = @empresa AND ESTADO=3) > 0  " &
              "then 3 end as Existe"

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@valor", If(variable_ingresada, ""))
            cmd.Parameters.AddWithValue("@empresa", codigo_empresa)
            dr = cmd.ExecuteReader()
            Try
                dr.Read()
                ' A NULL Existe cannot be converted to Long, so the Catch turns that case into 0.
                Return dr("existe")
            Catch ex As Exception
                Return 0
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try

        Finally
            ' Covers the case where ExecuteReader throws before the inner Finally can close the
            ' connection. That exception is not caught and reaches the caller.
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then ser.Cerrar(cnn)
        End Try

    End Function


    ''' <summary>
    ''' Lists, for one product, each branch with a non-zero stock quantity and its location. Returns
    ''' Nothing if the query fails.
    ''' </summary>
    Public Function Existencia_total_Producto(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, S.DESSUCURSAL, ISNULL(PS.CANTIDAD,0) AS CANTIDAD, ISNULL(PS.UBICACION,'') AS UBICACION FROM PRODUCTOSUCURSAL PS, " &
              "SUCURSAL S WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND PS.CODPRODUCTO = " & codigo_de_producto & " " &
              "AND PS.CANTIDAD<>0 "

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch ex As Exception
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Inserts one MAGICIVA row per row of `detalleMIVA` (columns Codigo, Importe, Impuesto),
    ''' linked to a purchase, a sales concept or a sale. It runs on the caller's connection and
    ''' transaction and neither commits nor rolls back; the caller decides.
    ''' </summary>
    Private Function InsertardetalleMIVA(ByVal detalleMIVA As DataTable, ByVal myTrans As SqlTransaction,
                                            ByVal cnn As SqlConnection, ByVal cmd As SqlCommand, Optional ByVal Codigo_ConCompras As String = "",
                                         Optional ByVal Codigo_ConVentas As String = "", Optional ByVal Codigo_Ventas As String = "") As Boolean
        Dim importeCal, ImpuestoCal As String
        Try
            For i As Integer = 0 To detalleMIVA.Rows.Count - 1
                ' Same text conversion as in ModificaEstado: "1.234,56" becomes "1234.56". A
                ' DBNull value fails the conversion and ends the loop with False.
                importeCal = detalleMIVA.Rows(i).Item("Importe")
                importeCal = importeCal.Replace(".", "")
                importeCal = importeCal.Replace(",", ".")
                ImpuestoCal = detalleMIVA.Rows(i).Item("Impuesto")
                ImpuestoCal = ImpuestoCal.Replace(".", "")
                ImpuestoCal = ImpuestoCal.Replace(",", ".")
                sql = ""
                Dim codigoRef As String = ""
                If Codigo_ConCompras <> "" Then
                    sql = "INSERT INTO MAGICIVA " &
                          "(codiva, importe, impuesto, codconcompra) " &
                          "VALUES (  @codiva, @importe, @impuesto, @codigo)"
                    codigoRef = Codigo_ConCompras
                End If

                If Codigo_ConVentas <> "" Then
                    sql = "INSERT INTO MAGICIVA " &
                          "( codiva, importe, impuesto, codconventas) " &
                          "VALUES (  @codiva, @importe, @impuesto, @codigo)"
                    codigoRef = Codigo_ConVentas
                End If

                ' When several codes are supplied, the later checks overwrite the earlier ones, so
                ' Codigo_Ventas wins over Codigo_ConVentas, which wins over Codigo_ConCompras.
                ' With all three empty, `sql` stays empty and the execute throws.
                If Codigo_Ventas <> "" Then
                    sql = "INSERT INTO MAGICIVA " &
                          "( codiva, importe, impuesto, codventa) " &
                          "VALUES (  @codiva, @importe, @impuesto, @codigo)"
                    codigoRef = Codigo_Ventas
                End If

                ' Takes the connection and transaction from `cmd`, so the inserts join whatever
                ' transaction the caller attached to that command.
                Dim cmdIva As New SqlCommand(sql, cmd.Connection, cmd.Transaction)
                cmdIva.Parameters.AddWithValue("@codiva", detalleMIVA.Rows(i).Item("Codigo"))
                cmdIva.Parameters.AddWithValue("@importe", importeCal)
                cmdIva.Parameters.AddWithValue("@impuesto", ImpuestoCal)
                cmdIva.Parameters.AddWithValue("@codigo", codigoRef)
                cmdIva.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Rows inserted before the failure stay in the caller's transaction; the caller must
            ' roll back to discard them.
            Return False
        Finally
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Loads the company's VAT rates and coefficients, plus a constant IMPORTE column of 0.00. It
    ''' uses the separate `ser2`/`cnn2` connection, so `cnn` is left untouched.
    ''' </summary>
    Public Function DsIva(ByVal cod_empresa As Long) As DataSet
        Dim codIva(,) As Decimal
        Dim dato As Decimal
        Dim i As Integer
        cnn2 = New SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT PORCENTAJEIVA, COHEFICIENTE, 0.00 as IMPORTE FROM IVA WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)
        ser2.Cerrar(cnn2)
        Return ds
    End Function

    ''' <summary>
    ''' Same pattern as DsIva for the company's discount percentages, also on `cnn2`.
    ''' </summary>
    Public Function DsDescuento(ByVal cod_empresa As Long) As DataSet
        Dim codIva(,) As Decimal
        Dim dato As Decimal
        Dim i As Integer
        cnn2 = New SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT PORCENTAJEDESCUENTO, 0.00 as IMPORTE FROM DESCUENTOPRODUCTO WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)
        ser2.Cerrar(cnn2)
        Return ds
    End Function


    ''' <summary>
    ''' Calls stored procedure paVentasEli for a sale, user and action inside its own transaction.
    ''' Returns True only when the procedure's return value is 0 and the commit succeeds.
    ''' </summary>
    Public Function InsertarAuditoria(ByVal codventa As Long, ByVal codusuario As Long, ByVal accion As Long) As Boolean
        ser = New BD.ABD
        cnn = New SqlConnection
        Dim cmd As New SqlCommand
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarAuditoria")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try

            cmd.CommandText = "paVentasEli"
            cmd.CommandType = CommandType.StoredProcedure

            Dim returnValue As SqlParameter = cmd.Parameters.Add("RetValor", SqlDbType.Int)
            returnValue.Direction = ParameterDirection.ReturnValue

            ' All three inputs are sent as SqlDbType.Int even though the arguments are Long.
            Dim p1a As SqlParameter = cmd.Parameters.Add("@CODIGO", SqlDbType.Int)
            p1a.Direction = ParameterDirection.Input
            Dim p1b As SqlParameter = cmd.Parameters.Add("@USUARIOELIMINACION", SqlDbType.Int)
            p1b.Direction = ParameterDirection.Input
            Dim p1c As SqlParameter = cmd.Parameters.Add("@ACCION", SqlDbType.Int)
            p1c.Direction = ParameterDirection.Input

            p1a.Value = codventa
            p1b.Value = codusuario
            p1c.Value = accion

            Try

                cmd.ExecuteNonQuery()

                ' A return value of 10, or any value other than 0, leaves the transaction
                ' uncommitted and the function returns False (the Boolean default when nothing is
                ' returned).
                If returnValue.Value = 0 Then
                    myTrans.Commit()
                    Return True
                ElseIf returnValue.Value = 10 Then
                    Return False
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return False
            End Try
        Catch ex As Exception
            Try
                ' Reached only for exceptions outside the inner Try; failures of the procedure
                ' call itself return False from the inner Catch without an explicit rollback.
                myTrans.Rollback("InsertarAuditoria")
            Catch ex1 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Closing a connection that still has an uncommitted transaction makes SQL Server roll
            ' it back, which discards the work in every non-success path.
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared `dtDetalle` with the lines of a sale (tipo 0) or of a quote (any other
    ''' tipo), adding product, VAT coefficient and client exemption data. In both cases the quantity
    ''' is aliased as CANTIDAD.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As DataTable
        ser.Abrir(sqlc)
        ' Only rows are cleared, so the returned table is the same instance every time and keeps
        ' columns from earlier fills. Switching tipo therefore leaves the union of both column
        ' sets.
        dtDetalle.Rows.Clear()
        sql = ""
        If tipo = 0 Then
            sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA AS CANTIDAD, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, " &
                  "V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
                  "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, VE.CODMONEDA, P.CODIVA, I.COHEFICIENTE, V.CODSUCURSAL AS CODSUCURSAL, " &
                  "ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO FROM VENTASDETALLE V " &
                  "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " &
                  "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
                  "INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA " &
                  "INNER JOIN CLIENTES CL ON VE.CODCLIENTE = CL.CODCLIENTE " &
                  "WHERE V.CODVENTA = " & codigo & " " &
                  "ORDER BY V.LINEANUMERO"
        Else
            ' Quote lines have no average cost, so COSTOPROMEDIO is a constant 0. The quote's own
            ' currency and rate come back as MONEDAPRESUPUESTO and COTIZACION, next to the
            ' product's CODMONEDA.
            sql = "SELECT PRE.CODPRESUPUESTO, PRE.CODPRODUCTO, PRE.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, PRE.PRECIOVENTABRUTO, " &
                  "PRE.PRECIOVENTANETO, PRE.PRECIOVENTALISTA, PRE.COSTOULTIMO, PRE.IVA, PRE.DESCUENTO AS 'DESC', " &
                  "PRE.PORCENCOMI, PREV.CODMONEDA AS MONEDAPRESUPUESTO, PREV.COTIZACION1 AS COTIZACION, " &
                  "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " &
                  "P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO FROM PRESUPUESTOVENTASDETALLE PRE " &
                  "INNER JOIN PRODUCTOS P ON PRE.CODPRODUCTO = P.CODPRODUCTO " &
                  "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
                  "INNER JOIN PRESUPUESTOVENTAS PREV ON PRE.CODPRESUPUESTO = PREV.CODPRESUPUESTO " &
                  "INNER JOIN CLIENTES CL ON PREV.CODCLIENTE = CL.CODCLIENTE " &
                  "WHERE PRE.CODPRESUPUESTO = " & codigo & " " &
                  "ORDER BY PRE.LINEANUMERO"
        End If
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Reads back the instalments that ModificaEstado wrote for a sale into a new DataTable named
    ''' COBRANZA. No Catch here: errors reach the caller after the connection is closed.
    ''' </summary>
    Public Function DsRecorrerCuotas(ByVal codigo_venta As Long) As DataTable
        Dim dt As New DataTable("COBRANZA")
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT F.CODVENTA, F.CODNUMEROCUOTA AS CUOTA, F.IMPORTECUOTA AS IMPORTE, F.FECHAVCTO AS VENCIMIENTO, " &
              "F.FECGRA FROM FACTURACOBRAR F WHERE F.CODVENTA = " & codigo_venta & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Fills the shared `dtProducto` with a product's description, currency, costs, VAT and
    ''' discount percentage. The inner joins return no row if the product's CODIVA or CODDESCUENTO
    ''' has no match.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, " &
              "COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE FROM PRODUCTOS P " &
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " &
              "WHERE CODPRODUCTO = " & codigoProducto & " "
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Any exception is swallowed silently, leaving the table empty and with no message.
            da.Fill(dtProducto)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Fills the shared `dtPrecio` with every price row (client type, priority, currency, price) of
    ''' a product in a company. A missing PRECIOVENTA comes back as 0.
    ''' </summary>
    Public Function ProductoPrecio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrecio.Rows.Clear()
        sql = ""
        If codigo_sucursal <> 0 Then
            ' In this branch the company filter goes through the batch variable @EMPRE; the
            ' product code is concatenated into the text as a number in both branches.
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " &
                  "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " " &
                  "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " &
                  "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " &
                  "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " &
                  "AND PR.CODEMPRESA = @EMPRE "
        Else
            sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " &
                  "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " &
                  "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " &
                  "AND PR.CODEMPRESA = " & codigo_empresa & " "
        End If
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrecio
    End Function

End Class
