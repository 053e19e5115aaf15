' Keeps one authorization row per terminal in the AUTORIZACION table, keyed by IP, company and
' branch, and moves it through a request, approve and reset cycle. The Solicitud methods insert
' the row on a terminal's first request or update it afterwards, raising SOLICITA flags and
' clearing the matching AUTORIZA flags. Autorizar and Autorizar_antes raise the AUTORIZA flags and
' record the approving user and time, and Limpiar returns the row to its idle values. The
' DsRecorrerDescripcion methods read that row joined with branch, client, user and PC data. The
' other methods read a client's lowest-numbered sale with an outstanding installment balance, set
' a purchase order's state and read the approved discount total. The methods reassign shared
' class-level fields such as sql, cnn, dr, da and ds on each call, so calls on one instance have
' to run one at a time.
Imports BD
Imports System.Data.SqlClient
Imports Funcion

''' <summary>
''' Apart from recorrerFactura, each public method gets its connection from ser.Abrir and hands it
''' to ser.Cerrar in a Finally block, so the connection is released on returns and exceptions alike.
''' </summary>
Public Class Autorizacion

    ''' <summary>
    ''' Statement text shared by every method; each method sets it afresh before building its own
    ''' SQL, so nothing from one call is reused by the next.
    ''' </summary>
    Dim sql As String

    Dim cmd As SqlCommand
    'Declaramos las variables a utilizar
    Dim dr As SqlDataReader
    Dim dr1 As SqlDataReader
    Dim dr2 As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim cnn2 As SqlConnection
    ''' <summary>
    ''' ser supplies connections through Abrir and closes them through Cerrar; recorrerFactura and
    ''' MaximoDescuento replace it with a fresh BD.ABD before opening.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim ser2 As New BD.ABD

    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim dsdetalle As DataSet
    Dim myTrans As SqlTransaction
    Dim strFecha As String

    ''' <summary>
    ''' Culture used to parse the current time in Autorizar, Autorizar_antes and Limpiar; the True
    ''' argument lets user overrides of that culture's settings apply.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    ''' <summary>
    ''' b and strFecha hold the timestamp computed at the start of Autorizar, Autorizar_antes and
    ''' Limpiar; the last caller's value stays here between calls.
    ''' </summary>
    Dim b As Date
    Dim datacabecera As New DataTable
    Dim datadetalle As New DataTable

    ''' <summary>
    ''' Registers a terminal's request for approval. The first call for an IP, company and branch
    ''' inserts the row, and later calls update it, copying the client, the invoicing user and the
    ''' invoice total. It raises the requested SOLICITA flags and resets the matching AUTORIZA flags
    ''' to 0, so an earlier approval is not carried into the new request. Returns True after the
    ''' commit, or False after showing the error in a message box.
    ''' </summary>
    Public Function Solicitud(ByVal codigo_ip As Long, _
                            ByVal codigo_empresa As Long, _
                            ByVal codigo_sucursal As Long, _
                            ByVal codigo_cliente As Long, _
                            ByVal codigo_usuario As Long, _
                            ByVal total_factura As String, _
                            ByVal autorizavencimiento As Boolean, _
                            ByVal autorizalimite As Boolean, _
                            ByVal autorizadescuento As Boolean) As Boolean

        cnn = New SqlConnection
        ' The connection actually used is the one Abrir returns; the command and transaction below
        ' are bound to it.
        cnn = ser.Abrir()

        Dim i, j, h As Integer
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' The transaction is named so the rollback below can address it by the same "Autoriza"
        ' name; it covers both the existence check and the write that follows.
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Autoriza")
        cmd.Connection = cnn
        ' SqlClient refuses to run a command on a connection with a pending local transaction
        ' unless the command is enlisted in it, so Transaction must be set before any Execute
        ' call.
        cmd.Transaction = Tr

        Try
            sql = ""

            '==================================
            '- verificamos si el cajero ya existe
            '==================================

            sql = "SELECT ISNULL(IP,0) AS EXISTE FROM AUTORIZACION " & _
                    "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim existe As Integer = 0

            Try
                ' A missing row and a row with IP 0 both count as absent. Example: for IP 12 with
                ' a row, EXISTE reads 12 and existe becomes 1. With no row, Read returns False and
                ' Item throws; the empty Catch swallows that, existe keeps 0, and the INSERT path
                ' follows.
                dr.Read()
                If dr.Item("existe") = 0 Then
                    existe = 0
                Else
                    existe = 1

                End If

            Catch
            Finally
                ' The reader has to be closed before the same command runs its INSERT or UPDATE on
                ' this connection, which rejects a second command while a reader is open.
                dr.Close()
            End Try

            ' A first request from a terminal creates its row. Each SOLICITA column takes its
            ' flag, and every AUTORIZA column starts at 0.
            If existe = 0 Then
                sql = ""
                ' Besides the flags, DESCUENTO and TOTALDESCUENTO start at 0, and the invoice
                ' total travels as the @total parameter rather than inside the text.
                sql = "INSERT INTO AUTORIZACION(IP, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
                      " USUFAC, TOTALFACTURA, AUTORIZAVENCIMIENTO, AUTORIZALIMITE, SOLICITAVENCIMIENTO, " & _
                      "SOLICITALIMITE, AUTORIZADESCUENTO, SOLICITADESCUENTO, DESCUENTO, TOTALDESCUENTO) " & _
                      "VALUES (" & codigo_ip & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & _
                      codigo_usuario & ", @total, 0, 0, " & If(autorizavencimiento, 1, 0) & ", " & If(autorizalimite, 1, 0) & ", 0, " & If(autorizadescuento, 1, 0) & ", 0, 0)"
                ' total_factura is parsed with the invariant culture, so it must use a point as
                ' decimal separator, e.g. "1250.75"; text that fails to parse throws, and the
                ' Catch below rolls back and returns False.
                cmd.Parameters.AddWithValue("@total", Decimal.Parse(total_factura, System.Globalization.CultureInfo.InvariantCulture))

            Else

                ' @total is added once, before any UPDATE is queued, because every UPDATE below
                ' references it. When all three flags are False, sql still holds the existence
                ' SELECT, which the ExecuteNonQuery below runs without effect, and the method
                ' returns True without changing the row.
                If autorizavencimiento = True Or autorizalimite = True Or autorizadescuento = True Then
                    cmd.Parameters.AddWithValue("@total", Decimal.Parse(total_factura, System.Globalization.CultureInfo.InvariantCulture))
                End If

                ' Each flag appends its UPDATE to sql, so when several are True every one of
                ' them runs in the same batch.
                If autorizavencimiento = True Then
                    ' The SOLICITAVENCIMIENTO update always starts the batch, discarding the
                    ' SELECT text left in sql.
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, AUTORIZAVENCIMIENTO = 0, SOLICITAVENCIMIENTO = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

                If autorizalimite = True Then
                    ' Clears sql only when no earlier update was queued, so the leftover SELECT is
                    ' dropped but a queued SOLICITAVENCIMIENTO update is kept. Example:
                    ' vencimiento and limite both True give two UPDATE statements, separated by
                    ' the trailing space of the first WHERE clause.
                    If autorizavencimiento = False Then sql = ""
                    sql = sql & "UPDATE AUTORIZACION SET CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, AUTORIZALIMITE = 0, SOLICITALIMITE = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

                If autorizadescuento = True Then
                    ' Same rule for the third update: sql is cleared only when neither earlier
                    ' flag queued anything. With only autorizadescuento True the batch holds just
                    ' this UPDATE, which also zeroes DESCUENTO.
                    If autorizavencimiento = False And autorizalimite = False Then sql = ""
                    sql = sql & "UPDATE AUTORIZACION SET CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, DESCUENTO = 0, " & _
                          "autorizadescuento = 0, SOLICITAdescuento = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

7:
            End If

            cmd.CommandText = sql
            ' One ExecuteNonQuery sends the whole batch, so the INSERT or every queued UPDATE is
            ' committed together or not at all.
            cmd.ExecuteNonQuery()
            Tr.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolling back by the name given to BeginTransaction undoes the whole transaction.
                Tr.Rollback("Autoriza")
            Catch ex2 As SqlException
                ' After a transaction has completed, Tr.Connection is Nothing; only while it still
                ' has a connection is the rollback failure shown instead of the original error.
                If Tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            ' Reached when the rollback succeeded: the original error reaches the user, and the
            ' caller only sees False.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs after each Return above as well, so the connection is closed on success and on
            ' failure.
            ser.Cerrar(cnn)
        End Try

    End Function


    ''' <summary>
    ''' Same request cycle as Solicitud, but it also stores the payment condition code in
    ''' CODCONDICION on the insert and on each update. Unlike Solicitud, every flag branch below
    ''' resets sql, so when several flags are True only the last queued UPDATE runs.
    ''' </summary>
    Public Function Solicitud_Condicion(ByVal codigo_ip As Long, _
                                    ByVal codigo_empresa As Long, _
                                    ByVal codigo_sucursal As Long, _
                                    ByVal codCondicionPago As Long, _
                                    ByVal codigo_cliente As Long, _
                                    ByVal codigo_usuario As Long, _
                                    ByVal total_factura As String, _
                                    ByVal autorizavencimiento As Boolean, _
                                    ByVal autorizalimite As Boolean, _
                                    ByVal autorizadescuento As Boolean) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim i, j, h As Integer
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Autoriza")
        cmd.Connection = cnn
        cmd.Transaction = Tr

        Try
            sql = ""

            '==================================
            '- verificamos si el cajero ya existe
            '==================================

            sql = "SELECT ISNULL(IP,0) AS EXISTE FROM AUTORIZACION " & _
                    "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim existe As Integer = 0

            Try
                dr.Read()
                If dr.Item("existe") = 0 Then
                    existe = 0
                Else
                    existe = 1

                End If

            Catch
            Finally
                dr.Close()
            End Try

            ' On a first request each SOLICITA column takes its flag, and CODCONDICION leads the
            ' column list.
            If existe = 0 Then
                sql = ""
                sql = "INSERT INTO AUTORIZACION(CODCONDICION,IP, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
                      " USUFAC, TOTALFACTURA, AUTORIZAVENCIMIENTO, AUTORIZALIMITE, SOLICITAVENCIMIENTO, " & _
                      "SOLICITALIMITE, AUTORIZADESCUENTO, SOLICITADESCUENTO, DESCUENTO, TOTALDESCUENTO) " & _
                      "VALUES (" & codCondicionPago & "," & codigo_ip & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & _
                      codigo_usuario & ", @total, 0, 0, " & If(autorizavencimiento, 1, 0) & ", " & If(autorizalimite, 1, 0) & ", 0, " & If(autorizadescuento, 1, 0) & ", 0, 0)"
                cmd.Parameters.AddWithValue("@total", Decimal.Parse(total_factura, System.Globalization.CultureInfo.InvariantCulture))

            Else

                ' @total is needed by whichever UPDATE ends up in sql; with all flags False the
                ' existence SELECT stays in sql and runs without effect.
                If autorizavencimiento = True Or autorizalimite = True Or autorizadescuento = True Then
                    cmd.Parameters.AddWithValue("@total", Decimal.Parse(total_factura, System.Globalization.CultureInfo.InvariantCulture))
                End If

                If autorizavencimiento = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET CODCONDICION = " & codCondicionPago & ", CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, AUTORIZAVENCIMIENTO = 0, SOLICITAVENCIMIENTO = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

                ' Replaces rather than appends: with autorizavencimiento and autorizalimite both
                ' True only this UPDATE runs, so SOLICITAVENCIMIENTO on an existing row is left as
                ' it was.
                If autorizalimite = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET CODCONDICION = " & codCondicionPago & ",CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, AUTORIZALIMITE = 0, SOLICITALIMITE = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

                ' Replaces whatever was queued, so autorizadescuento takes precedence over the
                ' other two flags; this statement also zeroes DESCUENTO.
                If autorizadescuento = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET CODCONDICION = " & codCondicionPago & ",CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, DESCUENTO = 0, " & _
                          "autorizadescuento = 0, SOLICITAdescuento = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

7:
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Tr.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rollback uses the same "Autoriza" name given to BeginTransaction above.
                Tr.Rollback("Autoriza")
            Catch ex2 As SqlException
                If Tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Variant of Solicitud_Condicion that also records the requested discount amount. descuento
    ''' goes into DESCUENTO on the insert and on the discount update, written as a numeric literal
    ''' in the SQL text. As in Solicitud_Condicion, only the last queued UPDATE runs.
    ''' </summary>
    Public Function Solicitud_NUEVA_Condicion(ByVal codigo_ip As Long, _
                                    ByVal codigo_empresa As Long, _
                                    ByVal codigo_sucursal As Long, _
                                    ByVal codCondicionPago As Long, _
                                    ByVal codigo_cliente As Long, _
                                    ByVal codigo_usuario As Long, _
                                    ByVal total_factura As String, _
                                    ByVal descuento As Decimal, _
                                    ByVal autorizavencimiento As Boolean, _
                                    ByVal autorizalimite As Boolean, _
                                    ByVal autorizadescuento As Boolean) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim i, j, h As Integer
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' Named "AutorizaNueva"; the rollback below uses the same name.
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "AutorizaNueva")
        cmd.Connection = cnn
        cmd.Transaction = Tr
        Dim descuentonuevo As String

        Try
            ' descuento becomes text through VB's conversion in the current culture; then points
            ' are removed and commas turned into points, so SQL Server reads it as a number.
            ' Example: under a culture with a comma as decimal separator, 1234.5 becomes "1234,5"
            ' and then "1234.5".
            descuentonuevo = descuento
            descuentonuevo = descuentonuevo.Replace(".", "")
            descuentonuevo = descuentonuevo.Replace(",", ".")

            sql = ""

            '==================================
            '- verificamos si el cajero ya existe
            '==================================

            sql = "SELECT ISNULL(IP,0) AS EXISTE FROM AUTORIZACION " & _
                    "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim existe As Integer = 0

            Try
                dr.Read()
                If dr.Item("existe") = 0 Then
                    existe = 0
                Else
                    existe = 1

                End If

            Catch
            Finally
                dr.Close()
            End Try

            If existe = 0 Then
                sql = ""
                ' Same insert as in Solicitud_Condicion, except that DESCUENTO receives
                ' descuentonuevo instead of 0.
                sql = "INSERT INTO AUTORIZACION(CODCONDICION ,IP, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
                      " USUFAC, TOTALFACTURA, AUTORIZAVENCIMIENTO, AUTORIZALIMITE, SOLICITAVENCIMIENTO, " & _
                      "SOLICITALIMITE, AUTORIZADESCUENTO, SOLICITADESCUENTO, DESCUENTO, TOTALDESCUENTO ) " & _
                      "VALUES (" & codCondicionPago & "," & codigo_ip & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & _
                      codigo_usuario & ", @total, 0, 0, " & If(autorizavencimiento, 1, 0) & ", " & If(autorizalimite, 1, 0) & ", 0, " & If(autorizadescuento, 1, 0) & "," & descuentonuevo & ", 0)"
                cmd.Parameters.AddWithValue("@total", Decimal.Parse(total_factura, System.Globalization.CultureInfo.InvariantCulture))

            Else

                If autorizavencimiento = True Or autorizalimite = True Or autorizadescuento = True Then
                    cmd.Parameters.AddWithValue("@total", Decimal.Parse(total_factura, System.Globalization.CultureInfo.InvariantCulture))
                End If

                If autorizavencimiento = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET CODCONDICION = " & codCondicionPago & ", CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, AUTORIZAVENCIMIENTO = 0, SOLICITAVENCIMIENTO = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

                If autorizalimite = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET  CODCONDICION = " & codCondicionPago & ", CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, AUTORIZALIMITE = 0, SOLICITALIMITE = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

                ' This discount update stores descuentonuevo in DESCUENTO instead of zeroing it,
                ' and because it comes last it replaces any update queued above.
                If autorizadescuento = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET  CODCONDICION = " & codCondicionPago & ", CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, DESCUENTO = " & descuentonuevo & ", " & _
                          "autorizadescuento = 0, SOLICITAdescuento = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

7:
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Tr.Commit()
            Return True
        Catch ex As Exception
            Try
                Tr.Rollback("AutorizaNueva")
            Catch ex2 As SqlException
                If Tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Same as Solicitud_NUEVA_Condicion without CODCONDICION: the insert and the updates leave the
    ''' payment condition column untouched. descuento reaches DESCUENTO through the same text
    ''' conversion, and only the last queued UPDATE runs.
    ''' </summary>
    Public Function Solicitud_NUEVA(ByVal codigo_ip As Long, _
                                    ByVal codigo_empresa As Long, _
                                    ByVal codigo_sucursal As Long, _
                                    ByVal codigo_cliente As Long, _
                                    ByVal codigo_usuario As Long, _
                                    ByVal total_factura As String, _
                                    ByVal descuento As Decimal, _
                                    ByVal autorizavencimiento As Boolean, _
                                    ByVal autorizalimite As Boolean, _
                                    ByVal autorizadescuento As Boolean) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim i, j, h As Integer
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "AutorizaNueva")
        cmd.Connection = cnn
        cmd.Transaction = Tr
        Dim descuentonuevo As String

        Try
            ' Same conversion as in Solicitud_NUEVA_Condicion: the SQL literal depends on the
            ' current culture writing the decimal separator as a comma.
            descuentonuevo = descuento
            descuentonuevo = descuentonuevo.Replace(".", "")
            descuentonuevo = descuentonuevo.Replace(",", ".")

            sql = ""

            '==================================
            '- verificamos si el cajero ya existe
            '==================================

            sql = "SELECT ISNULL(IP,0) AS EXISTE FROM AUTORIZACION " & _
                    "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim existe As Integer = 0

            Try
                dr.Read()
                If dr.Item("existe") = 0 Then
                    existe = 0
                Else
                    existe = 1

                End If

            Catch
            Finally
                dr.Close()
            End Try

            If existe = 0 Then
                sql = ""
                ' DESCUENTO is filled from descuentonuevo at creation; the other columns match
                ' Solicitud's insert.
                sql = "INSERT INTO AUTORIZACION(IP, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
                      " USUFAC, TOTALFACTURA, AUTORIZAVENCIMIENTO, AUTORIZALIMITE, SOLICITAVENCIMIENTO, " & _
                      "SOLICITALIMITE, AUTORIZADESCUENTO, SOLICITADESCUENTO, DESCUENTO, TOTALDESCUENTO) " & _
                      "VALUES (" & codigo_ip & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & _
                      codigo_usuario & ", @total, 0, 0, " & If(autorizavencimiento, 1, 0) & ", " & If(autorizalimite, 1, 0) & ", 0, " & If(autorizadescuento, 1, 0) & "," & descuentonuevo & ", 0)"
                cmd.Parameters.AddWithValue("@total", Decimal.Parse(total_factura, System.Globalization.CultureInfo.InvariantCulture))

            Else

                If autorizavencimiento = True Or autorizalimite = True Or autorizadescuento = True Then
                    cmd.Parameters.AddWithValue("@total", Decimal.Parse(total_factura, System.Globalization.CultureInfo.InvariantCulture))
                End If

                If autorizavencimiento = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, AUTORIZAVENCIMIENTO = 0, SOLICITAVENCIMIENTO = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

                ' Each branch clears sql, so with several flags True only the last UPDATE in this
                ' order runs: vencimiento, then limite, then descuento.
                If autorizalimite = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, AUTORIZALIMITE = 0, SOLICITALIMITE = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

                If autorizadescuento = True Then
                    sql = ""
                    sql = "UPDATE AUTORIZACION SET CODCLIENTE = " & codigo_cliente & ", " & _
                          "USUFAC = " & codigo_usuario & ", TOTALFACTURA = @total, DESCUENTO = " & descuentonuevo & ", " & _
                          "autorizadescuento = 0, SOLICITAdescuento = 1 " & _
                          "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                End If

7:
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Tr.Commit()
            Return True
        Catch ex As Exception
            Try
                Tr.Rollback("AutorizaNueva")
            Catch ex2 As SqlException
                If Tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Asks the database function dbo.fnVerificarVentaVentaDetalle about one sale and returns True
    ''' only when it yields exactly 1. A NULL result becomes 0 through ISNULL, so 0, NULL or any
    ''' other value gives False.
    ''' </summary>
    Public Function VerificarVentaVentaDetalle(ByVal codigoventa As Long) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "VerificarVenta")
        cmd.Connection = cnn
        cmd.Transaction = Tr

        Try

            sql = ""
            ' DECLARE, SET and SELECT run as one batch that returns a single row with column
            ' EXISTE, so Read finds that row.
            sql = "DECLARE @EXISTE INTEGER " & _
                  "SET @EXISTE = ISNULL(dbo.fnVerificarVentaVentaDetalle(" & codigoventa & "),0) " & _
                  "SELECT @EXISTE AS EXISTE "
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            Try
                dr.Read()

                ' The Return leaves the method from inside the reader block. The inner Finally
                ' closes the reader and the outer Finally closes the connection before the value
                ' reaches the caller.
                If dr.Item("EXISTE") = 1 Then
                    Return True

                Else
                    Return False
                End If
            Catch
            Finally
                dr.Close()
            End Try

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Tr.Commit()

        Catch ex As Exception
            Try
                ' Query errors reach here: the transaction named "VerificarVenta" is rolled back,
                ' and False is returned after the message box.
                Tr.Rollback("VerificarVenta")
            Catch ex2 As SqlException
                If Tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Approver side of the cycle: marks the requested approvals as granted on the terminal's row.
    ''' USUAUT is stamped with codigo_usuario, or USUDESCUENTO for the discount, and FECAUT with the
    ''' current time. The discount update also stores the approved discount total. The row must
    ''' already exist from a Solicitud call; otherwise the UPDATEs match nothing and the method
    ''' still returns True.
    ''' </summary>
    Public Function Autorizar_antes(ByVal codigo_ip As Long, _
                        ByVal codigo_empresa As Long, _
                        ByVal codigo_sucursal As Long, _
                        ByVal codigo_usuario As Long, _
                        ByVal autorizavencimiento As Boolean, _
                        ByVal autorizalimite As Boolean, _
                        ByVal autorizadescuento As Boolean, _
                        ByVal descuento As String, _
                        ByVal totaldescuento As String) As Boolean

        ' Now passes through text and is parsed with formato. strFecha is b turned back into text
        ' by VB's conversion, and that text is placed inside quotes as the FECAUT value, so its
        ' format comes from the current culture.
        b = Date.Parse(Now, formato)
        strFecha = b

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim i, j, h As Integer
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Autoriza")
        cmd.Connection = cnn
        cmd.Transaction = Tr

        Try

            sql = ""
            ' The first three Ifs cover mutually exclusive combinations of autorizavencimiento and
            ' autorizalimite, so at most one of them sets sql; both True gives one statement that
            ' sets both AUTORIZA columns.
            If autorizavencimiento = True And autorizalimite = True Then
                sql = ""
                sql = "UPDATE AUTORIZACION SET USUAUT = " & codigo_usuario & ", FECAUT = '" & strFecha & "', AUTORIZAVENCIMIENTO = 1, AUTORIZALIMITE = 1 " & _
                        "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf

            End If

            If autorizavencimiento = True And autorizalimite = False Then
                sql = ""
                sql = "UPDATE AUTORIZACION SET USUAUT = " & codigo_usuario & ", FECAUT = '" & strFecha & "', AUTORIZAVENCIMIENTO = 1 " & _
                        "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf
            End If

            If autorizavencimiento = False And autorizalimite = True Then
                sql = ""
                sql = "UPDATE AUTORIZACION SET USUAUT = " & codigo_usuario & ", FECAUT = '" & strFecha & "', AUTORIZALIMITE = 1 " & _
                        "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf
            End If

            ' Appended to whatever the first three Ifs produced, so a discount approval travels in
            ' the same batch as the other approvals. With all three flags False, sql stays empty
            ' and ExecuteNonQuery throws, which leads to the rollback and False.
            If autorizadescuento = True Then
                sql = sql & " UPDATE AUTORIZACION SET USUDESCUENTO = " & codigo_usuario & ", FECAUT = '" & strFecha & "', AUTORIZADESCUENTO = 1, " & _
                            "TOTALDESCUENTO = @totaldescuento " & _
                            "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                ' totaldescuento is parsed with the invariant culture, so it must use a point as
                ' decimal separator, e.g. "5000.00".
                cmd.Parameters.AddWithValue("@totaldescuento", Decimal.Parse(totaldescuento, System.Globalization.CultureInfo.InvariantCulture))
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Tr.Commit()

            Return True
        Catch ex As Exception
            Try
                Tr.Rollback("Autoriza")
            Catch ex2 As SqlException
                If Tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Same statements as Autorizar_antes, without the extra descuento argument. It sets USUAUT,
    ''' FECAUT and the AUTORIZA flags that were asked for. With autorizadescuento it also records
    ''' USUDESCUENTO and stores the approved discount total in TOTALDESCUENTO.
    ''' </summary>
    Public Function Autorizar(ByVal codigo_ip As Long, _
                            ByVal codigo_empresa As Long, _
                            ByVal codigo_sucursal As Long, _
                            ByVal codigo_usuario As Long, _
                            ByVal autorizavencimiento As Boolean, _
                            ByVal autorizalimite As Boolean, _
                            ByVal autorizadescuento As Boolean, _
                            ByVal totaldescuento As String) As Boolean

        ' The FECAUT text is built as in Autorizar_antes; one value is shared by every statement
        ' in the batch.
        b = Date.Parse(Now, formato)
        strFecha = b

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim i, j, h As Integer
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Autoriza")
        cmd.Connection = cnn
        cmd.Transaction = Tr

        Try

            sql = ""
            ' At most one of these three Ifs applies; when both flags are False nothing is queued
            ' here.
            If autorizavencimiento = True And autorizalimite = True Then
                sql = ""
                sql = "UPDATE AUTORIZACION SET USUAUT = " & codigo_usuario & ", FECAUT = '" & strFecha & "', AUTORIZAVENCIMIENTO = 1, AUTORIZALIMITE = 1 " & _
                        "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf

            End If

            If autorizavencimiento = True And autorizalimite = False Then
                sql = ""
                sql = "UPDATE AUTORIZACION SET USUAUT = " & codigo_usuario & ", FECAUT = '" & strFecha & "', AUTORIZAVENCIMIENTO = 1 " & _
                        "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf

            End If

            If autorizavencimiento = False And autorizalimite = True Then
                sql = ""
                sql = "UPDATE AUTORIZACION SET USUAUT = " & codigo_usuario & ", FECAUT = '" & strFecha & "', AUTORIZALIMITE = 1 " & _
                        "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf

            End If

            ' Appended after any approval statement above; @totaldescuento is bound only here, so
            ' the parameter exists only when the text references it.
            If autorizadescuento = True Then
                sql = sql & " UPDATE AUTORIZACION SET USUDESCUENTO = " & codigo_usuario & ", FECAUT = '" & strFecha & "', AUTORIZADESCUENTO = 1, " & _
                            "TOTALDESCUENTO = @totaldescuento " & _
                            "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "
                cmd.Parameters.AddWithValue("@totaldescuento", Decimal.Parse(totaldescuento, System.Globalization.CultureInfo.InvariantCulture))
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The commit covers both the flag update and the discount update.
            Tr.Commit()

            Return True
        Catch ex As Exception
            Try
                Tr.Rollback("Autoriza")
            Catch ex2 As SqlException
                If Tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the terminal's row to idle: it clears the client and the users and sets every
    ''' SOLICITA and AUTORIZA flag and the amounts to 0. The row itself, CODCONDICION and FECAUT are
    ''' kept, so the next Solicitud call for this terminal takes the UPDATE path.
    ''' </summary>
    Public Function Limpiar(ByVal codigo_ip As Long, _
                ByVal codigo_empresa As Long, _
                ByVal codigo_sucursal As Long, _
                ByVal codigo_usuario As Long) As Boolean

        b = Date.Parse(Now, formato)
        strFecha = b

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim i, j, h As Integer
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Autoriza")
        cmd.Connection = cnn
        cmd.Transaction = Tr

        Try

            sql = ""
            ' Setting CODCLIENTE and USUFAC to NULL also hides the row from DsRecorrerDescripcion
            ' and DsRecorrerDescripcion_nuevo, whose inner joins need both values.
            sql = "UPDATE AUTORIZACION SET CODCLIENTE = NULL, USUFAC = NULL, TOTALFACTURA = 0, AUTORIZAVENCIMIENTO = 0, SOLICITAVENCIMIENTO = 0, AUTORIZALIMITE = 0, " & _
                  " USUDESCUENTO = NULL, USUAUT = NULL, SOLICITALIMITE = 0, AUTORIZADESCUENTO = 0, SOLICITADESCUENTO = 0, DESCUENTO = 0, TOTALDESCUENTO = 0 " & _
                   "WHERE IP = " & codigo_ip & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Tr.Commit()

            Return True
        Catch ex As Exception
            Try
                Tr.Rollback("Autoriza")
            Catch ex2 As SqlException
                If Tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function
    ''' <summary>
    ''' Reads the request row for one terminal and company into a new DataSet, together with branch,
    ''' client, invoicing user and PC details. The joins are inner, so a row without a client or
    ''' invoicing user (as Limpiar leaves it) or without a matching PC entry yields an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal Codigo_De_Pc As String, ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(A.IP) as IP, RTRIM(P.NOMBRE) as NOMBREPC, isnull(A.CODCLIENTE,0) AS CODCLIENTE, " & _
                "RTRIM(C.APELLIDO)+', '+RTRIM(C.NOMBRE) AS CLIENTE, C.LIMCREDITO," & _
                " isnull(A.CODSUCURSAL,0) as codsucursal, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, A.TOTALFACTURA, C.OBSERVACION, " & _
                "ISNULL(A.SOLICITAVENCIMIENTO,'') AS SOLICITAVENCIMIENTO, " & _
                "ISNULL(A.SOLICITALIMITE,'') AS SOLICITALIMITE, " & _
                "ISNULL(A.SOLICITADESCUENTO,'') AS SOLICITADESCUENTO, " & _
                "ISNULL(A.TOTALDESCUENTO,0) AS TOTALDESCUENTO, isnull(A.USUFAC,0) as CODUSUARIO, " & _
                "RTRIM(U.DESUSUARIO) AS DESUSUARIO, C.INFORCONF AS INFORCONF " & _
                "FROM AUTORIZACION A, SUCURSAL S, CLIENTES C, USUARIO U, PC P " & _
                " WHERE A.IP = @ip AND A.CodEmpresa = " & Codigo_De_Empresa & " " & _
                "AND A.CODSUCURSAL = S.CODSUCURSAL AND A.CODCLIENTE = C.CODCLIENTE AND A.USUFAC = U.CODUSUARIO " & _
                "AND A.IP = P.IP AND P.CodEmpresa = " & Codigo_De_Empresa & "" & _
                ""
        da = New SqlDataAdapter(sql, cnn)
        ' If turns Nothing into an empty string, because SqlClient treats a parameter whose value
        ' is Nothing as not supplied and the query would fail.
        da.SelectCommand.Parameters.AddWithValue("@ip", If(Codigo_De_Pc, ""))
        ds = New DataSet
        Try
            ' There is no Catch: a failing Fill propagates to the caller, and the Finally still
            ' closes the connection.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        ' The DataSet is also kept in the shared ds field, and the next call replaces it.
        Return ds
    End Function
    ''' <summary>
    ''' Returns an open SqlDataReader over the client's credit sale (MODALIDADPAGO = 1) whose
    ''' codventa is the lowest among sales with a positive SALDOCUOTA in facturacobrar. The
    ''' connection stays open for the reader and no Cerrar call is made here, so the caller has to
    ''' close it.
    ''' </summary>
    Public Function recorrerFactura(ByVal codcliente As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""

        ' monto is totalgravada + totaliva - TOTALDESCUENTO, e.g. 100000 + 10000 - 5000 = 105000;
        ' if any term is NULL the sum is NULL and ISNULL gives 0. Style 103 writes the date as
        ' dd/mm/yyyy. With no pending installments the subquery yields NULL, and no row matches.
        sql = "select isnull(numventa,0) as nroFactura, isnull((totalgravada+ totaliva - TOTALDESCUENTO),0) as monto, " & vbCrLf & _
            "isnull(convert(varchar(10), fechaventa, 103),'') as FECHA  " & vbCrLf & _
            "from VENTAS v    where codCliente = " & codcliente & "   " & vbCrLf & _
            "and MODALIDADPAGO = 1  and v.codventa =  " & vbCrLf & _
            "(select min(fc.CODventa) from VENTAS v join facturacobrar fc " & vbCrLf & _
            "on v.CODVENTA= fc.codventa   where CODCLIENTE= " & codcliente & " and SALDOCUOTA>0 ) "

        Try


            ' The command and the reader are stored in the shared cmd and dr fields.
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr

        Finally


        End Try


    End Function
    ''' <summary>
    ''' Same query as recorrerFactura, but the result is copied into a DataSet and the connection is
    ''' closed before returning, so the caller holds nothing open.
    ''' </summary>
    Public Function DsRecorrerFacturaPendiente(ByVal codCliente As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""

        sql = "select isnull(numventa,0) as nroFactura, isnull((totalgravada+ totaliva - TOTALDESCUENTO),0) as monto, " & vbCrLf & _
            "isnull(convert(varchar(10), fechaventa, 103),'') as FECHA  " & vbCrLf & _
            "from VENTAS v    where codCliente = " & codCliente & "   " & vbCrLf & _
            "and MODALIDADPAGO = 1  and v.codventa =  " & vbCrLf & _
            "(select min(fc.CODventa) from VENTAS v join facturacobrar fc " & vbCrLf & _
            "on v.CODVENTA= fc.codventa   where CODCLIENTE= " & codCliente & " and SALDOCUOTA>0 ) "


        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            ' Errors from Fill propagate to the caller; the Finally still closes the connection.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Variant of DsRecorrerDescripcion with explicit joins that also returns NUMCLIENTE, the
    ''' requested DESCUENTO and the payment condition. The PC is matched on IP and branch instead of
    ''' on company.
    ''' </summary>
    Public Function DsRecorrerDescripcion_nuevo(ByVal Codigo_De_Pc As String, ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""

        ' CONDICIONPAGO is a LEFT JOIN, so a row with no or unknown CODCONDICION still appears,
        ' with codCondicion 0 and an empty descondicion. The other joins are inner and drop the
        ' row when the branch, client, user or PC is missing.
        sql = "select rtrim(A.IP) as IP, RTRIM(P.NOMBRE) as NOMBREPC," & vbCrLf & _
             "isnull(A.CODCLIENTE, 0) as CODCLIENTE, isnull(C.NUMCLIENTE, 0) as NUMCLIENTE , " & vbCrLf & _
             "rtrim(C.APELLIDO) + ', ' + rtrim(C.NOMBRE) as CLIENTE, " & vbCrLf & _
             "C.LIMCREDITO, isnull(A.CODSUCURSAL, 0) as CODSUCURSAL, " & vbCrLf & _
             "rtrim(S.DESSUCURSAL) as DESSUCURSAL, rtrim(S.NUMSUCURSAL) as NUMSUCURSAL, " & vbCrLf & _
             "A.TOTALFACTURA, C.OBSERVACION, " & vbCrLf & _
             "isnull(A.SOLICITAVENCIMIENTO, '') as SOLICITAVENCIMIENTO, " & vbCrLf & _
             "isnull(A.SOLICITALIMITE, '') as SOLICITALIMITE, " & vbCrLf & _
             "isnull(A.SOLICITADESCUENTO, '') as SOLICITADESCUENTO, " & vbCrLf & _
             "isnull(A.TOTALDESCUENTO, 0) as TOTALDESCUENTO, " & vbCrLf & _
             "isnull(A.USUFAC, 0) as CODUSUARIO, A.DESCUENTO as DESCUENTO, " & vbCrLf & _
             "rtrim(U.DESUSUARIO) as DESUSUARIO , " & vbCrLf & _
             "isnull(CP.CODCONDICION, 0) as codCondicion,isnull(CP.DESCONDICION, '')as descondicion " & vbCrLf & _
             "from AUTORIZACION A " & vbCrLf & _
             "inner join SUCURSAL S on A.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
             "inner join CLIENTES C on A.CODCLIENTE = C.CODCLIENTE " & vbCrLf & _
             "inner join USUARIO U on A.USUFAC = U.CODUSUARIO" & vbCrLf & _
             "inner join PC P on A.IP = P.IP and A.CODSUCURSAL = P.CODSUCURSAL " & vbCrLf & _
             "LEFT join CONDICIONPAGO CP ON A.CODCONDICION=CP.CODCONDICION  " & vbCrLf & _
             "where A.IP = @ip" & _
                " and A.CODEMPRESA = " & Codigo_De_Empresa & " " & vbCrLf

        da = New SqlDataAdapter(sql, cnn)
        ' Nothing is replaced by an empty string for the same reason as in DsRecorrerDescripcion.
        da.SelectCommand.Parameters.AddWithValue("@ip", If(Codigo_De_Pc, ""))
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Sets a purchase order's state, approval date and approving user in ORDENCOMPRA. Unlike the
    ''' methods above it shows no message on failure: any error rolls back and returns False.
    ''' </summary>
    Public Function autorizaOrden(ByVal cod_orden As Long, ByVal estado As Long, ByVal usuCodigo As Long, ByVal fecha As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim Tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "presupuestoventas")
        cmd.Connection = cnn
        cmd.Transaction = Tr

        Try

            sql = ""
            sql = "UPDATE ORDENCOMPRA SET ESTADO = " & estado & ", FECHAAUTORI = @fecha, USUAUTORI = " & usuCodigo & "  WHERE CODORDENCOMPRA = " & cod_orden & ""

            cmd.CommandText = sql
            ' fecha travels as a text parameter; Nothing becomes an empty string so that the
            ' parameter is still supplied.
            cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
            cmd.ExecuteNonQuery()
            Tr.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolls back the transaction by its "presupuestoventas" name.
                Tr.Rollback("presupuestoventas")
            Catch ex2 As SqlException
                If Tr.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the approved discount total stored for a terminal, or 0. Example: a row with
    ''' TOTALDESCUENTO 15000 returns 15000, and a NULL total returns 0 through ISNULL. With no row,
    ''' Read returns False and Item throws, so the Catch returns 0.
    ''' </summary>
    Public Function MaximoDescuento(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As Decimal
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT isnull(D.TOTALDESCUENTO,0) AS MAXIMO " & _
              "FROM AUTORIZACION D WHERE D.codempresa = " & Codigo_empresa & " And D.CODSUCURSAL = " & Codigo_Sucursal & " AND D.IP = @ip "

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@ip", If(Codigo_Ip, ""))
            dr = cmd.ExecuteReader
            dr.Read()
            ' The value read is converted to Decimal through the function's return type.
            Return dr.Item("maximo")
        Catch
            Return 0
        Finally
            ' dr is the shared field, so it is checked for Nothing before closing; the reader is
            ' closed before Cerrar releases the connection.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
