''' <summary>
''' Provides shared database helpers: single-value lookups and maxima from tables and columns named
''' by the caller, a reader over a sale's installments tied to one collection, and two audit-row
''' writers. Both audit writers resolve the user's name and account level through Descripcion_Tabla,
''' each lookup on its own new connection, and then insert on the caller's connection and
''' transaction, so the audit row commits or rolls back with the caller's work. Table and column
''' names are concatenated into the SQL text, while looked-up values are sent as parameters. The
''' class-level sql field is reused by several methods, but Descripcion_Tabla and Validar_Tabla
''' build their SQL in a local variable instead.
''' </summary>
Public Class Necesarios
    ''' <summary>
    ''' Holds the SQL text built by InsertarMovimiento, Debitos_AnularDevolucion, Maximo and
    ''' InsertarTabla; each of them resets it before building.
    ''' </summary>
    Dim sql As String


    ''' <summary>
    ''' Returns the trimmed column from the first row whose search field equals the value within the
    ''' company. For example, ("DESUSUARIO", "USUARIO", "CODUSUARIO", "7", 1) selects
    ''' RTRIM(DESUSUARIO) FROM USUARIO WHERE CODUSUARIO = '7' AND CODEMPRESA = 1. When there is no
    ''' row, or the read fails, it returns "0". The named table must have a CODEMPRESA column.
    ''' </summary>
    Function Descripcion_Tabla(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As Long) As String
        Dim aux As New BD.ABD
        Dim conn As New SqlClient.SqlConnection(aux.Conect)
        conn.Open()
        Dim sql As String = ""
        sql = "SELECT RTRIM(" + nombre_campo + ") AS DESCRIPCION FROM " + nombre_tabla + " WHERE " + campo_buscado + " = @VALOR AND CODEMPRESA = @EMPRESA "
        Try
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            ' A Nothing value becomes an empty string, so the parameter always has a value.
            cmd.Parameters.AddWithValue("@VALOR", If(variable_ingresada, ""))
            cmd.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            Try
                While dr.Read()
                    ' A NULL column makes CStr throw; the inner Catch then returns "0". Any rows
                    ' after the first are ignored.
                    Descripcion_Tabla = CStr(dr("DESCRIPCION"))
                    Return Descripcion_Tabla
                End While
            Catch ex As Exception
                Descripcion_Tabla = CStr(0)
                Return Descripcion_Tabla
            Finally
                dr.Close()
                conn.Close()
            End Try
        Catch ex As Exception
            ' Errors building or executing the command are shown in a message box, and execution
            ' then falls through to the "0" result below.
            MsgBox(ex.ToString)
        Finally
            conn.Close()
        End Try
        ' Reached when the query returns no rows or after an error reported above.
        Descripcion_Tabla = CStr(0)
        Return Descripcion_Tabla
    End Function

    ''' <summary>
    ''' Writes one AUDITORIAMOVIMIENTOS row. cmd must already hold an open connection, plus its
    ''' transaction if one is active, because the insert runs on both. Exceptions from the insert
    ''' are not caught here, so they reach the caller.
    ''' </summary>
    Sub InsertarMovimiento(ByVal movimiento As String, ByVal sucursal As String, ByVal comprobante As String, ByVal numero As String, ByVal moneda As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal observacion As String, ByVal importe As String, ByVal detalle As String, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal cmd As SqlClient.SqlCommand)
        Dim Usuario As String = Me.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(codUsuario), codEmpresa)
        Dim NivelAux As String = Me.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", CStr(codUsuario), codEmpresa)
        Dim Nivel As String
        ' Maps the account level: "1" gives Administrador and "2" gives Supervisor. Anything else,
        ' including "0" from a failed lookup, gives Operador.
        If (NivelAux = CStr(1)) Then
            Nivel = "Administrador"
        Else
            If (NivelAux = CStr(2)) Then
                Nivel = "Supervisor"
            Else
                Nivel = "Operador"
            End If
        End If

        sql = ""

        ' The new CODIGO is computed inside the same statement, so MAX 41 gives 42 and an empty
        ' table gives ISNULL(NULL, 0) + 1 = 1. The company and the three byte flags are
        ' concatenated as numbers; every other value is a parameter.
        sql = "DECLARE @CODIGO AS NUMERIC(25) SET @CODIGO = (SELECT ISNULL(MAX(CODIGO), 0) + 1 FROM AUDITORIAMOVIMIENTOS) INSERT INTO AUDITORIAMOVIMIENTOS(CODIGO, EMPRESA, MOVIMIENTO, SUCURSAL, COMPROBANTE, NUMERO, MONEDA, COTIZACION1, COTIZACION2, FECHAMOVIMIENTO, FECHAPROCESO, OBSERVACION, IMPORTE, DETALLE, USUARIO, NIVEL, INSERTAR, MODIFICAR, ELIMINAR) VALUES(@CODIGO, " & codEmpresa & ", @MOVIMIENTO, @SUCURSAL, @COMPROBANTE, @NUMERO, @MONEDA, @COTIZACION1, @COTIZACION2, @FECHAMOVIMIENTO, @FECHAPROCESO, @OBSERVACION, @IMPORTE, @DETALLE, @USUARIO, @NIVEL, " & insertar & ", " & modificar & ", " & eliminar & ")"
        ' Reusing the caller's connection and transaction makes this audit insert part of the
        ' caller's unit of work.
        Dim cmdAuditoria As New SqlClient.SqlCommand(sql, cmd.Connection, cmd.Transaction)
        cmdAuditoria.Parameters.AddWithValue("@MOVIMIENTO", If(movimiento, ""))
        cmdAuditoria.Parameters.AddWithValue("@SUCURSAL", If(sucursal, ""))
        cmdAuditoria.Parameters.AddWithValue("@COMPROBANTE", If(comprobante, ""))
        cmdAuditoria.Parameters.AddWithValue("@NUMERO", If(numero, ""))
        cmdAuditoria.Parameters.AddWithValue("@MONEDA", If(moneda, ""))
        cmdAuditoria.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
        cmdAuditoria.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
        cmdAuditoria.Parameters.AddWithValue("@FECHAMOVIMIENTO", If(fechaMovimiento, ""))
        cmdAuditoria.Parameters.AddWithValue("@FECHAPROCESO", If(fechaProceso, ""))
        cmdAuditoria.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
        cmdAuditoria.Parameters.AddWithValue("@IMPORTE", If(importe, ""))
        cmdAuditoria.Parameters.AddWithValue("@DETALLE", If(detalle, ""))
        cmdAuditoria.Parameters.AddWithValue("@USUARIO", If(Usuario, ""))
        cmdAuditoria.Parameters.AddWithValue("@NIVEL", Nivel)
        cmdAuditoria.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Returns an open reader over the installments of one sale that the given collection affected,
    ''' joined through FACTURAAFECTADA. Each row is tagged 'D' and ordered by FECHA.
    ''' SALDOMONEDAPRINCIPAL is SALDOCUOTA times COTIZACION1; for example, 100 × 3.5 gives 350.
    ''' Currency and voucher codes and descriptions come from subqueries and default to ''.
    ''' </summary>
    Function Debitos_AnularDevolucion(ByVal codventa As Long, ByVal CodEmpresa As Long, ByVal CodCobranza As Long) As SqlClient.SqlDataReader
        Dim aux As New BD.ABD
        Dim conn As New SqlClient.SqlConnection(aux.Conect)
        conn.Open()
        sql = ""
        sql = "DECLARE @EMPRE NUMERIC(9), @CODVENTA  NUMERIC(18), @CODCOBRANZA NUMERIC(18) SET @EMPRE = " & CodEmpresa & " SET @CODVENTA = " & codventa & " SET @CODCOBRANZA = " & CodCobranza & " SELECT 'D' as DEBITO, FC.CODVENTA, FC.IMPORTECUOTA, FC.SALDOCUOTA, V.CODMONEDA, V.COTIZACION1, V.COTIZACION2, V.CODCLIENTE, V.FECHAVENTA, FC.FECHAVCTO, CONVERT(DATETIME, FC.FECHAVCTO, 103) AS FECHA, FC.CODNUMEROCUOTA, V.NUMVENTA, V.CODCOMPROBANTE,CONVERT(VARCHAR(10),V.FECHAVENTA,103) AS FECHAEMISION, CONVERT(VARCHAR(10),FC.FECHAVCTO,103) AS FECHAVENCIMIENTO, ISNULL(FC.SALDOCUOTA*V.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL, ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, ISNULL(RTRIM(CAST((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, ISNULL(RTRIM(CAST((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE FROM FACTURACOBRAR FC, VENTAS V, FACTURAAFECTADA FA WHERE FC.CODVENTA = V.CODVENTA AND       FA.CODVENTA = V.CODVENTA AND       FA.CODNUMEROCUOTA = FC.CODNUMEROCUOTA AND       FA.CODCOBRANZA = @CODCOBRANZA AND       FC.CODVENTA = @CODVENTA AND       V.CODEMPRESA = @EMPRE ORDER BY FECHA"
        Dim cmd = New SqlClient.SqlCommand(sql, conn)
        ' CloseConnection ties the connection to the reader, so the caller must close the returned
        ' reader to release the connection.
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
        Return dr
    End Function

    ''' <summary>
    ''' Returns the largest value of a column across the whole table, with no company filter. An
    ''' empty table or any error yields 0.
    ''' </summary>
    Function Maximo(ByVal nombre_campo As String, ByVal nombre_tabla As String) As Long
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        sql = ""
        sql = "SELECT MAX(" & nombre_campo & ") AS MAXIMO FROM " & nombre_tabla & ""
        Try
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            Try
                While dr.Read()
                    ' MAX over an empty table is NULL, so CLng throws and the Catch returns 0.
                    Maximo = CLng(dr("MAXIMO"))
                    Return Maximo
                End While
            Catch ex As Exception
                Maximo = 0
                Return Maximo
            Finally
                dr.Close()
                aux.Cerrar(conn)
            End Try
        Catch ex As Exception
            ' Command errors are shown in a message box, and the function then returns 0 below.
            MsgBox(ex.ToString)
        Finally
            aux.Cerrar(conn)
        End Try
        Maximo = 0
        Return Maximo
    End Function

    ''' <summary>
    ''' Returns the largest value of a column among rows matching the value and the company code,
    ''' which is passed as text. No match yields NULL, which becomes 0. There is no outer Catch, so
    ''' errors while building or executing the command reach the caller.
    ''' </summary>
    Function Validar_Tabla(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Long
        Dim aux As New BD.ABD
        Dim conn As New SqlClient.SqlConnection(aux.Conect)
        conn.Open()
        Dim sql As String = ""
        sql = "SELECT MAX(" + nombre_campo + ") AS maximo FROM " + nombre_tabla + " where " + campo_buscado + " = @VALOR and codempresa = @EMPRESA "
        Try
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@VALOR", If(variable_ingresada, ""))
            cmd.Parameters.AddWithValue("@EMPRESA", If(codigo_empresa, ""))
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            Try
                ' The result of Read is not checked, because an aggregate MAX query always returns
                ' exactly one row.
                dr.Read()
                Validar_Tabla = CLng(dr("maximo"))
                Return Validar_Tabla
            Catch ex As Exception
                Validar_Tabla = 0
                Return Validar_Tabla
            Finally
                dr.Close()
                aux.Cerrar(conn)
                aux.Cerrar(conn)
            End Try
        Finally
            aux.Cerrar(conn)
        End Try
        Return Validar_Tabla
    End Function

    ''' <summary>
    ''' Writes one AUDITORIATABLAS row recording a table, a code and a description. It resolves the
    ''' user and level in the same way as InsertarMovimiento and runs on the caller's connection and
    ''' transaction.
    ''' </summary>
    Public Sub InsertarTabla(ByVal tabla As String, ByVal codigo As String, ByVal descripcion As String, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal cmd As SqlClient.SqlCommand)
        Dim Usuario As String = Me.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(codUsuario), codEmpresa)
        Dim NivelAux As String = Me.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", CStr(codUsuario), codEmpresa)
        Dim Nivel As String
        If (NivelAux = CStr(1)) Then
            Nivel = "Administrador"
        Else
            If (NivelAux = CStr(2)) Then
                Nivel = "Supervisor"
            Else
                Nivel = "Operador"
            End If
        End If

        sql = ""

        ' CODIGO is MAX + 1 over AUDITORIATABLAS, starting at 1 for an empty table. The company
        ' and the flags are concatenated into the SQL text.
        sql = "DECLARE @CODIGO AS NUMERIC(25) SET @CODIGO = (SELECT ISNULL(MAX(CODIGO), 0) + 1 FROM AUDITORIATABLAS) INSERT INTO AUDITORIATABLAS(CODIGO, EMPRESA, TABLA, NUMCODIGO, DESCRIPCION, USUARIO, NIVEL, INSERTAR, MODIFICAR, ELIMINAR) VALUES(@CODIGO, " & codEmpresa & ", @TABLA, @NUMCODIGO, @DESCRIPCION, @USUARIO, @NIVEL, " & insertar & ", " & modificar & ", " & eliminar & ")"
        Dim cmdAuditoria As New SqlClient.SqlCommand(sql, cmd.Connection, cmd.Transaction)
        cmdAuditoria.Parameters.AddWithValue("@TABLA", If(tabla, ""))
        cmdAuditoria.Parameters.AddWithValue("@NUMCODIGO", If(codigo, ""))
        cmdAuditoria.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, ""))
        cmdAuditoria.Parameters.AddWithValue("@USUARIO", If(Usuario, ""))
        cmdAuditoria.Parameters.AddWithValue("@NIVEL", Nivel)
        ' Insert errors are not caught here, so they reach the caller, which can roll back its
        ' transaction.
        cmdAuditoria.ExecuteNonQuery()
    End Sub

End Class
