' Stores room movements, each a header in MOVIMIENTOHABITACION plus numbered lines in
' MOVIMIENTOHABITACIONDETALLE. It keeps each room's CODESTADOHABITACION in PRODUCTOS in line with
' those movements, and it also reads movement, payroll and salary data with SQL text run on one
' shared connection. Insertar, Modificar, ModificarReserva and Eliminar each open the connection
' through ser, start a named transaction, run their commands and pass that same command to the
' audit call. Each then commits, or shows the exception, rolls back and returns False. The read
' and amount methods run a single query and pass the connection to ser.Cerrar in Finally. All
' methods share the connection, command, reader and result tables held in fields, so calls on one
' instance must not overlap, and most fill methods hand back the same table instance on every
' call.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class MovimientoHabitacion
    ''' <summary>
    ''' Used by the write methods to look up the client's display name and the currency description
    ''' that go into the audit entry.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Called once per successful write, with the transaction-bound command, just before the
    ''' commit.
    ''' </summary>
    Private auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' One connection and one command serve every method of the instance. The command keeps its
    ''' text, parameters and timeout between calls, so each method sets CommandText itself, and
    ''' methods that bind parameters clear the collection first.
    ''' </summary>
    Dim sqlc As New SqlConnection, cmd As New SqlCommand
    ''' <summary>
    ''' Transaction of the write call in progress. Each write method replaces it, and its catch
    ''' block uses it to roll back.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Result tables reused across calls: the fill methods clear their rows and return this same
    ''' instance, so a table a caller got earlier changes when the method runs again.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtMovimiento As New DataTable("MOVIMIENTO")
    ''' <summary>
    ''' Filled by several methods with different column sets. Clearing rows keeps the columns of
    ''' earlier queries, and those columns hold DBNull in later results.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtpanel As New DataTable("PANEL")
    Dim dtPrestamo As New DataTable("PRESTAMO")
    ''' <summary>
    ''' Shared reader. The amount lookups close it in Finally so the connection can run the next
    ''' command.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Loop counter of the write methods. It also numbers detail lines (i + 1) and names the
    ''' per-row parameters in ModificarReserva.
    ''' </summary>
    Dim i As Integer
    Dim ii As Integer
    'Variables para guardar el detalle
    Dim dias As String
    ''' <summary>
    ''' Per-row holders for detail values after conversion from comma-decimal to dot-decimal text,
    ''' e.g. "1.234,50" becomes "1234.50".
    ''' </summary>
    Dim horas As String
    Dim precioventa As String
    Dim preciolista As String
    Dim importe As String
    Dim IMPORTEAUSENCIA As String
    Dim IMPORTEHORAEXTRA As String
    Dim IMPORTEHORAEXTRANOCTURNA As String
    Dim IMPORTEOTROSINGRESOS As String
    ''' <summary>
    ''' Sum of the detail IMPORTE cells. It is reset at the start of each write and passed to the
    ''' audit entry.
    ''' </summary>
    Dim total As Decimal
    Dim dttipo As DataTable
    Dim dtconcepto As DataTable
    ''' <summary>
    ''' Creates a movement header and its detail lines in one transaction, marks each listed room's
    ''' status and writes the audit entry. It returns True after commit, or False after showing the
    ''' exception and rolling back. fecha and the two quotes go as string parameters for SQL Server
    ''' to convert; the other scalar arguments are written into the SQL text.
    ''' </summary>
    Public Function Insertar(ByVal cliente As Long, ByVal fecha As String, ByVal moneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalle As DataTable, TipoMovi As Integer, ByVal codUsuario As Long, codEmpresa As Long, codSucu As Long) As Boolean
        ser.Abrir(sqlc)
        ' The same name is given to Rollback below. Every command run while this transaction is
        ' open must carry it, or SqlClient refuses to execute it.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMovimientoHabitacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codigo As Long
            Dim num As String
            ' Numbering batch. The per-company number starts at the company's highest
            ' NUMMOVIHABITACION plus one, and the loop advances it while a row of that company
            ' already has the number. The key CODMOVIHABITACION is the highest over all companies
            ' plus one. Example: a company holding numbers 1 to 7 gets 8; if 8 were taken, 9 would
            ' be tried.
            sql = " DECLARE @EXISTE INTEGER, " & _
                  "        @CONDICION INTEGER, " & _
                  "        @NUMCOMPROBANTE NUMERIC(9), " & _
                  "        @NUMERO NUMERIC(9), " & _
                  "        @CODIGO AS NUMERIC(18)" & _
                  "        SET @CONDICION = 10" & _
                  "        SET @NUMERO = (SELECT ISNULL(MAX(NUMMOVIHABITACION), 0) + 1 AS ULTIMO FROM MOVIMIENTOHABITACION " & _
                  "        WHERE CODEMPRESA = " & codEmpresa & " )" & _
                  "        SET @CODIGO = (SELECT ISNULL(MAX(CODMOVIHABITACION), 0) + 1 FROM MOVIMIENTOHABITACION)" & _
                  " WHILE @CONDICION = 10 " & _
                  " BEGIN " & _
                  "	SELECT @EXISTE=ISNULL(MAX(CODMOVIHABITACION), 0) FROM MOVIMIENTOHABITACION WHERE NUMMOVIHABITACION = @NUMERO " & _
                  "   AND CODEMPRESA = " & codEmpresa & " " & _
                  "	IF @EXISTE = 0 " & _
                  "		BEGIN " & _
                  "			SET @NUMCOMPROBANTE = @NUMERO " & _
                  "			SET @CONDICION=20 " & _
                  "		END " & _
                  "	ELSE " & _
                  "		BEGIN " & _
                  "			SET @NUMERO=@NUMERO + 1 " & _
                  "		END " & _
                  "END " & _
                  "INSERT INTO MOVIMIENTOHABITACION(CODMOVIHABITACION, CODCLIENTE, NUMMOVIHABITACION, FECHAMOVIMIENTO, CODMONEDA, " & _
                  "COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, TIPOMOVIMIENTOHABITACION, CODSUCURSAL) " & _
                  "VALUES(@CODIGO, " & cliente & ", @NUMCOMPROBANTE, @PFECHA, " & moneda & ", @PCOTIZACION1, @PCOTIZACION2, " & codUsuario & ", " & codEmpresa & ", GETDATE(), " & TipoMovi & ", " & codSucu & ") " & _
                  " SELECT @CODIGO AS CODIGO, @NUMCOMPROBANTE AS NUMERO"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(fecha, "") sends empty text when fecha is Nothing instead of a parameter with no
            ' value.
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@PCOTIZACION2", cotizacion2)
            ' The INSERT yields no result set, so the reader's first result is the closing SELECT
            ' with CODIGO and NUMERO.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                ' codigo becomes the parent key of every detail line below; num only feeds the
                ' audit entry.
                codigo = dr.Item("CODIGO")
                num = dr.Item("NUMERO")
                ' Closed before the detail commands, since the connection cannot run another
                ' command while this reader is open.
                dr.Close()
            End If
            total = 0
            ' One INSERT plus UPDATE batch per detail row; an empty detalle inserts only the
            ' header.
            For i = 0 To (detalle.Rows.Count - 1)
                sql = ""
                dias = detalle.Rows(i).Item("DIAS")
                ' Dots are thousands separators and the comma is the decimal mark. Dots must be
                ' removed before the comma becomes a dot: in the reverse order "1,5" would turn
                ' into "1.5" and then "15".
                dias = dias.Replace(".", "")
                dias = dias.Replace(",", ".")
                ' Days "1,5" become "1.5", so horas = 1.5 × 24 = 36. The value is written into the
                ' SQL text as invariant digits, not as a parameter.
                horas = (Double.Parse(dias, CultureInfo.InvariantCulture) * 24).ToString(CultureInfo.InvariantCulture)

                precioventa = detalle.Rows(i).Item("PRECIO")
                precioventa = precioventa.Replace(".", "")
                precioventa = precioventa.Replace(",", ".")

                preciolista = detalle.Rows(i).Item("PRECIOLISTA")
                preciolista = preciolista.Replace(".", "")
                preciolista = preciolista.Replace(",", ".")

                importe = detalle.Rows(i).Item("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                ' The running total converts the original cell with CDec, which follows the
                ' current culture, not the normalized string sent to SQL.
                total = total + CDec(detalle.Rows(i).Item("IMPORTE"))
                ' Detail keys run 1..n within the movement (i + 1), CODVENTA starts as NULL and
                ' FECGRA takes the server's time.
                sql = sql & "INSERT INTO MOVIMIENTOHABITACIONDETALLE(CODMOVIHABITACIONDETALLE, CODMOVIHABITACION, CODPRODUCTO, CODLISTA, " & _
                      "IMPORTE, DIAS, HORAS, FECHADESDE, FECHAHASTA, OBSERVACION, FECGRA, CODIVA, RESERVADO, CODVENTA, PRECIOVENTA, PRECIOLISTA) " & _
                      "VALUES(" & i + 1 & ", " & codigo & ", @PCODPRODUCTO" & _
                      ", @PCODLISTA, @PIMPORTE, @PDIAS, " & horas & ", @PFECHADESDE, @PFECHAHASTA, @POBSERVACION, GETDATE(), @PCODIVA,"
                ' Type 0 stores the line with RESERVADO 1 and sets the room's status to 2. Any
                ' other type stores RESERVADO 0 and status 3. The UPDATE is limited to the
                ' caller's company.
                If TipoMovi = 0 Then
                    sql = sql & " 1, NULL, @PPRECIOVENTA, @PPRECIOLISTA ) UPDATE PRODUCTOS SET CODESTADOHABITACION =  2 WHERE CODPRODUCTO = @PCODPRODUCTO AND CODEMPRESA = " & codEmpresa & " "
                Else
                    sql = sql & " 0, NULL, @PPRECIOVENTA, @PPRECIOLISTA ) UPDATE PRODUCTOS SET CODESTADOHABITACION =  3 WHERE CODPRODUCTO = @PCODPRODUCTO AND CODEMPRESA = " & codEmpresa & " "
                End If

                cmd.CommandText = sql
                ' The parameter names repeat on every row, so the collection is cleared before
                ' rebinding.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCODPRODUCTO", detalle.Rows(i).Item("CODIGO"))
                cmd.Parameters.AddWithValue("@PCODLISTA", detalle.Rows(i).Item("CODTIPOLISTA"))
                cmd.Parameters.AddWithValue("@PIMPORTE", importe)
                cmd.Parameters.AddWithValue("@PDIAS", dias)
                cmd.Parameters.AddWithValue("@PCODIVA", detalle.Rows(i).Item("CODIVA"))
                cmd.Parameters.AddWithValue("@PPRECIOVENTA", precioventa)
                cmd.Parameters.AddWithValue("@PPRECIOLISTA", preciolista)
                ' Concatenating with an empty string turns a DBNull cell into empty text before it
                ' is bound.
                cmd.Parameters.AddWithValue("@PFECHADESDE", "" & detalle.Rows(i).Item("FECHADESDE"))
                cmd.Parameters.AddWithValue("@PFECHAHASTA", "" & detalle.Rows(i).Item("FECHAHASTA"))
                cmd.Parameters.AddWithValue("@POBSERVACION", "" & detalle.Rows(i).Item("OBSERVACION"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' Audit flags are 1, 0, 0 here, 0, 1, 0 in Modificar and ModificarReserva, and 0, 0, 1
            ' in Eliminar. Any exception raised by this call lands in the catch and rolls the
            ' movement back.
            auditoria.InsertarMovimiento("Movimiento Habitacion", "", funcion.Descripcion_Tabla("LTRIM(RTRIM(NOMBRE)+ ' ' + RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", cliente, codEmpresa), num, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", moneda, codEmpresa), cotizacion1, cotizacion2, fecha, fecha, "", total, detalle.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Commit comes last, so the header, the lines and the room status changes are applied
            ' together or not at all.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The exception text is shown before the rollback is attempted.
            MsgBox(ex.ToString)
            Try
                ' Rolling back by the transaction's name undoes the whole transaction. If the
                ' rollback itself throws, both paths below still return False.
                myTrans.Rollback("InsertarMovimientoHabitacion")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Rewrites a movement in one transaction. It updates the header except its number, frees the
    ''' rooms of its open lines, replaces all lines with the rows of detalle and marks their rooms
    ''' again, then writes the audit entry. num is not stored and only feeds the audit entry.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal codcliente As Long, ByVal num As String, ByVal fecha As String, ByVal moneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalle As DataTable, TipoMovi As Integer, ByVal codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        Dim dtnumeros As New DataTable
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMovimientoHabitacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE MOVIMIENTOHABITACION SET CODCLIENTE = " & codcliente & ", FECHAMOVIMIENTO = @PFECHA, TIPOMOVIMIENTOHABITACION = " & TipoMovi & "" & _
                  ", CODMONEDA = " & moneda & ", COTIZACION1 = @PCOTIZACION1, COTIZACION2 = @PCOTIZACION2" & _
                  " WHERE CODMOVIHABITACION = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@PCOTIZACION2", cotizacion2)
            cmd.ExecuteNonQuery()
            sql = ""
            ' Sets status 1 on rooms held by this movement's lines without CODVENTA, unless
            ' another movement still has an open line for the same room. It must run before the
            ' DELETE below, because its subquery reads this movement's lines.
            sql = "UPDATE PRODUCTOS SET CODESTADOHABITACION = 1 WHERE CODEMPRESA = @PCODEMPRESA AND CODPRODUCTO IN (SELECT MD.CODPRODUCTO FROM MOVIMIENTOHABITACIONDETALLE MD WHERE MD.CODVENTA IS NULL AND MD.CODMOVIHABITACION = @PCODIGO) " & _
                  " AND NOT EXISTS (SELECT 1 FROM MOVIMIENTOHABITACIONDETALLE MO WHERE MO.CODVENTA IS NULL AND MO.CODPRODUCTO = PRODUCTOS.CODPRODUCTO AND MO.CODMOVIHABITACION <> @PCODIGO)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PCODEMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@PCODIGO", codigo)
            cmd.ExecuteNonQuery()
            ' All lines are deleted and recreated, so detail keys are renumbered 1..n in detalle's
            ' row order.
            sql = "DELETE FROM MOVIMIENTOHABITACIONDETALLE WHERE CODMOVIHABITACION = " & codigo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            total = 0
            ' Same conversion, numbering and status logic as the detail loop in Insertar,
            ' including the 1.5 days to 36 hours example.
            For i = 0 To (detalle.Rows.Count - 1)
                sql = ""

                dias = detalle.Rows(i).Item("DIAS")
                dias = dias.Replace(".", "")
                dias = dias.Replace(",", ".")
                horas = (Double.Parse(dias, CultureInfo.InvariantCulture) * 24).ToString(CultureInfo.InvariantCulture)

                precioventa = detalle.Rows(i).Item("PRECIO")
                precioventa = precioventa.Replace(".", "")
                precioventa = precioventa.Replace(",", ".")

                preciolista = detalle.Rows(i).Item("PRECIOLISTA")
                preciolista = preciolista.Replace(".", "")
                preciolista = preciolista.Replace(",", ".")

                importe = detalle.Rows(i).Item("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                ' As in Insertar, the total uses CDec on the unconverted cell.
                total = total + CDec(detalle.Rows(i).Item("IMPORTE"))
                sql = sql & "INSERT INTO MOVIMIENTOHABITACIONDETALLE(CODMOVIHABITACIONDETALLE, CODMOVIHABITACION, CODPRODUCTO, CODLISTA, " & _
                      "IMPORTE, DIAS, HORAS, FECHADESDE, FECHAHASTA, OBSERVACION, FECGRA, CODIVA, RESERVADO, CODVENTA, PRECIOVENTA, PRECIOLISTA) " & _
                      "VALUES(" & i + 1 & ", " & codigo & ", @PCODPRODUCTO" & _
                      ", @PCODLISTA, @PIMPORTE, @PDIAS, " & horas & ", @PFECHADESDE, @PFECHAHASTA, @POBSERVACION, GETDATE(), @PCODIVA,"

                ' Type 0 marks lines reserved and rooms status 2; other types store RESERVADO 0
                ' and status 3.
                If TipoMovi = 0 Then
                    sql = sql & " 1, NULL, @PPRECIOVENTA, @PPRECIOLISTA ) UPDATE PRODUCTOS SET CODESTADOHABITACION =  2 WHERE CODPRODUCTO = @PCODPRODUCTO AND CODEMPRESA = " & codEmpresa & " "
                Else
                    sql = sql & " 0, NULL, @PPRECIOVENTA, @PPRECIOLISTA ) UPDATE PRODUCTOS SET CODESTADOHABITACION =  3 WHERE CODPRODUCTO = @PCODPRODUCTO AND CODEMPRESA = " & codEmpresa & " "
                End If
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCODPRODUCTO", detalle.Rows(i).Item("CODIGO"))
                cmd.Parameters.AddWithValue("@PCODLISTA", detalle.Rows(i).Item("CODTIPOLISTA"))
                cmd.Parameters.AddWithValue("@PIMPORTE", importe)
                cmd.Parameters.AddWithValue("@PDIAS", dias)
                cmd.Parameters.AddWithValue("@PCODIVA", detalle.Rows(i).Item("CODIVA"))
                cmd.Parameters.AddWithValue("@PPRECIOVENTA", precioventa)
                cmd.Parameters.AddWithValue("@PPRECIOLISTA", preciolista)
                cmd.Parameters.AddWithValue("@PFECHADESDE", "" & detalle.Rows(i).Item("FECHADESDE"))
                cmd.Parameters.AddWithValue("@PFECHAHASTA", "" & detalle.Rows(i).Item("FECHAHASTA"))
                cmd.Parameters.AddWithValue("@POBSERVACION", "" & detalle.Rows(i).Item("OBSERVACION"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' The client name is looked up from codcliente; the flags 0, 1, 0 mark this entry.
            auditoria.InsertarMovimiento("Movimiento Habitacion", "", funcion.Descripcion_Tabla("LTRIM(RTRIM(NOMBRE)+ ' ' + RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", codcliente, codEmpresa), num, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", moneda, codEmpresa), cotizacion1, cotizacion2, fecha, fecha, "", total, detalle.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarMovimientoHabitacion")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Lighter update: changes only the header's client, date and type, and sets status 3 on every
    ''' product in detalle. Currency, quotes and detail lines are left untouched, and the audit
    ''' entry receives total 0 because no line is read.
    ''' </summary>
    Public Function ModificarReserva(ByVal codigo As Long, ByVal codcliente As Long, ByVal num As String, ByVal fecha As String, ByVal moneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalle As DataTable, TipoMovi As Integer, ByVal codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        Dim dtnumeros As New DataTable
        ' Reuses Modificar's transaction name, matching the Rollback call below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMovimientoHabitacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE MOVIMIENTOHABITACION SET CODCLIENTE = " & codcliente & ", FECHAMOVIMIENTO = @PFECHA, TIPOMOVIMIENTOHABITACION = " & TipoMovi & "" & _
                  " WHERE CODMOVIHABITACION = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            sql = ""
            total = 0
            For i = 0 To (detalle.Rows.Count - 1)
                ' Every update goes into one batch with numbered parameters, e.g. rows 0 and 1
                ' bind @PCODPRODUCTO0 and @PCODPRODUCTO1. For that reason the collection is not
                ' cleared inside the loop.
                sql = sql & " UPDATE PRODUCTOS SET CODESTADOHABITACION = 3 WHERE CODPRODUCTO = @PCODPRODUCTO" & i & " AND CODEMPRESA = " & codEmpresa & " "
                cmd.Parameters.AddWithValue("@PCODPRODUCTO" & i, detalle.Rows(i).Item("CODIGO"))
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' Audited with the same 0, 1, 0 flags as Modificar.
            auditoria.InsertarMovimiento("Movimiento Habitacion", "", funcion.Descripcion_Tabla("LTRIM(RTRIM(NOMBRE)+ ' ' + RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", codcliente, codEmpresa), num, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", moneda, codEmpresa), cotizacion1, cotizacion2, fecha, fecha, "", total, detalle.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarMovimientoHabitacion")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a movement and its lines in one transaction, after returning rooms no longer held
    ''' elsewhere to status 1. It then audits the deletion with the cliente text and total supplied
    ''' by the caller rather than looked-up values.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, cliente As String, ByVal num As String, ByVal fecha As String, ByVal moneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal descripcion As String, ByVal detalle As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long, total As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMovimientoHabitacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim dtNumCodigo As New DataTable
        Try


            ' A room goes back to status 1 only when exactly one open line (no CODVENTA) exists
            ' for it across all movements. The count runs before the deletes, so this movement's
            ' own lines are included. Example: a room also on another open movement counts 2 and
            ' keeps its status.
            For i = 0 To (detalle.Rows.Count - 1)
                sql = ""
                sql = " UPDATE PRODUCTOS SET CODESTADOHABITACION = 1 WHERE CODPRODUCTO = @PCODPRODUCTO " & _
                      " AND (SELECT COUNT(CODPRODUCTO) FROM MOVIMIENTOHABITACIONDETALLE MD WHERE CODVENTA IS NULL AND MD.CODPRODUCTO = @PCODPRODUCTO ) = 1"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PCODPRODUCTO", detalle.Rows(i).Item("CODIGO"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            sql = ""
            ' Lines are removed before the header they reference.
            sql = "DELETE FROM MOVIMIENTOHABITACIONDETALLE WHERE CODMOVIHABITACION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM MOVIMIENTOHABITACION WHERE CODMOVIHABITACION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Flags 0, 0, 1 mark the deletion; the currency description is still looked up here.
            auditoria.InsertarMovimiento("Movimientos Habitacion", "", cliente, num, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", moneda, codEmpresa), cotizacion1, cotizacion2, fecha, fecha, descripcion, total, detalle.Rows.Count, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMovimientoHabitacion")
                ' The message is shown only after a successful rollback. If Rollback throws, the
                ' method returns False without showing it.
                MsgBox(ex.ToString)
            Catch ex2 As Exception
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
    ''' Lists every movement key whose CODEMPRESA equals the argument named codigo. An exception is
    ''' caught without a message, and the cleared table is returned with whatever rows were read.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODMOVIHABITACION FROM MOVIMIENTOHABITACION" & _
            " WHERE CODEMPRESA = " & codigo & " "
        Try
            cmd.Connection = sqlc
            ' This timeout stays on the shared command for every later command of the instance.
            cmd.CommandTimeout = 300000
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns all columns of one movement's detail lines in a new table on each call, so earlier
    ''' results are not overwritten; an error leaves the table empty.
    ''' </summary>
    Function CargarCantidaddetalle(ByVal codigo As Long) As DataTable
        Dim dtnumeros As New DataTable
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT * FROM MOVIMIENTOHABITACIONDETALLE " & _
                            " WHERE CODMOVIHABITACION = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtnumeros)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtnumeros
    End Function
    ''' <summary>
    ''' Loads one movement header with client number and name, currency, number, and the date as
    ''' dd/mm/yyyy (style 103); TIPO defaults to 0 when NULL. The inner joins drop the movement if
    ''' its client or currency row is missing.
    ''' </summary>
    Function DsRecorrerMovimiento(ByVal codigo As Long) As DataTable
        dtMovimiento.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT C.CODCLIENTE, LTRIM(RTRIM(C.NUMCLIENTE))NUMCLIENTE, ISNULL(RTRIM(LTRIM(C.NOMBRE)), '') + ' ' + ISNULL(RTRIM(LTRIM(C.APELLIDO)), '') AS DESCLIENTE, " & _
              " M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              " COTIZACION1, COTIZACION2, ISNULL(MS.TIPOMOVIMIENTOHABITACION,0) AS TIPO, " & _
              "  RTRIM(LTRIM(NUMMOVIHABITACION)) AS NUMMOVIHABITACION, CONVERT(VARCHAR(10), FECHAMOVIMIENTO, 103) AS FECHAMOVI " & _
              " FROM MOVIMIENTOHABITACION MS INNER JOIN CLIENTES C ON MS.CODCLIENTE = C.CODCLIENTE " & _
              " INNER JOIN MONEDA M ON M.CODMONEDA = MS.CODMONEDA " & _
              " WHERE MS.CODMOVIHABITACION = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtMovimiento)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtMovimiento
    End Function
    ''' <summary>
    ''' Loads a movement's lines for display. PRODUCTO is the product description plus ' - ' and the
    ''' price list name, and both dates read as dd/mm/yyyy or empty. Lines without a matching
    ''' product or IVA row are dropped by the inner joins; rows are sorted by product, then line
    ''' key.
    ''' </summary>
    Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT MSD.CODMOVIHABITACIONDETALLE, E.CODPRODUCTO AS CODPRODUCTO, LTRIM(RTRIM(E.CODIGOBARRA)) AS CODIGOBARRA, 
  /*LTRIM(E.DESPRODUCTO) AS PRODUCTO,*/ ISNULL(RTRIM(E.DESPRODUCTO),'') +' - '+ (SELECT MAX(ISNULL(RTRIM(TL.DESLISTA), '')) FROM TIPOLISTA TL WHERE TL.CODLISTA = MSD.CODLISTA) AS PRODUCTO, 
 MSD.IMPORTE AS IMPORTE, MSD.DIAS, MSD.HORAS, ISNULL(I.CODIVA, 0) AS CODIVA, ISNULL(RTRIM(I.NUMIVA), '') AS IVA, 
 MSD.PRECIOVENTA AS PRECIOVENTA, MSD.PRECIOLISTA AS PRECIOLISTA,
 ISNULL(CONVERT(VARCHAR(10), MSD.FECHADESDE, 103), '') AS FECHADESDE, 
 ISNULL(CONVERT(VARCHAR(10), MSD.FECHAHASTA, 103), '') AS FECHAHASTA, 
 MSD.CODLISTA AS CODLISTA, (SELECT MAX(LTRIM(RTRIM(TL.NUMLISTA))) FROM TIPOLISTA TL WHERE TL.CODLISTA = MSD.CODLISTA)  AS NUMLISTA, 
 LTRIM(RTRIM(MSD.OBSERVACION)) AS OBSERVACION 
 FROM MOVIMIENTOHABITACIONDETALLE MSD INNER JOIN PRODUCTOS E ON E.CODPRODUCTO = MSD.CODPRODUCTO 
 INNER JOIN IVA I ON MSD.CODIVA = I.CODIVA 
 WHERE MSD.CODMOVIHABITACION = " & codigo & "  
 ORDER BY MSD.CODPRODUCTO ASC , MSD.CODMOVIHABITACIONDETALLE ASC"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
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
    ''' Lists the documents applied to a payroll movement from FACTURAAFECTADARRHH. TIPO 'D' rows
    ''' join VENTAS, and TIPO 'P' rows join PAGARE, whose key and number fill the CODVENTA and
    ''' NUMVENTA columns. UNION ALL keeps duplicates, and the ORDER BY sorts the combined rows by
    ''' CODAFECTADA. Refills the shared dtDetalle.
    ''' </summary>
    Function DsRecorrerDetallePanel(ByVal Codtipomov As Long, ByVal Codmovi As Long, ByVal EMPRESA As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT RH.CODAFECTADA, ISNULL(RTRIM(RH.TIPO),'') AS TIPO, RH.CODEMPLEADO AS CODEMPLEADO, " & _
              "  V.CODCOMPROBANTE AS CODCOMPROBANTE, ISNULL(TC.NUMTIPOCOMPRO,'') AS NUMTIPOCOMPRO, " & _
              "  RH.CODNUMEROCUOTA  AS NUMEROCUOTA, " & _
              "  V.CODVENTA AS CODVENTA, ISNULL(CONVERT(VARCHAR(18),V.NUMVENTA),'') AS NUMVENTA, " & _
              "  ISNULL(RH.IMPORTETOTAL,0) AS IMPORTETOTAL, ISNULL(RH.IMPORTEAFECTADO,0) AS IMPORTEAFECTADO " & _
              "  FROM FACTURAAFECTADARRHH RH " & _
              "  INNER JOIN EMPLEADO E ON  RH.CODEMPLEADO = E.CODEMPLEADO " & _
              "  INNER JOIN VENTAS V ON RH.CODVENTA = V.CODVENTA " & _
              "  INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "  WHERE RH.NUMMOVI = " & Codmovi & " AND RH.CODTIPOMOVI = " & Codtipomov & " " & _
              " AND RH.CODEMPRESA = " & EMPRESA & " " & _
              " AND RH.TIPO = 'D' " & _
              " UNION ALL " & _
              " SELECT RH.CODAFECTADA, ISNULL(RTRIM(RH.TIPO),'') AS TIPO, RH.CODEMPLEADO, " & _
              " P.CODCOMPROBANTE AS CODCOMPROBANTE, ISNULL(TC.NUMTIPOCOMPRO,'') AS NUMTIPOCOMPRO, " & _
              "  RH.CODNUMEROCUOTA AS NUMEROCUOTA, " & _
              "  P.CODPAGARE AS CODVENTA, ISNULL(P.NUMPAGARE,0) AS NUMVENTA, " & _
              "  ISNULL(RH.IMPORTETOTAL,0) AS IMPORTETOTAL, ISNULL(RH.IMPORTEAFECTADO,0) AS IMPORTEAFECTADO " & _
              "  FROM FACTURAAFECTADARRHH RH " & _
              "  INNER JOIN EMPLEADO E ON  RH.CODEMPLEADO = E.CODEMPLEADO " & _
              "  INNER JOIN PAGARE P ON RH.CODVENTA = P.CODPAGARE " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " WHERE RH.NUMMOVI = " & Codmovi & " AND RH.CODTIPOMOVI = " & Codtipomov & " " & _
              " AND RH.CODEMPRESA = " & EMPRESA & " " & _
              "AND RH.TIPO = 'P' " & _
              " ORDER BY RH.CODAFECTADA "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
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
    ''' Lists the loan instalments applied to a movement. The movement number and type go as string
    ''' parameters, with Nothing sent as empty text; the company goes into the SQL text.
    ''' </summary>
    Function DsRecorrerDetallePrestamo(ByVal CODTIPOMOVI As String, ByVal NUMMOVI As String, ByVal EMPRESA As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT PA.CODAFECTADO, PA.CODEMPLEADO AS CODEMPLEADO, " & _
              " PA.CODNUMEROCUOTA  AS NUMEROCUOTA, " & _
              "  PA.CODPRESTAMO AS CODPRESTAMO, ISNULL(CONVERT(VARCHAR(18),PE.NUMPRESTAMO),'') AS NUMPRESTAMO, " & _
              "  ISNULL(PA.IMPORTETOTAL,0) AS IMPORTETOTAL, ISNULL(PA.IMPORTEAFECTADO,0) AS IMPORTEAFECTADO " & _
              "  FROM PRESTAMOAFECTADO PA " & _
              " INNER JOIN EMPLEADO E ON  PA.CODEMPLEADO = E.CODEMPLEADO  " & _
              " INNER JOIN PRESTAMOEMPLEADO PE ON PA.CODPRESTAMO = PE.CODPRESTAMO " & _
              " WHERE PA.NUMMOVI = @PNUMMOVI And PA.CODTIPOMOVI = @PCODTIPOMOVI " & _
              " AND PA.CODEMPRESA = " & EMPRESA & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PNUMMOVI", If(NUMMOVI, ""))
            cmd.Parameters.AddWithValue("@PCODTIPOMOVI", If(CODTIPOMOVI, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Lists the purchases tied to movement CodMovi of the company, with the purchase number
    ''' trimmed and missing keys and amounts shown as 0.
    ''' </summary>
    Function DsRecorrerDetalleCompra(ByVal CodEmpresa As Long, ByVal CodMovi As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT C.CODEMPLEADO AS CODEMPLEADO, ISNULL(C.CODCOMPRA,0) AS CODCOMPRA, " & _
              " ISNULL(C.CODRETEN,0) AS CODRETEN, C.GENERADO, ISNULL(C.IMPORTECOMPRA,0) AS IMPORTE, ISNULL(RTRIM(CC.NUMCOMPRA),'') AS NUMERO " & _
              " FROM COMPRASRRHH C " & _
              " INNER JOIN COMPRAS CC ON C.CODCOMPRA = CC.CODCOMPRA " & _
              " INNER JOIN EMPLEADO E ON  C.CODEMPLEADO = E.CODEMPLEADO " & _
              " WHERE C.CODEMPRESA = " & CodEmpresa & " AND C.CODMOVI = " & CodMovi & " "


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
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
    ''' Returns a salary amount for an employee on a date, chosen by the flags of movement type
    ''' movimiento. The date string is cast to DATETIME by SQL Server, so how it is read follows the
    ''' session's date format.
    ''' </summary>
    Public Function RecuperaImporte(empleado As Long, movimiento As Long, fecha As String) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        ' Flag order decides the type: SALARIOMINIMO wins over SALARIOBASICO, then TOTALSALARIO;
        ' an unknown movement type leaves @TIPO NULL, which falls to ELSE 0. Type 0 takes the
        ' employee's SALARIO row whose validity range contains the date (an open end counts as the
        ' date), type 1 the TIPOSALARIO 1 row valid then, and type 2 the sum of rows valid then.
        sql = " /*DEFINICION DE TIPO 
 0 = MINIMO 
 1 = BASICO 
 2 = TOTAL 
 3 = NINGUNO */ 
 DECLARE @TIPO AS NUMERIC(9), 
 @CODEMPLEADO AS NUMERIC(18), 
 @CODTIPOMOV AS NUMERIC(18), 
 @FECHAMOV AS DATETIME 
 SET @CODEMPLEADO = " & empleado & " 
 SET @CODTIPOMOV = " & movimiento & " 
 SET @FECHAMOV = CAST(@PFECHA AS DATETIME) 
 SET @TIPO = (SELECT CASE 
 WHEN SALARIOMINIMO = 1 THEN  0 
 WHEN SALARIOBASICO = 1 THEN  1 
 WHEN TOTALSALARIO = 1 THEN  2 
 WHEN NINGUNO = 1 THEN 3 
 ELSE 3 END 
 FROM TIPOMOVIMIENTOSUELDO WHERE CODTIPOMOV = @CODTIPOMOV) 
 SELECT ISNULL((CASE @TIPO 
 WHEN 0 THEN (SELECT ISNULL(IMPORTE, 0) FROM SALARIO S 
 WHERE CODEMPLEADO = @CODEMPLEADO 
 AND ((@FECHAMOV BETWEEN S.FECHAVIGENCIADESDE AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV)) 
 OR (S.FECHAVIGENCIADESDE BETWEEN @FECHAMOV AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV))) 
 AND (ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV) <= @FECHAMOV 
 OR ISNULL(S.FECHAVIGENCIAHASTA, @FECHAMOV) > @FECHAMOV) 
 AND ((@FECHAMOV BETWEEN S.FECHAVIGENCIADESDE AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV)) 
 OR (S.FECHAVIGENCIADESDE BETWEEN @FECHAMOV AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV))) 
 AND ((ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV) <= @FECHAMOV) 
 OR (@FECHAMOV BETWEEN S.FECHAVIGENCIADESDE AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV))) ) 
 WHEN 1 THEN (SELECT ISNULL(IMPORTE, 0) FROM SALARIO 
 WHERE CODEMPLEADO = @CODEMPLEADO 
 AND TIPOSALARIO = 1 
 AND @FECHAMOV >= FECHAVIGENCIADESDE 
 AND @FECHAMOV <= ISNULL(FECHAVIGENCIAHASTA, @FECHAMOV)) 
 WHEN 2 THEN (SELECT ISNULL(SUM(IMPORTE), 0) FROM SALARIO S 
 WHERE CODEMPLEADO = @CODEMPLEADO 
 AND ((@FECHAMOV BETWEEN S.FECHAVIGENCIADESDE AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV)) 
 OR (S.FECHAVIGENCIADESDE BETWEEN @FECHAMOV AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV))) 
 AND (ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV) <= @FECHAMOV 
 OR ISNULL(S.FECHAVIGENCIAHASTA, @FECHAMOV) > @FECHAMOV) 
 AND ((@FECHAMOV BETWEEN S.FECHAVIGENCIADESDE AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV)) 
 OR (S.FECHAVIGENCIADESDE BETWEEN @FECHAMOV AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV))) 
 AND ((ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV) <= @FECHAMOV) 
 OR (@FECHAMOV BETWEEN S.FECHAVIGENCIADESDE AND ISNULL(S.FECHAVIGENCIAHASTA,@FECHAMOV)))) 
 ELSE 0 
 END), 0)AS IMPORTE"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            dr = cmd.ExecuteReader
            ' A SELECT without FROM produces one row, so HasRows is true on success and the outer
            ' ISNULL turns a missing salary into 0.
            If dr.HasRows Then
                dr.Read()
                Return dr.Item("IMPORTE")
            Else
                Return 0
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Finally runs after the Return above, so the reader is closed before the connection
            ' goes to ser.Cerrar.
            If dr IsNot Nothing Then dr.Close()
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        ' Reached only after a caught exception.
        Return 0
    End Function
    ''' <summary>
    ''' Same type selection and single-row result as RecuperaImporte. Here types 0 and 2 read
    ''' SALARIOADICIONAL: type 0 its TIPOSALARIO 1 row valid on the date, type 2 the sum of its rows
    ''' valid then. Type 1 still reads the basic row from SALARIO.
    ''' </summary>
    Public Function RecuperaImporteAdicional(empleado As Long, movimiento As Long, fecha As String) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " /*DEFINICION DE TIPO 
 0 = MINIMO 
 1 = BASICO 
 2 = TOTAL 
 3 = NINGUNO */ 
 DECLARE @TIPO AS NUMERIC(9), 
 @CODEMPLEADO AS NUMERIC(18), 
 @CODTIPOMOV AS NUMERIC(18), 
 @FECHAMOV AS DATETIME 
 SET @CODEMPLEADO = " & empleado & " 
 SET @CODTIPOMOV = " & movimiento & " 
 SET @FECHAMOV = CAST(@PFECHA AS DATETIME) 
 SET @TIPO = (SELECT CASE 
 WHEN SALARIOMINIMO = 1 THEN  0 
 WHEN SALARIOBASICO = 1 THEN  1 
 WHEN TOTALSALARIO = 1 THEN  2 
 WHEN NINGUNO = 1 THEN 3 
 ELSE 3 END 
 FROM TIPOMOVIMIENTOSUELDO WHERE CODTIPOMOV = @CODTIPOMOV) 
 SELECT ISNULL((CASE @TIPO 
 WHEN 0 THEN (SELECT ISNULL(IMPORTE, 0) FROM SALARIOADICIONAL 
 WHERE CODEMPLEADO = @CODEMPLEADO 
 AND TIPOSALARIO = 1 
 AND @FECHAMOV >= FECHAVIGENCIADESDE 
 AND @FECHAMOV <= ISNULL(FECHAVIGENCIAHASTA, @FECHAMOV)) 
 WHEN 1 THEN (SELECT ISNULL(IMPORTE, 0) FROM SALARIO 
 WHERE CODEMPLEADO = @CODEMPLEADO 
 AND TIPOSALARIO = 1 
 AND @FECHAMOV >= FECHAVIGENCIADESDE 
 AND @FECHAMOV <= ISNULL(FECHAVIGENCIAHASTA, @FECHAMOV)) 
 WHEN 2 THEN (SELECT ISNULL(SUM(IMPORTE), 0) FROM SALARIOADICIONAL 
 WHERE CODEMPLEADO = @CODEMPLEADO 
 AND @FECHAMOV >= FECHAVIGENCIADESDE 
 AND @FECHAMOV <= ISNULL(FECHAVIGENCIAHASTA, @FECHAMOV)) 
 ELSE 0 
 END), 0)AS IMPORTE"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Return dr.Item("IMPORTE")
            Else
                Return 0
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Returns the value of DBO.FNIMPORTESALARIO for the employee from the first day of fecha's
    ''' month to fecha. Hours and days are converted to dot-decimal text, and the decimal count is
    ''' written into the SQL text.
    ''' </summary>
    Public Function RecuperaImporteSueldo(empleado As Long, fecha As String, HorasLaborales As String, DiasLaborales As String, Candecimales As Integer) As Decimal
        ser.Abrir(sqlc)
        Dim fechaini As String = fecha
        ' Assumes fecha in dd/mm/yyyy form, where characters 3 to 9 are month and year, so
        ' "15/03/2024" gives "01/03/2024". A string shorter than 10 characters throws here,
        ' outside the Try.
        fechaini = "01/" + fecha.Substring(3, 7)
        DiasLaborales = DiasLaborales.Replace(".", "")
        DiasLaborales = DiasLaborales.Replace(",", ".")
        HorasLaborales = HorasLaborales.Replace(".", "")
        HorasLaborales = HorasLaborales.Replace(",", ".")
        sql = ""
        ' fecha is passed both as the period end and as the function's last argument.
        sql = " DECLARE @CODEMPLEADO AS NUMERIC(18), 
 @FECHAINICIO AS DATETIME, @FECHAFIN DATETIME,
 @HORASLABORALES NUMERIC(18,5), @DIASLABORALES NUMERIC(18,5), @CANDECIMALES INTEGER 
 SET @CODEMPLEADO = " & empleado & " 
 SET @FECHAINICIO = CAST(@PFECHAINICIO AS DATETIME) 
 SET @FECHAFIN = CAST(@PFECHA AS DATETIME) 
 SET @HORASLABORALES = @PHORASLABORALES 
 SET @DIASLABORALES = @PDIASLABORALES 
 SET @CANDECIMALES = " & Candecimales & " 
 SELECT DBO.FNIMPORTESALARIO(@CODEMPLEADO, @FECHAINICIO, @FECHAFIN, @HORASLABORALES, @DIASLABORALES, @CANDECIMALES, @FECHAFIN) AS IMPORTE "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PFECHAINICIO", fechaini)
            cmd.Parameters.AddWithValue("@PFECHA", fecha)
            cmd.Parameters.AddWithValue("@PHORASLABORALES", HorasLaborales)
            cmd.Parameters.AddWithValue("@PDIASLABORALES", DiasLaborales)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Return dr.Item("IMPORTE")
            Else
                Return 0
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' A failure returns 0, the same value as a missing salary.
            Return 0
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Computes an amount for movement type tipo over the part of fecha's month that falls inside
    ''' the employee's IPS window. The window starts at the month's first day, or at fechaips if
    ''' that lies between the first and fecha. It ends at fecha, or at fechasalida if that is
    ''' earlier.
    ''' </summary>
    Public Function RecuperaImporteIPS(tipo As Long, empleado As Long, fecha As String, fechaips As String, fechasalida As String) As Decimal
        ' "0" stands for no exit date. Setting the exit to fecha makes fecha <= exit hold, so the
        ' window ends at fecha.
        If fechasalida = "0" Then
            fechasalida = fecha
        End If

        ser.Abrir(sqlc)
        sql = ""
        ' Worked case: fecha 20/05, fechaips 10/05 and fechasalida 15/05 give a window from 10/05
        ' to 15/05. Hours 8, days 30 and 0 decimals are fixed, and @FECHAULTIMO keeps fecha even
        ' when the window ends earlier. Type 0 returns the basic salary valid at the window end,
        ' type 1 the function's value over the window when such a basic row exists, type 2 the sum
        ' of salaries valid at the window end, and other types 0.
        sql = " /*DEFINICION DE TIPO  0 = MINIMO  1 = BASICO  2 = TOTAL  3 = NINGUNO */  DECLARE @CODEMPLEADO AS NUMERIC(18), " & _
              " @CODTIPOMOV AS NUMERIC(18),  @CODEMPRESA AS NUMERIC(9), " & _
              " @FECHAINICIO DATETIME,  @FECHAINGRESOIPS DATETIME, " & _
              " @FECHASALIDA DATETIME,  @FECHAMOV AS DATETIME, " & _
              " @HORASLABORALES NUMERIC(18,5),  @DIASLABORALES NUMERIC (18,5), " & _
              " @CANDECIMALES INTEGER,  @FECHAULTIMO DATETIME, " & _
              " @TIPO AS NUMERIC(9)  SET @CODEMPLEADO = " & empleado & "  SET @CODTIPOMOV = " & tipo & "  SET @FECHAINGRESOIPS = CAST(@PFECHAIPS AS DATETIME)  SET @FECHAINICIO = '01/' + CAST(MONTH(@PFECHA) AS VARCHAR(2)) + '/' + CAST(YEAR(@PFECHA) AS VARCHAR (4))  SET @FECHAMOV = CAST(@PFECHA AS DATETIME)  SET @FECHASALIDA = CAST(@PFECHASALIDA AS DATETIME)  IF (@FECHAINGRESOIPS BETWEEN  @FECHAINICIO AND @FECHAMOV) AND @FECHAMOV <= @FECHASALIDA  BEGIN  SET @FECHAINICIO = @FECHAINGRESOIPS  SET @FECHAMOV = @FECHAMOV  End  ELSE IF (@FECHAINGRESOIPS BETWEEN  @FECHAINICIO AND @FECHAMOV) AND @FECHAMOV > @FECHASALIDA  BEGIN  SET @FECHAINICIO = @FECHAINGRESOIPS  SET @FECHAMOV = @FECHASALIDA  End  ELSE IF (@FECHAINGRESOIPS NOT BETWEEN  @FECHAINICIO AND @FECHAMOV) AND @FECHAMOV <= @FECHASALIDA  BEGIN  SET @FECHAINICIO = @FECHAINICIO  SET @FECHAMOV = @FECHAMOV  End  ELSE IF (@FECHAINGRESOIPS NOT BETWEEN  @FECHAINICIO AND @FECHAMOV) AND @FECHAMOV > @FECHASALIDA  BEGIN  SET @FECHAINICIO = @FECHAINICIO  SET @FECHAMOV = @FECHASALIDA  END  SET @HORASLABORALES = 8  SET @DIASLABORALES = 30  SET @CANDECIMALES = 0  " & _
              " SET @FECHAULTIMO = CAST(@PFECHA AS DATETIME)  " & _
              " SET @TIPO = (SELECT CASE  WHEN SALARIOMINIMO = 1 THEN  0  WHEN SALARIOBASICO = 1 THEN  1  WHEN TOTALSALARIO = 1 THEN  2  WHEN NINGUNO = 1 THEN 3  ELSE 3 END  FROM TIPOMOVIMIENTOSUELDO  WHERE CODTIPOMOV = @CODTIPOMOV)  " & _
              " SELECT ISNULL((CASE @TIPO  WHEN 0 THEN (SELECT ISNULL(IMPORTE, 0) FROM SALARIO S  WHERE S.CODEMPLEADO = @CODEMPLEADO  AND TIPOSALARIO = 1  AND @FECHAMOV >= FECHAVIGENCIADESDE  AND @FECHAMOV <= ISNULL(FECHAVIGENCIAHASTA, @FECHAMOV)) " & _
              " WHEN 1 THEN (SELECT ISNULL(DBO.FNIMPORTESALARIO(@CODEMPLEADO, @FECHAINICIO, @FECHAMOV,  @HORASLABORALES, @DIASLABORALES, @CANDECIMALES, @FECHAULTIMO), 0) AS IMPORTE  FROM SALARIO S  WHERE S.CODEMPLEADO = @CODEMPLEADO  AND TIPOSALARIO = 1  AND @FECHAMOV >= FECHAVIGENCIADESDE  AND @FECHAMOV <= ISNULL(FECHAVIGENCIAHASTA, @FECHAMOV)) " & _
              " WHEN 2 THEN (SELECT ISNULL(SUM(IMPORTE), 0) FROM SALARIO S  WHERE S.CODEMPLEADO = @CODEMPLEADO  AND @FECHAMOV >= FECHAVIGENCIADESDE  AND @FECHAMOV <= ISNULL(FECHAVIGENCIAHASTA, @FECHAMOV))  " & _
              " ELSE 0  END), 0)AS IMPORTE "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@PFECHAIPS", " " & fechaips & " ")
            cmd.Parameters.AddWithValue("@PFECHASALIDA", If(fechasalida, ""))
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                Return dr.Item("IMPORTE")
            Else
                Return 0
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return 0
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns a per-child bonus: a percentage of the company's minimum wage, rounded to
    ''' canDecimales and multiplied by the number of qualifying children. It is paid only when the
    ''' employee's salary for the month is below twice that minimum wage; otherwise the query
    ''' returns no row and the method gives 0.
    ''' </summary>
    Public Function RecuperaImporteBonificacion(empleado As Long, movimiento As Long, fecha As String, porcentaje As String, HORASLABORALES As String, DIASLABORALES As String, canDecimales As Integer, codEmpresa As Long) As Decimal

        ser.Abrir(sqlc)
        ' Same comma-decimal conversion as the write methods, e.g. "5,5" percent becomes "5.5".
        porcentaje = porcentaje.Replace(".", "")
        porcentaje = porcentaje.Replace(",", ".")
        HORASLABORALES = HORASLABORALES.Replace(".", "")
        HORASLABORALES = HORASLABORALES.Replace(",", ".")
        DIASLABORALES = DIASLABORALES.Replace(".", "")
        DIASLABORALES = DIASLABORALES.Replace(",", ".")
        ' The month end is picked by month number: day 31 for months 1, 3, 5, 7, 8, 10 and 12, day
        ' 30 for 4, 6, 9 and 11. February gets 29 when the year divides by 4, else 28, so
        ' 10/02/2024 becomes 29/2/2024. That date fixes the minimum wage, the children's ages and
        ' the salary period end.
        sql = ""
        ' A child counts when the year difference to the month end is under 17, or exactly 17 with
        ' a birth month after that month. Born 15/08/2007: counted on 31/05/2024 (17, August after
        ' May), not on 31/08/2024. Example: minimum 2,000,000 at 5% with 0 decimals gives 100,000
        ' per child, so three children give 300,000 when the salary is under 4,000,000.
        sql = " DECLARE @CODEMPLEADO AS NUMERIC(18), " & _
              " @CODEMPRESA AS NUMERIC(18), " & _
              " @FECHAMOV AS DATETIME, " & _
              " @FECHAINICIO AS DATETIME, " & _
              " @FECHAINGRESOIPS AS DATETIME, " & _
              " @FECHAULTIMO AS DATETIME, " & _
              " @PORCENTAJE AS NUMERIC(18, 5), " & _
              " @IMPORTEMINIMO AS NUMERIC(18, 5), " & _
              " @IMPORTEVIGENTE AS NUMERIC(18,5), " & _
              " @CANTIDADHIJOS AS NUMERIC(9), " & _
              " @HORASLABORALES NUMERIC(18,5), " & _
              " @DIASLABORALES NUMERIC(18,5), " & _
              " @CANDECIMALES AS NUMERIC(5) " & _
              " SET @CODEMPLEADO = " & empleado & " " & _
              " SET @CODEMPRESA = " & codEmpresa & " " & _
              " SET @PORCENTAJE = @PPORCENTAJE " & _
              " SET @CANDECIMALES = " & canDecimales & " " & _
              " SET @HORASLABORALES = @PHORASLABORALES " & _
              " SET @DIASLABORALES = @PDIASLABORALES " & _
              " SET @FECHAINICIO = '01/' + CAST(MONTH(@PFECHA) AS VARCHAR(2)) + '/' + CAST(YEAR(@PFECHA) AS VARCHAR (4)) " & _
              " SET @FECHAMOV = CAST(@PFECHA AS DATETIME) " & _
              " IF MONTH(@PFECHA) = 1 OR MONTH(@PFECHA) = 3 OR MONTH(@PFECHA) = 5 " & _
              " OR MONTH(@PFECHA) = 7 OR MONTH(@PFECHA) = 8 OR MONTH(@PFECHA) = 10 " & _
              " OR MONTH(@PFECHA) = 12 " & _
              " BEGIN " & _
              " SET @FECHAMOV = '31/' + CAST(MONTH(@PFECHA) AS VARCHAR(2)) + '/' + CAST(YEAR(@PFECHA) AS VARCHAR (4)) " & _
              " END " & _
              " ELSE IF MONTH(@PFECHA) = 4 OR MONTH(@PFECHA) = 6 " & _
              " OR MONTH(@PFECHA) = 9 OR MONTH(@PFECHA) = 11 " & _
              " BEGIN " & _
              " SET @FECHAMOV = '30/' + CAST(MONTH(@PFECHA) AS VARCHAR(2)) + '/' + CAST(YEAR(@PFECHA) AS VARCHAR (4)) " & _
              " END " & _
              " ELSE IF YEAR(@FECHAMOV)% 4 = 0  " & _
              " BEGIN " & _
              " SET @FECHAMOV = '29/' + CAST(MONTH(@PFECHA) AS VARCHAR(2)) + '/' + CAST(YEAR(@PFECHA) AS VARCHAR (4)) " & _
              " END " & _
              " ELSE " & _
              " BEGIN " & _
              " SET @FECHAMOV = '28/' + CAST(MONTH(@PFECHA) AS VARCHAR(2)) + '/' + CAST(YEAR(@PFECHA) AS VARCHAR (4)) " & _
              " END " & _
              " SET @FECHAULTIMO = @FECHAMOV " & _
              " SET @IMPORTEMINIMO = ISNULL((SELECT IMPORTE AS IMPORTE " & _
              " FROM SALARIOSMINIMOS S " & _
              " WHERE CODEMPRESA = @CODEMPRESA " & _
              " AND @FECHAMOV >= FECHADESDE " & _
              " AND @FECHAMOV <= ISNULL(FECHAHASTA, @FECHAMOV)), 0) " & _
              " SET @CANTIDADHIJOS = ISNULL((SELECT COUNT(*) FROM HIJOS " & _
              " WHERE CODEMPLEADO = @CODEMPLEADO " & _
              " AND ((DATEDIFF(YEAR, FECHANACIMIENTO, @FECHAMOV) < 17) " & _
              " OR " & _
              " (DATEDIFF(YEAR, FECHANACIMIENTO, @FECHAMOV) = 17 " & _
              " AND MONTH(FECHANACIMIENTO) > MONTH(@FECHAMOV)))), 0) " & _
              " /* SE COMPARA EL SALARIO QUE PERCIBE EL EMPLEADO CON EL SALARIO MINIMO " & _
              " LEGAL QUE NO SUPERE EL 200% O SEA QUE NO SEA MAYOR A 2 SALARIO MINIMO LEGAL */ " & _
              " SET @IMPORTEVIGENTE = dbo.fnImporteSalario(@CODEMPLEADO,@FECHAINICIO,@FECHAMOV, " & _
              " @HORASLABORALES,@DIASLABORALES,@CANDECIMALES,@FECHAULTIMO) " & _
              " SELECT @IMPORTEMINIMO AS IMPORTEMINIMO, @IMPORTEVIGENTE AS SALARIO, @CANTIDADHIJOS AS CANTIDADHIJOS, " & _
              " (ROUND((@IMPORTEMINIMO * @PORCENTAJE / 100), @CANDECIMALES) * @CANTIDADHIJOS) AS IMPORTE " & _
              " WHERE @IMPORTEVIGENTE < (@IMPORTEMINIMO * 2) "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@PPORCENTAJE", porcentaje)
            cmd.Parameters.AddWithValue("@PHORASLABORALES", HORASLABORALES)
            cmd.Parameters.AddWithValue("@PDIASLABORALES", DIASLABORALES)
            dr = cmd.ExecuteReader
            ' The WHERE on the final SELECT leaves no row when the salary reaches twice the
            ' minimum, which lands in the Else branch and returns 0.
            If dr.HasRows Then
                dr.Read()
                Return dr.Item("IMPORTE")
            Else
                Return 0
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Returns hours, not money: the highest horaslaborales among the employee's horario rows valid
    ''' on fecha (an open end counts as fecha), or 0 when none.
    ''' </summary>
    Public Function RecuperaImportejornal(empleado As Long, fecha As String) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " DECLARE @CODEMPLEADO AS INTEGER " & _
              " DECLARE @FECHA AS DATETIME " & _
              " DECLARE @MONTO AS DECIMAL " & _
              " SET @CODEMPLEADO = " & empleado & " " & _
              " SET @FECHA = @PFECHA " & _
              " select ISNULL(max(horaslaborales),0) AS HORAS from horario where codempleado = @codempleado " & _
              " and @fecha between fechadesde and isnull(fechahasta, @fecha) "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PFECHA", If(fecha, ""))
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Return dr.Item("HORAS")
            Else
                Return 0
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Lists the withholdings tied to movement CodMovi through CODMOVIRETEN, joined to
    ''' PAGORETENCION for their number; amounts default to 0. Refills the shared dtDetalle.
    ''' </summary>
    Function DsRecorrerDetalleRetencion(ByVal CodEmpresa As Long, ByVal CodMovi As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT C.CODEMPLEADO AS CODEMPLEADO, " & _
              " ISNULL(C.CODRETEN,0) AS CODRETEN, C.GENERADO, ISNULL(C.IMPORTERETENCION,0) AS IMPORTE, ISNULL(RTRIM(CC.NUMRETEN),'') AS NUMERO " & _
              " FROM COMPRASRRHH C " & _
              " INNER JOIN PAGORETENCION CC ON C.CODRETEN = CC.CODRETEN " & _
              " INNER JOIN EMPLEADO E ON  C.CODEMPLEADO = E.CODEMPLEADO " & _
              " WHERE C.CODEMPRESA = " & CodEmpresa & " AND C.CODMOVIRETEN = " & CodMovi & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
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
    ''' Returns the price line of a room product for one price list: list, IVA, 'product - list'
    ''' description, room state name, and sale price times the IVA coefficient rounded to whole
    ''' units, e.g. 100000 × 1.1 = 110000. Every column is an aggregate without GROUP BY, so a
    ''' successful query yields exactly one row, all NULL when no product with PRODUCTOHABITACION 1
    ''' matches.
    ''' </summary>
    Function DtDetalleProductoLista(ByVal Codproducto As Long, ByVal Codlista As Long, ByVal Codempresa As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT MAX(TL.CODLISTA) CODLISTA, MAX(TL.NUMLISTA) NUMLISTA, MAX(I.CODIVA) CODIVA, " & _
              " MAX(ISNULL(RTRIM(P.DESPRODUCTO),'') +' - '+ ISNULL(RTRIM(TL.DESLISTA), '')) AS DESCRIPCION, " & _
              "MAX(I.NUMIVA) IVA, " & _
              " MAX(CAST(ROUND((PR.PRECIOVENTA * I.COHEFICIENTE), 0) AS NUMERIC)) AS PRECIO, " & _
              "MAX(ISNULL(EH.DESESTADOHABITACION, '')) AS ESTADO " & _
              " FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO" & _
              " INNER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA" & _
              " INNER JOIN IVA I ON I.CODIVA = P.CODIVA" & _
              " INNER JOIN ESTADOHABITACION EH ON EH.CODESTADOHABITACION = P.CODESTADOHABITACION " & _
              " WHERE(ISNULL(PRODUCTOHABITACION, 0) = 1 And P.CODPRODUCTO = " & Codproducto & " And P.CODEMPRESA = " & Codempresa & " And TL.CODLISTA = " & Codlista & ") "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
End Class
