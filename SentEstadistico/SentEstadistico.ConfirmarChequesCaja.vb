' Records a cash-desk confirmation of cheques as one database transaction: a header row in
' CONFIRMARCHEQUE, one CONFIRMARCHEQUEDETALLE row per marked cheque, a confirmed flag on the
' cheque tables, and an audit entry. The steps share the class-level connection, transaction,
' command and reader fields and must run in this order, because every later step needs the
' confirmation code read back from the first batch. On any exception the work is rolled back and
' the caller gets False, and the connection is closed in every case.
Imports BD.ABD
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class SentEstadistico


    ''' <summary>
    ''' Returns True only after the commit. Rows of detalle whose CONFIRMAR is False are skipped in
    ''' every step, and fecha, hastafecha and numcomprobante are not read.
    ''' </summary>
    Public Function ConfirmarChequesCaja(ByVal fecha As String, ByVal detalle As DataTable, _
            ByVal hastafecha As String, _
            ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal numcaja As String, _
            ByVal sucursal As String, ByVal ipmaquina As String, ByVal tipocomprobante As String, ByVal numcomprobante As String, ByVal fechaconfirmacion As String) As Boolean


        Dim oABD As New BD.ABD
        Dim j As Integer
        ' Starts at zero and counts the confirmed rows; the count is passed to the audit entry.
        Dim intCant As Integer
        Dim numeroConfirmacion As String
        Dim codigoConfirmacion As Long
        cnn = oABD.Abrir
        ' The transaction is given a name so that the Catch block can roll it back by that same
        ' name.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConciliarDebitos")
        ' Every statement below, the audit call included, goes through this command so that it
        ' runs inside the transaction.
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        sql = ""

        Try


            sql = ""


            ' The new code is MAX+1 read under UPDLOCK and HOLDLOCK, so the locks last until
            ' commit and two concurrent confirmations cannot read the same value. The number
            ' search starts at DETPC.ULTIMO+1, or at 1 when there is no DETPC row. If ULTIMO is
            ' 41, it tries 42; when 42 already exists for the same comprobante and sucursal inside
            ' the fixed date window, it takes 43. The free number is inserted and written back to
            ' ULTIMO, and the last SELECT returns the code and the number.
            sql = "DECLARE @EXISTE INTEGER, " & vbCrLf & _
            "@CONDICION INTEGER, " & vbCrLf & _
            "@NUMEROCOMPROBANTE NUMERIC(18), " & vbCrLf & _
            "@NUMORDEN NUMERIC(18), " & vbCrLf & _
            "@CODIGO AS NUMERIC(18) " & vbCrLf & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODCONFIRMACION), 0) + 1 FROM CONFIRMARCHEQUE WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
            "SET @CONDICION = 10 " & vbCrLf & _
            "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
            "WHERE D.CODEMPRESA = @pEmpresa " & vbCrLf & _
            "AND D.CODSUCURSAL = @pSucursal " & vbCrLf & _
            "AND D.IP = @pIp " & vbCrLf & _
            "AND D.CODCOMPROBANTE = @pComprobante), 1) " & vbCrLf & _
            "WHILE @CONDICION = 10 " & vbCrLf & _
            "	BEGIN " & vbCrLf & _
            "		SELECT @EXISTE=ISNULL(MAX(CODCONFIRMACION),0) FROM CONFIRMARCHEQUE " & vbCrLf & _
            "       WHERE NUMCONFIRMACION = @NUMORDEN " & vbCrLf & _
            "       AND ((YEAR(FECHACONFIRMACION) = '2013' AND MONTH(FECHACONFIRMACION) > '3') " & vbCrLf & _
            "       OR YEAR(FECHACONFIRMACION) > '2013' ) " & vbCrLf & _
            "       AND CODCOMPROBANTE = @pComprobante AND CODSUCURSAL = @pSucursal " & vbCrLf & _
            "		IF @EXISTE = 0 " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf & _
            "				SET @CONDICION=20 " & vbCrLf & _
            "			END " & vbCrLf & _
            "		ELSE " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "				SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf & _
            "			END " & vbCrLf & _
            "		END " & vbCrLf & _
            "INSERT INTO CONFIRMARCHEQUE (CODCONFIRMACION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
            "NUMCONFIRMACION, FECHACONFIRMACION, " & vbCrLf & _
            "FECGRA,CODCOMPROBANTE,NUMCAJA) " & vbCrLf & _
            "VALUES (@CODIGO,@pUsuario, @pEmpresa, " & vbCrLf & _
            "@pSucursal, @NUMEROCOMPROBANTE, @pFechaConf, " & vbCrLf & _
            "GETDATE(), @pComprobante, @pNumCaja  )" & vbCrLf & _
            "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
            "WHERE IP = @pIp AND CODEMPRESA = @pEmpresa " & vbCrLf & _
            "AND CODSUCURSAL = @pSucursal AND CODCOMPROBANTE = @pComprobante " & vbCrLf & _
            "SELECT @CODIGO AS CODCONFIRMACION, @NUMEROCOMPROBANTE AS NUMERO " & vbCrLf

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pEmpresa", codEmpresa)
            cmd.Parameters.AddWithValue("@pSucursal", sucursal)
            cmd.Parameters.AddWithValue("@pIp", ipmaquina)
            cmd.Parameters.AddWithValue("@pComprobante", tipocomprobante)
            cmd.Parameters.AddWithValue("@pUsuario", codUsuario)
            cmd.Parameters.AddWithValue("@pFechaConf", fechaconfirmacion)
            cmd.Parameters.AddWithValue("@pNumCaja", numcaja)
            ' The final SELECT yields one row, so the loop keeps the only code and number
            ' produced.
            dr = cmd.ExecuteReader
            Do While dr.Read
                codigoConfirmacion = dr("CODCONFIRMACION")
                numeroConfirmacion = dr("NUMERO")
            Loop


            ' The reader must be closed before the same command and connection run the next
            ' statement.
            dr.Close()


            For j = 0 To detalle.Rows.Count - 1
                importe = detalle.Rows(j).Item("IMPORTE")
                ' Turns comma-decimal text into dot-decimal text: "1.234,56" loses its thousands
                ' dot to give "1234,56", and then becomes "1234.56".
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                sql = ""
                If detalle.Rows(j).Item("CONFIRMAR") = True Then
                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                    "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @FECHA VARCHAR(10) " & _
                    "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                    "INSERT INTO CONFIRMARCHEQUEDETALLE(CODCONFIRMACION,NUMCHEQUE,CODBANCO,FECHAVCTO,IMPORTE, " & _
                    "TABLA,OBS,CODMONEDA,CODCOBRADOR,LIBRADOR ) " & _
                    "VALUES (@pCodConfirmacion,@pNumCheque, @pCodBanco, @pVencimiento, @pImporte, @pTabla,@pObs, " & _
                    " @pCodMoneda, @pCodCobrador, @pLibrador ) "

                    ' Parameters are cleared on each pass because every row reuses the same
                    ' parameter names.
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCodConfirmacion", codigoConfirmacion)
                    ' Concatenating with "" turns a DBNull cell into an empty string. CODBANCO,
                    ' CODMONEDA and CODCOBRADOR are passed as they are.
                    cmd.Parameters.AddWithValue("@pNumCheque", "" & detalle.Rows(j).Item("NUMCHEQUE"))
                    cmd.Parameters.AddWithValue("@pCodBanco", detalle.Rows(j).Item("CODBANCO"))
                    cmd.Parameters.AddWithValue("@pVencimiento", "" & detalle.Rows(j).Item("VENCIMIENTO"))
                    cmd.Parameters.AddWithValue("@pImporte", importe)
                    cmd.Parameters.AddWithValue("@pTabla", "" & detalle.Rows(j).Item("TIPO"))
                    cmd.Parameters.AddWithValue("@pObs", "" & detalle.Rows(j).Item("OBSERVACION"))
                    cmd.Parameters.AddWithValue("@pCodMoneda", detalle.Rows(j).Item("CODMONEDA"))
                    cmd.Parameters.AddWithValue("@pCodCobrador", detalle.Rows(j).Item("CODCOBRADOR"))
                    cmd.Parameters.AddWithValue("@pLibrador", "" & detalle.Rows(j).Item("LIBRADOR"))
                    cmd.ExecuteNonQuery()

                End If
            Next
            ' The flag updates are collected into one batch. Each statement gets parameter names
            ' suffixed with its row index, so that rows 0 and 2 use @pNumCheque0 and @pNumCheque2
            ' without clashing, while the shared caja and empresa parameters are added once.
            sql = ""
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNumCaja", numcaja)
            cmd.Parameters.AddWithValue("@pEmpresa", codEmpresa)
            For j = 0 To detalle.Rows.Count - 1
                If detalle.Rows(j).Item("CONFIRMAR") = True Then
                    ' A TIPO of "CR" updates CHEQUERECIBIDO, and any other value updates
                    ' CAJACHEQUESRECIBIDOS. In both cases the cheque is matched by number, bank
                    ' and company.
                    If detalle.Rows(j).Item("TIPO") = "CR" Then
                        sql = sql & "UPDATE CHEQUERECIBIDO  SET NUMCAJA = @pNumCaja, CONFIRMADO = 1  WHERE NUMCHEQUE = @pNumCheque" & j & "  AND CODBANCO = @pCodBanco" & j & " AND CODEMPRESA = @pEmpresa "
                    Else
                        sql = sql & "UPDATE CAJACHEQUESRECIBIDOS  SET NUMCAJA = @pNumCaja, CONFIRMADO = 1  WHERE NUMCHEQUE = @pNumCheque" & j & "  AND CODBANCO = @pCodBanco" & j & " AND CODEMPRESA = @pEmpresa "
                    End If
                    cmd.Parameters.AddWithValue("@pNumCheque" & j, "" & detalle.Rows(j).Item("NUMCHEQUE"))
                    cmd.Parameters.AddWithValue("@pCodBanco" & j, detalle.Rows(j).Item("CODBANCO"))

                    intCant = intCant + 1

                End If
            Next
            ' Runs all the collected updates in one round trip.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            '--------------------------------------------------------------------------------------
            'INSERCION DE DATOS PARA SU AUDITORIA
            '-------------------------------------------------------------------------------------
            Dim accion As String = "Confirmar Cheques"
            Dim tabla As String = ""
            ' The audit key uses the confirmation number read back from the first batch, not the
            ' internal code.
            Dim clavePrimaria As String = "Confirmacion = " & numeroConfirmacion & " "
            Dim valorClavePrimaria As String = "" & numeroConfirmacion & ""
            Dim campo As String = ""
            Dim valorAnterior As String = ""
            Dim valorNuevo As String = ""
            Dim fechaConf As String = fechaconfirmacion
            Dim fechaActual As Date = Now()

            ' The shared command still carries the open transaction, so the audit insert commits
            ' or rolls back together with the confirmation.
            auditoria.InsertarMovimiento(accion, tabla, clavePrimaria, valorClavePrimaria, campo, valorAnterior, valorNuevo, fechaConf, fechaActual.ToShortDateString, "", "", intCant, 1, 0, 0, codUsuario, codEmpresa, cmd)
            '-------------------------------------------------------------------------------------
            myTrans.Commit()

            ConfirmarChequesCaja = True
        Catch ex As Exception

            ' Shows the full exception text in a message box before the rollback.
            MsgBox(ex.ToString)
            Try
                ' If the rollback itself throws, for example because the connection has already
                ' gone, the inner Catch swallows the error so the outer handling can continue.
                myTrans.Rollback("ConciliarDebitos")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    ConfirmarChequesCaja = False
                End If
            End Try

            ' Sets the result to False on every failure path, whatever happened in the inner Try.
            ConfirmarChequesCaja = False
        Finally
            ' The parameters are cleared so that the shared command carries nothing into the next
            ' call.
            cmd.Parameters.Clear()
            ' The connection is closed through the same BD.ABD instance that opened it, on success
            ' and on failure alike.
            oABD.Cerrar(cnn)
        End Try


    End Function


End Class
