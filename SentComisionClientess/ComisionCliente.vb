' Reads and writes client commissions. Each commission is a header row in COMISIONCLIVENCAB plus
' numbered lines in COMISIONCLIVENDET, one line per product with its amount. Three read methods
' fill reusable DataTable fields with a company's codes, the client of one commission and its
' lines. The write methods run their SQL inside a transaction on a shared connection and command.
' Insertar, Modificar and Eliminar also hand that command to the audit object before committing.
' Every method opens the connection itself and closes it in its Finally block. Command,
' connection, transaction and reader are fields, so overlapping calls on one instance would share
' them.
Imports System.Data.SqlClient

Public Class ComisionCliente
    '-----------------------INICIO DE VARIABLES-------------------------------'
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer. The insert, modify and delete methods pass it the open command along with
    ''' flags marking which action happened.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria
    Dim dtListaComision As New DataTable
    ''' <summary>
    ''' Every method calls its Abrir on sqlc before running SQL and its Cerrar in the Finally block.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Each read method clears its own table, refills it and returns the same object. A table a
    ''' caller kept from an earlier call therefore shows the new rows afterward.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")

    ''' <summary>
    ''' One command object is reused by all methods. Each step resets CommandText and clears
    ''' Parameters first, so values from the previous statement don't reach the next.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim sqlc As New SqlConnection
    ''' <summary>
    ''' Set by each write method when it begins and only meaningful until that method commits or
    ''' rolls back.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String
    '-----------------------FINAL DE VARIABLES-------------------------------'

    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ' Returns the commission codes whose header belongs to the given company, in no set order
        ' because the query has no ORDER BY. Any exception is caught with no message, and the
        ' table is returned as it stands.
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODCOMISIONCLI as CODCOMISION " & _
                "FROM COMISIONCLIVENCAB " & _
                "WHERE CODEMPRESA = @CODEMPRESA"
        Try
            cmd.Connection = sqlc : cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODEMPRESA", codigo_empresa)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal CodComision As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Joins the header to CLIENTES to get the client of one commission. Name and surname are
        ' concatenated with no separator and then trimmed. Under SQL Server defaults, a null in
        ' either part makes DESCLIENTE null.
        sql = " SELECT RTRIM(CL.CODCLIENTE) AS CODCLIENTE, " & vbNewLine & _
              " RTRIM(CO.CODCOMISIONCLI) AS CODCOMISION, " & vbNewLine & _
              " RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " & vbNewLine & _
              " LTRIM(RTRIM(CL.NOMBRE + CL.APELLIDO)) AS DESCLIENTE" & vbNewLine & _
              " FROM COMISIONCLIVENCAB CO " & vbNewLine & _
              " join CLIENTES CL on CO.CODCLIENTE = CL.CODCLIENTE " & vbNewLine & _
              "WHERE(CO.CODCOMISIONCLI = @CODCOMISION)"

        Try
            cmd.Connection = sqlc : cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCOMISION", CodComision)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the lines of one commission with the product description and its barcode as
    ''' NUMPRODUCTO. They are sorted by LINEANUMERO, so they come back in the order they were saved.
    ''' Unlike the other two reads, an error is shown in a message box before the table is returned.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal CodComision As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT D.CODCOMISIONCLI AS CODCOMISION, " & _
                           "P.DESPRODUCTO AS DESPRODUCTO, " & _
                           "D.CODPRODUCTO AS CODPRODUCTO, " & _
                           "P.CODIGOBARRA AS NUMPRODUCTO, " & _
                           "D.IMPORTE AS COMISION " & _
                           "FROM COMISIONCLIVENDET D " & _
                           "JOIN PRODUCTOS P " & _
                                    " ON P.CODPRODUCTO = D.CODPRODUCTO " & _
                           "WHERE CODCOMISIONCLI = @CODCOMISION" & " ORDER BY LINEANUMERO"
        Try
            cmd.Connection = sqlc : cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCOMISION", CodComision)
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
    ''' Creates a header and its lines in one transaction and returns the new commission code. It
    ''' returns 0 when anything fails and the transaction is rolled back. detalles must have columns
    ''' Codigo and Comision, and its row order becomes the line order.
    ''' </summary>
    Function Insertar(ByVal CodCliente As Long, _
                      ByVal CodProducto As Long, _
                      ByVal CodEmpresa As Long, _
                      ByVal CodUsuario As Long, _
                      ByVal FecGra As Date, _
                      ByVal detalles As DataTable, _
                      ByVal Cabecera As String, _
                      ByVal DesCliente As String) As Long
        ser.Abrir(sqlc)
        'crear transaccion para el administrador
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarComisiones")
        ' The command is bound to the transaction here, so every statement below runs inside it,
        ' and the audit call receives it in that state.
        cmd.Connection = sqlc : cmd.Transaction = myTrans
        Dim Comision As Integer
        Dim strdetalle As String

        Try
            Dim i, j As Integer
            sql = ""
            ' The new code is the highest code over all companies plus 1, because the other
            ' queries filter by code only. For example, codes 1 to 7 give 8, and an empty table
            ' gives 1. The table is locked until commit so concurrent saves wait. The batch
            ' returns the code it used.
            sql = "DECLARE " & vbNewLine & _
                "  @COMISION INTEGER " & vbNewLine & _
                "SET @COMISION = (SELECT ISNULL(MAX(CODCOMISIONCLI),0) + 1 " & vbNewLine & _
                "                 FROM COMISIONCLIVENCAB WITH (UPDLOCK, HOLDLOCK) " & vbNewLine & _
                "                 )" & vbNewLine & _
                "INSERT INTO COMISIONCLIVENCAB(CODCOMISIONCLI, " & vbNewLine & _
                "                              CODCLIENTE, " & vbNewLine & _
                "                              CODEMPRESA, " & vbNewLine & _
                "                              CODUSUARIO, " & vbNewLine & _
                "                              FECGRA )" & vbNewLine & _
                " VALUES (@COMISION," & vbNewLine & _
                "         @CODCLIENTE, " & vbNewLine & _
                "         @CODEMPRESA, " & vbNewLine & _
                "         @CODUSUARIO, " & vbNewLine & _
                "         GETDATE() )" & vbNewLine & _
                "SELECT @COMISION AS COMISION "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODEMPRESA", CodEmpresa)
            cmd.Parameters.AddWithValue("@CODCLIENTE", CodCliente)
            cmd.Parameters.AddWithValue("@CODUSUARIO", CodUsuario)
            ' The batch inserts the header with FECGRA from the server clock and then selects the
            ' code it used, so a reader is needed to get that code back.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' This code is written into every line below, which ties the lines to the new
                ' header.
                Comision = CInt(dr("COMISION"))
                ' The reader is closed before the next ExecuteNonQuery. A connection can't run
                ' another command while a reader is open on it unless multiple active result sets
                ' are enabled.
                dr.Close()
            End If
            sql = ""


            ' Lines are numbered from 1 in table order, so three rows give LINEANUMERO 1, 2 and 3,
            ' the order DsRecorrerDetalle sorts by. An empty table inserts only the header.
            For i = 0 To detalles.Rows.Count - 1
                sql = "" : sql = "INSERT INTO COMISIONCLIVENDET(CODCOMISIONCLI, " & vbNewLine & _
                                 "                              CODPRODUCTO, " & vbNewLine & _
                                 "                              IMPORTE, " & vbNewLine & _
                                 "                              CODUSUARIO, " & vbNewLine & _
                                 "                              LINEANUMERO, " & vbNewLine & _
                                 "                              FECGRA) " & vbNewLine & _
                                 "                      VALUES(@CODCOMISION , " & vbNewLine & _
                                 "                              @CODPRODUCTO, " & vbNewLine & _
                                 "                              @IMPORTE, " & vbNewLine & _
                                 "                              @CODUSUARIO ," & vbNewLine & _
                                 "                              @LINEANUMERO, " & vbNewLine & _
                                 "                              GETDATE() )"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODCOMISION", Comision)
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codigo"))
                cmd.Parameters.AddWithValue("@IMPORTE", detalles.Rows(i)("Comision"))
                cmd.Parameters.AddWithValue("@CODUSUARIO", CodUsuario)
                cmd.Parameters.AddWithValue("@LINEANUMERO", i + 1)
                cmd.ExecuteNonQuery()
            Next

            For j = 0 To detalles.Rows.Count - 1
                ' Builds the audit text as " code ; commission - " for each row, so rows with
                ' codes 5 and 7 give two such pieces in a row. The variable starts as Nothing,
                ' which VB string concatenation treats as empty.
                strdetalle = strdetalle + " " + detalles.Rows(j)("Codigo").ToString + " ; " + detalles.Rows(j)("Comision") + " - "
            Next
            ' Parameters are cleared so the last line's values aren't passed along to the audit
            ' call.
            cmd.Parameters.Clear()
            ' Flags 1, 0, 0 mark an insert, while Modificar passes 0, 1, 0 and Eliminar 0, 0, 1.
            ' The audit call gets the command still bound to the open connection and transaction.
            auditoria.InsertarTabla(Cabecera, CodCliente.ToString & " " & DesCliente, strdetalle, 1, 0, 0, CodUsuario, CodEmpresa, cmd)
            myTrans.Commit()
            Return Comision
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolls back by the name given to BeginTransaction, undoing the header and any
                ' lines already written.
                myTrans.Rollback("InsertarComisiones")
            Catch ex1 As SqlException
                MsgBox(ex1.ToString)
                ' If the rollback itself fails, Return Nothing gives 0 for this Long function, the
                ' same as the failure result below.
                If Not myTrans.Connection Is Nothing Then
                    Return Nothing
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Replaces all lines of an existing commission in one transaction. It deletes every line for
    ''' the code and reinserts the rows of detalles, renumbered from 1, and leaves the header row as
    ''' it was. On success it returns CodComision converted to Boolean, so any nonzero code gives
    ''' True. On failure it rolls back and returns False.
    ''' </summary>
    Function Modificar(ByVal CodCliente As Long, _
                       ByVal CodComision As Long, _
                       ByVal CodProducto As Long, _
                       ByVal CodEmpresa As Long, _
                       ByVal CodUsuario As Long, _
                       ByVal FecGra As Date, _
                       ByVal detalles As DataTable, _
                       ByVal Cabecera As String, _
                       ByVal DesCliente As String) As Boolean
        ser.Abrir(sqlc)
        'crear transaccion para el administrador
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarAjuste")
        cmd.Connection = sqlc : cmd.Transaction = myTrans
        Dim strdetalle As String
        Try
            Dim i, j As Integer
            sql = ""
            sql = "DELETE FROM COMISIONCLIVENDET WHERE CODCOMISIONCLI = @CODCOMISION"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCOMISION", CodComision)
            cmd.ExecuteNonQuery()

            For i = 0 To detalles.Rows.Count - 1
                sql = "" : sql = "INSERT INTO COMISIONCLIVENDET(CODCOMISIONCLI, " & vbNewLine & _
                                 "                              CODPRODUCTO, " & vbNewLine & _
                                 "                              IMPORTE, " & vbNewLine & _
                                 "                              CODUSUARIO, " & vbNewLine & _
                                 "                              LINEANUMERO, " & vbNewLine & _
                                 "                              FECGRA) " & vbNewLine & _
                                 "                      VALUES(@CODCOMISION , " & vbNewLine & _
                                 "                              @CODPRODUCTO, " & vbNewLine & _
                                 "                              @IMPORTE, " & vbNewLine & _
                                 "                              @CODUSUARIO ," & vbNewLine & _
                                 "                              @LINEANUMERO, " & vbNewLine & _
                                 "                              GETDATE() )"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODCOMISION", CodComision)
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i)("Codigo"))
                cmd.Parameters.AddWithValue("@IMPORTE", detalles.Rows(i)("Comision"))
                cmd.Parameters.AddWithValue("@CODUSUARIO", CodUsuario)
                cmd.Parameters.AddWithValue("@LINEANUMERO", i + 1)
                cmd.ExecuteNonQuery()
            Next

            For j = 0 To detalles.Rows.Count - 1
                strdetalle = strdetalle + " " + detalles.Rows(j)("Codigo").ToString + " ; " + detalles.Rows(j)("Comision") + " - "
            Next
            cmd.Parameters.Clear()
            ' Flags 0, 1, 0 mark a modification, and the audit text lists only the new lines.
            auditoria.InsertarTabla(Cabecera, CodCliente.ToString & " " & DesCliente, strdetalle, 0, 1, 0, CodUsuario, CodEmpresa, cmd)
            myTrans.Commit()
            Return CodComision
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarAjuste")
            Catch ex1 As SqlException
                MsgBox(ex1.ToString)
                ' Return Nothing here gives False, the same as the result below.
                If Not myTrans.Connection Is Nothing Then
                    Return Nothing
                End If
            End Try
            Return False
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Removes a commission, lines first and header second. The audit call runs before both deletes
    ''' on the same transaction-bound command, so a failure in any step rolls back the deletes.
    ''' detalles only feeds the audit text, and the deletes use CodComision alone. Returns True on
    ''' commit and False after a rollback.
    ''' </summary>
    Function Eliminar(ByVal CodCliente As Long,
                      ByVal CodComision As Long, _
                      ByVal CodProducto As Long, _
                      ByVal CodEmpresa As Long, _
                      ByVal CodUsuario As Long, _
                      ByVal detalles As DataTable, _
                      ByVal Cabecera As String, _
                      ByVal DesCliente As String) As Boolean
        ser.Abrir(sqlc)
        'crear transaccion para el administrador
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarComision")
        cmd.Connection = sqlc : cmd.Transaction = myTrans
        Dim strdetalles As String
        Try
            Dim i As Integer
            ' Builds the same " code ; commission - " text as Insertar from the rows the caller
            ' passes, which describe what is being deleted.
            For i = 0 To detalles.Rows.Count - 1
                strdetalles = strdetalles + " " + detalles.Rows(i)("Codigo").ToString + " ; " + detalles.Rows(i)("Comision") + " - "
            Next
            cmd.Parameters.Clear()
            auditoria.InsertarTabla(Cabecera, CodCliente.ToString & " " & DesCliente, strdetalles, 0, 0, 1, CodUsuario, CodEmpresa, cmd)

            sql = ""
            sql = "DELETE FROM COMISIONCLIVENDET WHERE CODCOMISIONCLI = @CODCOMISION"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCOMISION", CodComision)
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM COMISIONCLIVENCAB WHERE CODCOMISIONCLI = @CODCOMISION"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCOMISION", CodComision)
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarComision")
            Catch ex1 As SqlException
                ' Unlike the other write methods, a failed rollback here shows no message; either
                ' way the result is False.
                If Not myTrans.Connection Is Nothing Then
                    Return Nothing
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Function EliminarDetalle(ByVal CodCliente As Long, _
                             ByVal CodComision As Long, _
                             ByVal CodProducto As Long) As Boolean
        ser.Abrir(sqlc)
        'crear transaccion para el administrador
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarComision")
        cmd.Connection = sqlc : cmd.Transaction = myTrans
        Dim strDetalleantes As String
        Try
            sql = ""
            sql = "DELETE FROM COMISIONCLIVENDET WHERE CODCOMISIONCLI = @CODCOMISION" & _
                  "                              AND   CODPRODUCTO = @CODPRODUCTO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCOMISION", CodComision)
            cmd.Parameters.AddWithValue("@CODPRODUCTO", CodProducto)
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarComision")
            Catch ex1 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return Nothing
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Function CargarDetalle(ByVal CodCliente As Long, _
                           ByVal CodComision As Long, _
                           ByVal CodProducto As Long, _
                           ByVal Comision As Long, _
                           ByVal CodUsuario As Long, _
                           ByVal i As Integer, fecha As Date) As Boolean
        ser.Abrir(sqlc)
        'crear transaccion para el administrador
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CargarDetalle")
        cmd.Connection = sqlc : cmd.Transaction = myTrans
        Dim strdetalle As String
        Try
            sql = ""
            sql = "INSERT INTO COMISIONCLIVENDET(CODCOMISIONCLI, " & vbNewLine & _
                  "                              CODPRODUCTO, " & vbNewLine & _
                  "                              IMPORTE, " & vbNewLine & _
                  "                              CODUSUARIO, " & vbNewLine & _
                  "                              LINEANUMERO, " & vbNewLine & _
                  "                              FECGRA) " & vbNewLine & _
                  "                      VALUES(@CODCOMISION , " & vbNewLine & _
                  "                             @CODPRODUCTO, " & vbNewLine & _
                  "                             @IMPORTE, " & vbNewLine & _
                  "                             @CODUSUARIO ," & vbNewLine & _
                  "                             @LINEANUMERO, " & vbNewLine & _
                  "                              GETDATE() )"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCOMISION", CodComision)
            cmd.Parameters.AddWithValue("@CODPRODUCTO", CodProducto)
            cmd.Parameters.AddWithValue("@IMPORTE", Comision)
            cmd.Parameters.AddWithValue("@CODUSUARIO", CodUsuario)
            cmd.Parameters.AddWithValue("@LINEANUMERO", i + 1)
            cmd.ExecuteNonQuery()
            ' Even a single insert gets a commit, so a failure falls to the rollback below and the
            ' method returns False.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("CargarDetalle")
            Catch ex1 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return Nothing
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
