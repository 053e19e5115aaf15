' Reads and writes VENTASCONFIG rows for a company in SQL Server. Insertar, Modificar and Eliminar
' each open the shared connection, start a named ReadCommitted transaction, run one statement and
' write an audit movement through the same command; they commit at the end and roll back on any
' exception. DsRecorrerCodigo lists a company's configuration codes, and DsRecorrerDescripcion
' returns one configuration with its client and product descriptions. ActualizarPorcInteres takes
' that returned table to build its audit text, but it updates only PORCINTERESCRED. All methods
' share one SqlCommand, SqlConnection, transaction and SQL string held in fields, so calls on one
' instance must run one at a time. Zero codes from callers become SQL NULL on write, and
' DsRecorrerDescripcion turns NULL back into zero on read.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CallType
Imports BD
Imports Funcion
Imports SentAuditoria

Public Class SentVentasConfig

    ''' <summary>
    ''' Every public method calls Abrir on this object before it uses sqlc and calls Cerrar in its
    ''' Finally block, so the connection is open only during a call.
    ''' </summary>
    Dim ser As BD.ABD
    ''' <summary>
    ''' Supplies Maximo for the next CODCONFIG and Descripcion_Tabla for the readable names in the
    ''' audit text.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion() 'Sent
    ''' <summary>
    ''' Each write method passes its audit movement to this object before it commits.
    ''' </summary>
    Dim Auditoria As New SentAuditoria.Auditoria() 'Sent

    'Instancia nueva objeto tipo SqlCommand.
    Dim cmd As New SqlCommand 'NUEVA VARIABLE
    'instancia nuevo objeto de SqlConnection
    Dim sqlc As New SqlConnection
    ''' <summary>
    ''' Each write method replaces this transaction. It stays attached to cmd afterwards, because
    ''' only the write methods set cmd.Transaction.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim dr As SqlDataReader
    ''' <summary>
    ''' The read methods create a new adapter over the shared cmd on every call.
    ''' </summary>
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Holds the text of the last statement built. Each method overwrites it before it runs a
    ''' statement.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' DsRecorrerCodigo returns this same instance on every call after clearing its rows, so a
    ''' table a caller kept from an earlier call changes too.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' DsRecorrerDescripcion fills and returns this instance in the same way as dtCodigo.
    ''' </summary>
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtCargarCiudad As DataTable

    Dim CodVentasConfig As String

    ''' <summary>
    ''' Only ser is created here; the other objects come from the field initializers.
    ''' </summary>
    Public Sub New()
        ser = New BD.ABD 'FIN sent
    End Sub

    ''' <summary>
    ''' Maps Nothing and the text "NULL" to DBNull.Value so the parameter stores SQL NULL; any other
    ''' string, including "", is sent unchanged.
    ''' </summary>
    Private Shared Function ValorOpcional(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function


    ''' <summary>
    ''' Flag arguments such as ControlDeLimite are expected as "1" or "0" text. Code arguments equal
    ''' to "0" mean no value and are stored as NULL.
    ''' </summary>
    Public Function Insertar(ByVal vencimientoFactura As String, ByVal PorcientoDescuento As String, ByVal ControlDeLimite As String, ByVal modificaPrecio As String, ByVal stockNegativo As String, ByVal cliente As String, ByVal CodUsuario As Long, ByVal CodEmpresa As Long, ByVal Comprobante As String, ByVal Ticket As String, ByVal producto As String, ByVal mayorista As String, ByVal minorista As String, ByVal observacion As String, ByVal codSucursal As Long, ByVal codproductomora As Integer) As Boolean

        Dim Cod As Long

        ' BeginTransaction needs an open connection, so Abrir has to leave sqlc open before the
        ' next statement.
        ser.Abrir(sqlc)

        '### INICIALIZAR INSTRUCCIONES ###
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVentasConfig")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' The new key is whatever Maximo returns plus one; for example, a returned 41 gives
        ' CODCONFIG 42.
        Cod = sentFuncion.Maximo("CodConfig", "VentasConfig") + 1

        ' A "0" code becomes the text NULL, which ValorOpcional turns into DBNull. The audit
        ' lookups below also receive this converted text rather than "0".
        If cliente = "0" Then
            cliente = "NULL"
        End If

        If Comprobante = "0" Then
            Comprobante = "NULL"
        End If

        If Ticket = "0" Then
            Ticket = "NULL"
        End If

        If producto = "0" Then
            producto = "NULL"
        End If

        If mayorista = "0" Then
            mayorista = "NULL"
        End If

        If minorista = "0" Then
            minorista = "NULL"
        End If

        ' The Si/No words go only into the audit text; the column itself receives the raw "1"/"0"
        ' through @CONTROLLIMITE.
        Dim sControlDeLimite As String
        If ControlDeLimite = "1" Then
            sControlDeLimite = "Si"
        Else
            sControlDeLimite = "No"
        End If

        Dim sModificaPrecio As String
        If modificaPrecio = "1" Then
            sModificaPrecio = "Si"
        Else
            sModificaPrecio = "No"
        End If

        Dim sStockNegativo As String
        If stockNegativo = "1" Then
            sStockNegativo = "Si"
        Else
            sStockNegativo = "No"
        End If

        ' codproductomora is spliced into the SQL text rather than passed as a parameter, so 0
        ' must become the literal NULL. For example, 57 ends the VALUES list with ",57)".
        Dim sCodpro As String = ""
        If codproductomora = 0 Then
            sCodpro = "NULL"
        Else
            sCodpro = codproductomora.ToString()
        End If

        Try

            sql = ""
            ' CodUsuario, CodEmpresa, Cod and sCodpro are concatenated as text, and the rest are
            ' parameters. FECGRA takes the server's GETDATE().
            sql = "INSERT INTO VENTASCONFIG(CODUSUARIO, CODEMPRESA, CODCONFIG, VENCIMIENTOFACTURA, PORCIENTODESCUENTO, CONTROLLIMITE, MODIFICAPRECIO, STOCKNEGATIVO, CLIENTE, RANGOCOMPROBANTE, RANGOTICKET, FECGRA, PRODUCTODESCUENTO, MAYORISTA, MINORISTA, OBSERVACION,CODPRODUCTOMORA) VALUES (" & CodUsuario & ", " & CodEmpresa & ", " & Cod & ", @VENCIMIENTOFACTURA, @PORCIENTODESCUENTO, @CONTROLLIMITE, @MODIFICAPRECIO, @STOCKNEGATIVO, @CLIENTE, @RANGOCOMPROBANTE, @RANGOTICKET, GETDATE(), @PRODUCTODESCUENTO, @MAYORISTA, @MINORISTA, @OBSERVACION," & sCodpro & ")"
            cmd.CommandText = sql
            ' cmd is shared, so parameters left from an earlier call must be removed before the
            ' twelve placeholders are added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@VENCIMIENTOFACTURA", ValorOpcional(vencimientoFactura))
            cmd.Parameters.AddWithValue("@PORCIENTODESCUENTO", ValorOpcional(PorcientoDescuento))
            cmd.Parameters.AddWithValue("@CONTROLLIMITE", ValorOpcional(ControlDeLimite))
            cmd.Parameters.AddWithValue("@MODIFICAPRECIO", ValorOpcional(modificaPrecio))
            cmd.Parameters.AddWithValue("@STOCKNEGATIVO", ValorOpcional(stockNegativo))
            cmd.Parameters.AddWithValue("@CLIENTE", ValorOpcional(cliente))
            cmd.Parameters.AddWithValue("@RANGOCOMPROBANTE", ValorOpcional(Comprobante))
            cmd.Parameters.AddWithValue("@RANGOTICKET", ValorOpcional(Ticket))
            cmd.Parameters.AddWithValue("@PRODUCTODESCUENTO", ValorOpcional(producto))
            cmd.Parameters.AddWithValue("@MAYORISTA", ValorOpcional(mayorista))
            cmd.Parameters.AddWithValue("@MINORISTA", ValorOpcional(minorista))
            ' OBSERVACION does not go through ValorOpcional. Nothing is stored as an empty string,
            ' and the text "NULL" is stored literally.
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Runs after the INSERT but inside the same transaction, because cmd still carries
            ' myTrans. If anything here throws, the catch block also rolls back the inserted row.
            Auditoria.InsertarMovimiento("Configuración de Stock", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, CodEmpresa), "Factura = " & sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Comprobante, CodEmpresa) & " - " & "Boleta = " & sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Ticket, CodEmpresa), "Vencimiento Factura = " & vencimientoFactura & " - " & "% Desc. = " & PorcientoDescuento & " - " & "Clientes Generales = " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", cliente, CodEmpresa), "Control Limite = " & sControlDeLimite & " - " & "Modificar Precio = " & sModificaPrecio & " - " & "Stock Negativo = " & sStockNegativo, 0, 0, Now.ToShortDateString, Now.ToShortDateString, observacion, 0, 0, 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            ' Commit comes last so the configuration row and its audit movement are kept or
            ' discarded together.
            myTrans.Commit()

            Return True

        Catch ex As Exception

            Try
                ' Passing the transaction's own name rolls back the whole transaction, not just a
                ' savepoint.
                myTrans.Rollback("InsertarVentasConfig")
            Catch ex2 As SqlException

                ' If the rollback fails while the transaction still has a connection, the method
                ' returns at once and skips the message. Otherwise it falls through to MsgBox.
                If myTrans.Connection IsNot Nothing Then

                    Return False

                End If

            End Try

            ' Reached after a successful rollback, or when the failed rollback's transaction had
            ' no connection left.
            MsgBox(ex.ToString)

            Return False

        Finally
            ' Runs on every path, including after Return True, so the connection is closed after
            ' success and after failure.
            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Takes the same arguments as Insertar plus the key of the row to change. Zero codes and flags
    ''' are converted the same way.
    ''' </summary>
    Public Function Modificar(ByVal Codigo_de_VentasConfig As Long, ByVal vencimientoFactura As String, ByVal PorcientoDescuento As String, ByVal ControlDeLimite As String, ByVal modificaPrecio As String, ByVal stockNegativo As String, ByVal cliente As String, ByVal CodUsuario As Long, ByVal CodEmpresa As Long, ByVal Comprobante As String, ByVal Ticket As String, ByVal producto As String, ByVal mayorista As String, ByVal minorista As String, ByVal observacion As String, ByVal codSucursal As Long, ByVal codproductomora As Integer) As Boolean


        ser.Abrir(sqlc)

        '### INICIALIZAR INSTRUCCIONES ###
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarVentasConfig")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        If cliente = "0" Then
            cliente = "NULL"
        End If

        If Comprobante = "0" Then
            Comprobante = "NULL"
        End If

        If Ticket = "0" Then
            Ticket = "NULL"
        End If

        If producto = "0" Then
            producto = "NULL"
        End If

        If mayorista = "0" Then
            mayorista = "NULL"
        End If

        If minorista = "0" Then
            minorista = "NULL"
        End If

        Dim sControlDeLimite As String
        If ControlDeLimite = "1" Then
            sControlDeLimite = "Si"
        Else
            sControlDeLimite = "No"
        End If

        Dim sModificaPrecio As String
        If modificaPrecio = "1" Then
            sModificaPrecio = "Si"
        Else
            sModificaPrecio = "No"
        End If

        Dim sStockNegativo As String
        If stockNegativo = "1" Then
            sStockNegativo = "Si"
        Else
            sStockNegativo = "No"
        End If

        Dim sCodpro As String = ""
        If codproductomora = 0 Then
            sCodpro = "NULL"
        Else
            sCodpro = codproductomora.ToString()
        End If

        Try
            sql = ""
            ' The row is found by both CODCONFIG and CODEMPRESA. The rows-affected count is not
            ' checked, so an unmatched key still logs an audit movement and returns True.
            sql = "UPDATE VENTASCONFIG SET VENCIMIENTOFACTURA = @VENCIMIENTOFACTURA, PORCIENTODESCUENTO = @PORCIENTODESCUENTO, CONTROLLIMITE = @CONTROLLIMITE, MODIFICAPRECIO = @MODIFICAPRECIO, STOCKNEGATIVO = @STOCKNEGATIVO, CODUSUARIO = " & CodUsuario & ", CLIENTE = @CLIENTE , RANGOCOMPROBANTE = @RANGOCOMPROBANTE,RANGOTICKET = @RANGOTICKET,FECGRA = GETDATE(), PRODUCTODESCUENTO = @PRODUCTODESCUENTO, MAYORISTA = @MAYORISTA, MINORISTA = @MINORISTA, OBSERVACION = @OBSERVACION, CODPRODUCTOMORA =  " & sCodpro & " WHERE CODCONFIG = " & Codigo_de_VentasConfig & " AND CODEMPRESA = " & CodEmpresa & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@VENCIMIENTOFACTURA", ValorOpcional(vencimientoFactura))
            cmd.Parameters.AddWithValue("@PORCIENTODESCUENTO", ValorOpcional(PorcientoDescuento))
            cmd.Parameters.AddWithValue("@CONTROLLIMITE", ValorOpcional(ControlDeLimite))
            cmd.Parameters.AddWithValue("@MODIFICAPRECIO", ValorOpcional(modificaPrecio))
            cmd.Parameters.AddWithValue("@STOCKNEGATIVO", ValorOpcional(stockNegativo))
            cmd.Parameters.AddWithValue("@CLIENTE", ValorOpcional(cliente))
            cmd.Parameters.AddWithValue("@RANGOCOMPROBANTE", ValorOpcional(Comprobante))
            cmd.Parameters.AddWithValue("@RANGOTICKET", ValorOpcional(Ticket))
            cmd.Parameters.AddWithValue("@PRODUCTODESCUENTO", ValorOpcional(producto))
            cmd.Parameters.AddWithValue("@MAYORISTA", ValorOpcional(mayorista))
            cmd.Parameters.AddWithValue("@MINORISTA", ValorOpcional(minorista))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Identical to the Insertar audit call except for the pattern of the three 0/1 flags
            ' after observacion. Insertar passes 1,0,0, this call passes 0,1,0 and Eliminar passes
            ' 0,0,1.
            Auditoria.InsertarMovimiento("Configuración de Stock", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, CodEmpresa), "Factura = " & sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Comprobante, CodEmpresa) & " - " & "Boleta = " & sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Ticket, CodEmpresa), "Vencimiento Factura = " & vencimientoFactura & " - " & "% Desc. = " & PorcientoDescuento & " - " & "Clientes Generales = " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", cliente, CodEmpresa), "Control Limite = " & sControlDeLimite & " - " & "Modificar Precio = " & sModificaPrecio & " - " & "Stock Negativo = " & sStockNegativo, 0, 0, Now.ToShortDateString, Now.ToShortDateString, observacion, 0, 0, 0, 1, 0, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception
            ' Unlike Insertar, the message is shown before the rollback is attempted, so it
            ' appears on every failure.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarVentasConfig")
            Catch ex2 As SqlException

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
    ''' Only the key is used to delete. The remaining arguments exist to build the audit text
    ''' describing the removed configuration.
    ''' </summary>
    Public Function Eliminar(ByVal Codigo_De_VentasConfig As String, ByVal vencimientoFactura As String, ByVal PorcientoDescuento As String, ByVal ControlDeLimite As String, ByVal modificaPrecio As String, ByVal stockNegativo As String, ByVal cliente As String, ByVal CodUsuario As Long, ByVal CodEmpresa As Long, ByVal Comprobante As String, ByVal Ticket As String, ByVal producto As String, ByVal mayorista As String, ByVal minorista As String, ByVal observacion As String, ByVal codSucursal As Long) As Boolean

        ser.Abrir(sqlc)

        '### INICIALIZAR INSTRUCCIONES ###
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarVentasConfig")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' Eliminar does not convert "0" codes to NULL, so the audit lookups below receive the
        ' codes exactly as the caller passed them.
        Dim sControlDeLimite As String
        If ControlDeLimite = "1" Then
            sControlDeLimite = "Si"
        Else
            sControlDeLimite = "No"
        End If

        Dim sModificaPrecio As String
        If modificaPrecio = "1" Then
            sModificaPrecio = "Si"
        Else
            sModificaPrecio = "No"
        End If

        Dim sStockNegativo As String
        If stockNegativo = "1" Then
            sStockNegativo = "Si"
        Else
            sStockNegativo = "No"
        End If

        Try

            sql = ""
            ' The WHERE clause filters on CODCONFIG alone; CodEmpresa is used only in the audit
            ' lookups.
            sql = "DELETE FROM VENTASCONFIG WHERE CODCONFIG = @CODCONFIG "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' An argument of Nothing or "NULL" becomes DBNull, and CODCONFIG = NULL matches no row
            ' under the default ANSI_NULLS setting.
            cmd.Parameters.AddWithValue("@CODCONFIG", ValorOpcional(Codigo_De_VentasConfig))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Its last three flags are 0,0,1, the pattern that separates a deletion from an insert
            ' or update in the audit movement.
            Auditoria.InsertarMovimiento("Configuración de Stock", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, CodEmpresa), "Factura = " & sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Comprobante, CodEmpresa) & " - " & "Boleta = " & sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Ticket, CodEmpresa), "Vencimiento Factura = " & vencimientoFactura & " - " & "% Desc. = " & PorcientoDescuento & " - " & "Clientes Generales = " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", cliente, CodEmpresa), "Control Limite = " & sControlDeLimite & " - " & "Modificar Precio = " & sModificaPrecio & " - " & "Stock Negativo = " & sStockNegativo, 0, 0, Now.ToShortDateString, Now.ToShortDateString, observacion, 0, 0, 0, 0, 1, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()
            '### FIN PASO 3 ###

            Return True

        Catch ex As Exception

            ' Same rollback handling as Insertar. On this path no message is shown at all, and
            ' every failure ends in False.
            Try
                myTrans.Rollback("EliminarVentasConfig")
            Catch ex2 As SqlException

                If myTrans.Connection IsNot Nothing Then
                    '## Error al realizar retrociso

                    Return False

                End If

            End Try


            Return False
        Finally
            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' The argument is compared with CODEMPRESA, so it is a company code. Codes come back in
    ''' ascending order.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        'Limpiamos los datos de la tabla
        dtCodigo.Rows.Clear()

        'Abrimos la conexión
        ser.Abrir(sqlc)

        sql = ""
        ' The value is a Long, so concatenating it can only produce digits and an optional sign in
        ' the SQL text.
        sql = "SELECT CODCONFIG FROM VENTASCONFIG WHERE CODEMPRESA = " & codigo & " ORDER BY CODCONFIG"

        ' An exception is swallowed here, and the method returns whatever rows were filled before
        ' it, possibly none.
        Try

            cmd.Connection = sqlc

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
    ''' Returns the configuration for one CODCONFIG and company. Its column aliases are the names
    ''' ActualizarPorcInteres later reads from the table it receives.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigoVentasConfig As Long, ByVal codEmpresa As Long) As DataTable

        'Limpiamos los datos de la tabla
        dtDescripcion.Rows.Clear()

        'Abrimos la conexión
        ser.Abrir(sqlc)

        sql = ""
        ' ISNULL turns NULL codes into 0 so a caller can pass them back to Modificar, which stores
        ' "0" as NULL again. Client and product descriptions fall back to empty strings when the
        ' LEFT JOIN finds no match.
        sql = " SELECT RTRIM(V.VENCIMIENTOFACTURA) AS VENCIMIENTOFACTURA, " & _
        " V.PORCIENTODESCUENTO AS PORCIENTODESCUENTO, " & _
        " V.CONTROLLIMITE AS CONTROLLIMITE , " & _
        " V.MODIFICAPRECIO AS MODIFICAPRECIO, " & _
        " V.STOCKNEGATIVO AS STOCKNEGATIVO, " & _
        " ISNULL(V.CLIENTE,0) AS CODCLIENTE, " & _
        " RTRIM(ISNULL(NUMCLIENTE, '')) AS NUMCLIENTE, " & _
        " RTRIM(ISNULL(NOMBRE, '')) + ' '+ RTRIM(ISNULL(APELLIDO,'')) AS DESCRIPCIONCLIENTE, " & _
        " ISNULL(V.RANGOCOMPROBANTE, 0) AS CODCOMPROBANTE, " & _
        " ISNULL(V.RANGOTICKET, 0) AS TICKET, " & _
        " ISNULL(V.PRODUCTODESCUENTO, 0) AS CODPRODUCTO, " & _
        " RTRIM(ISNULL(P.CODIGOBARRA, '')) AS CODIGOBARRA, " & _
        " RTRIM(ISNULL(P.DESPRODUCTO, '')) AS PRODUCTO, " & _
        " ISNULL(V.MAYORISTA, 0) AS MAYORISTA, " & _
        " ISNULL(V.MINORISTA, 0) AS MINORISTA, " & _
        " RTRIM(ISNULL(V.OBSERVACION, '')) AS OBSERVACION, " & _
        " ISNULL(V.PORCINTERESCRED, 0) AS PORCINTERESCRED, ISNULL(CODPRODUCTOMORA,0) AS CODPRODUCTOMORA,ISNULL((SELECT CODIGOBARRA FROM PRODUCTOS P WHERE P.CODPRODUCTO = V.CODPRODUCTOMORA),'') AS NUMPRODUCTOMORA,ISNULL((SELECT DESPRODUCTO FROM PRODUCTOS P WHERE P.CODPRODUCTO = V.CODPRODUCTOMORA),'') AS DESPRODUCTOMORA " & _
        " FROM VENTASCONFIG V " & _
        " LEFT OUTER JOIN CLIENTES C ON V.CLIENTE = C.CODCLIENTE " & _
        " LEFT OUTER JOIN PRODUCTOS P ON V.PRODUCTODESCUENTO = P.CODPRODUCTO " & _
        " WHERE V.CODCONFIG = " & codigoVentasConfig & _
        "  AND V.CODEMPRESA = " & codEmpresa & ""

        Try

            cmd.Connection = sqlc

            cmd.CommandText = sql

            ' Fill adds the rows to dtDescripcion. Its columns are kept from earlier calls because
            ' only Rows was cleared.
            da = New SqlDataAdapter(cmd)

            da.Fill(dtDescripcion)

        Catch ex As Exception

            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)

        End Try
        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Expects dtDescripcion as returned by DsRecorrerDescripcion with at least one row. Row 0 is
    ''' read before the connection opens, so an empty table throws before any transaction starts.
    ''' </summary>
    Public Function ActualizarPorcInteres(ByVal codigoVentasConfig As Long, ByVal porcInteres As String, ByVal codEmpresa As Long, ByVal sucCodigo As Long, ByVal codUsuario As Long, ByVal dtDescripcion As DataTable) As Boolean

        ' Converts a comma-decimal text to a dot-decimal one. For example, "1.234,5" loses its dot
        ' to become "1234,5", then the comma is replaced to give "1234.5".
        Dim porcentajesInteresCred As String = porcInteres.Replace(".", "")
        porcentajesInteresCred = porcentajesInteresCred.Replace(",", ".")

        ' CStr formats the stored number with the current culture. Under a culture that writes
        ' 12,5 the same replacements give 12.5 for the audit text.
        Dim porcentajeDesc As String = CStr(dtDescripcion.Rows(0).Item("PORCIENTODESCUENTO"))
        porcentajeDesc = porcentajeDesc.Replace(".", "")
        porcentajeDesc = porcentajeDesc.Replace(",", ".")

        Dim sControlLimite As String
        ' Unlike Insertar, where only "1" gives Si, here 0 gives No and any other value gives Si.
        If dtDescripcion.Rows(0).Item("CONTROLLIMITE") = 0 Then
            sControlLimite = "No"
        Else
            sControlLimite = "Si"
        End If

        Dim sModificaPrecio As String
        If dtDescripcion.Rows(0).Item("MODIFICAPRECIO") = 0 Then
            sModificaPrecio = "No"
        Else
            sModificaPrecio = "Si"
        End If

        Dim sStockNegativo As String
        If dtDescripcion.Rows(0).Item("STOCKNEGATIVO") = 0 Then
            sStockNegativo = "No"
        Else
            sStockNegativo = "Si"
        End If

        ser.Abrir(sqlc)

        '### INICIALIZAR INSTRUCCIONES ###
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizarVentasConfig")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' Only PORCINTERESCRED changes, and the row is chosen by CODCONFIG alone. The other
            ' configuration columns are not touched.
            sql = " UPDATE VENTASCONFIG" & _
            " SET PORCINTERESCRED = @PORCINTERESCRED" & _
            " WHERE CODCONFIG = " & codigoVentasConfig & " "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' porcInteres "NULL" becomes DBNull, and any other text goes to the server as a string
            ' in dot-decimal form.
            cmd.Parameters.AddWithValue("@PORCINTERESCRED", ValorOpcional(porcentajesInteresCred))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit text is built from the columns of row 0 of the passed table, not from the
            ' database. Its flags match Modificar's 0,1,0 pattern.
            Auditoria.InsertarMovimiento("Porcentaje de Interés", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucCodigo, codEmpresa), "Factura = " & sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", dtDescripcion.Rows(0).Item("CODCOMPROBANTE"), codEmpresa) & " - " & "Boleta = " & sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", dtDescripcion.Rows(0).Item("TICKET"), codEmpresa), "Vencimiento Factura = " & dtDescripcion.Rows(0).Item("VENCIMIENTOFACTURA") & " - " & "% Desc. = " & porcentajeDesc & " - " & "Clientes Generales = " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", dtDescripcion.Rows(0).Item("CODCLIENTE"), codEmpresa), "Control Limite = " & sControlLimite & " - " & "Modificar Precio = " & sModificaPrecio & " - " & "Stock Negativo = " & sStockNegativo, 0, 0, Now.ToShortDateString, Now.ToShortDateString, dtDescripcion.Rows(0).Item("OBSERVACION"), 0, 0, 0, 1, 0, codUsuario, codEmpresa, cmd)

            ' The update and its audit movement commit together, or the catch block rolls both
            ' back.
            myTrans.Commit()

            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("ActualizarVentasConfig")
            Catch ex2 As SqlException

                If myTrans.Connection IsNot Nothing Then

                    Return False

                End If

            End Try

            ' Every failure path ends in False without a message, and the Finally block still
            ' closes the connection.
            Return False

        Finally
            ser.Cerrar(sqlc)

        End Try

    End Function

End Class
