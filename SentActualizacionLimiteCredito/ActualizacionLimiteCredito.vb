' Changes client rows in CLIENTES in two ways: it reassigns one client's seller, or it sets or
' raises the credit limits of a company's clients joined to VENDEDOR, then counts the rows that
' match. Each public method opens connections through ABD and runs one statement in a
' ReadCommitted transaction named "actualiza" on cnn. It commits, then closes both connections in
' Finally. The two credit-limit methods build the same WHERE clause twice. One copy is for the
' UPDATE and one is for a COUNT(*) query run through contar. The connection, command text and
' reader are instance fields reused by every call.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports BD.ABD
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports SentSaldoCliente.SaldoCliente
Imports System.Globalization


Public Class ActualizacionLimiteCredito
    Dim sql As String
    Dim sql2 As String
    Dim cmd As SqlCommand
    Dim cmdc2 As SqlCommand
    Dim dr2 As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim cnn2 As SqlConnection
    Dim ser As New ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncionC As New Funcion.Cadenas
    Dim sentsaldocliente As New SentSaldoCliente.SaldoCliente
    Dim codA As Int64
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim productos As DataTable
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
    Dim cantidad, costo, costopromedio As Decimal

    ''' <summary>
    ''' Sets CODVENDEDOR for one client and returns 1 after commit. The nada argument is not read.
    ''' </summary>
    Public Function actualizaClienteInactivosIndividual(codVendedor As Int64, CodCliente As Int64, nada As Int64) As Int64
    
    ser = New ABD
            cnn = New SqlConnection()
            cnn = ser.Abrir

            ser = New ABD
            cnn2 = New SqlConnection()
            cnn2 = ser.Abrir

            Dim cmd = cnn.CreateCommand()
            ' This local shadows the myTrans field. The name "actualiza" given here is the
            ' savepoint name that Rollback is later called with.
            Dim myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "actualiza")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            b = Now
            strFecha = b

            Try

                ' Both codes are Int64, so they are concatenated into the SQL as plain digits.
                sql = "" + _
                "update CLIENTES  set CODVENDEDOR = " & codVendedor & "  where CODCLIENTE= " & CodCliente & " "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                myTrans.Commit()
                Return 1
            Catch ex As Exception
                MsgBox(ex.ToString)
                Try
                    myTrans.Rollback("actualiza")
                Catch exRoll As SqlException
                    ' Returns 0 when rollback fails because the transaction has already lost its
                    ' connection. Any other failure path reaches End Function, which also returns
                    ' the Int64 default of 0.
                    If (myTrans.Connection Is Nothing) Then
                        Return 0
                    End If
                End Try
            Finally
                ser.Cerrar(cnn)
                ser.Cerrar(cnn2)
            End Try

    End Function

    ''' <summary>
    ''' modo 0 sets every matching LIMCREDITO to aprocesar. modo 1 raises it by aprocesar percent.
    ''' Both round to CanDecimales. Any other modo leaves sql empty, so ExecuteNonQuery throws and
    ''' the method returns 1000000001.
    ''' </summary>
    Public Function actualizaClientesInactivos(CodEmpresa As Int64, aprocesar As String, modo As Integer, CanDecimales As Integer, Optional CondicionTipoCliente As String = "", Optional condiciones As String = "") As Int64
        ser = New ABD
        cnn = New SqlConnection()
        cnn = ser.Abrir

        ser = New ABD
        cnn2 = New SqlConnection()
        cnn2 = ser.Abrir

        Dim cmd = cnn.CreateCommand()
        Dim myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "actualiza")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Now
        strFecha = b

        Try
            sql = ""
            Select Case modo
                Case 0
                    ' CondicionTipoCliente and condiciones are appended verbatim after the join
                    ' condition. They must therefore begin with a connector such as " AND ", and
                    ' they can use the aliases C and VN.
                    sql = "" + _
                            "UPDATE CLIENTES SET LIMCREDITO = round(@aprocesar," & CanDecimales & ") " + _
                            "FROM CLIENTES C, VENDEDOR VN " + _
                            "WHERE C.CODEMPRESA = " & CodEmpresa & " AND C.CODVENDEDOR = VN.CODVENDEDOR "
                    ' Parsing uses the invariant culture without AllowThousands, so "12.5" gives
                    ' 12.5. "12,5" throws FormatException, which lands in the Catch and returns
                    ' 1000000001.
                    cmd.Parameters.AddWithValue("@aprocesar", Decimal.Parse(aprocesar, NumberStyles.Float, CultureInfo.InvariantCulture))
                    If CondicionTipoCliente <> "" Then
                        sql = sql + CondicionTipoCliente
                    End If
                    If condiciones <> "" Then
                        sql = sql + condiciones
                    End If

                Case 1
                    ' Example: LIMCREDITO 1000, aprocesar "10", CanDecimales 0 gives 1000 +
                    ' round(1000 * 10 / 100, 0) = 1100.
                    sql = "" + _
                            "UPDATE CLIENTES SET LIMCREDITO =  LIMCREDITO + round(((LIMCREDITO * @aprocesar) / 100)," & CanDecimales & ") " + _
                            "FROM CLIENTES C, VENDEDOR VN " + _
                            "WHERE C.CODEMPRESA = " & CodEmpresa & " AND C.CODVENDEDOR = VN.CODVENDEDOR "
                    cmd.Parameters.AddWithValue("@aprocesar", Decimal.Parse(aprocesar, NumberStyles.Float, CultureInfo.InvariantCulture))
                    If CondicionTipoCliente <> "" Then
                        sql = sql + CondicionTipoCliente
                    End If
                    If condiciones <> "" Then
                        sql = sql + condiciones
                    End If


            End Select

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The update is committed before the count runs. If the count then fails, Rollback
            ' throws on the finished transaction. Its Connection is Nothing after commit, so
            ' 1000000001 is returned, but the new limits stay in place.
            myTrans.Commit()

             
            sql2 = ""
            ' The count repeats the UPDATE's join and filters. It reports how many rows match now,
            ' not the row total from ExecuteNonQuery, which is ignored.
            sql2 = "SELECT COUNT(*) AS CONTAR " + _
                    "FROM CLIENTES C, VENDEDOR VN " + _
                    "WHERE C.CODEMPRESA = " & CodEmpresa & " AND C.CODVENDEDOR = VN.CODVENDEDOR "
            If CondicionTipoCliente <> "" Then
                sql2 = sql2 + CondicionTipoCliente
            End If
            If condiciones <> "" Then
                sql2 = sql2 + condiciones
            End If
            ' contar opens a separate connection. The reader it returns owns that connection and
            ' releases it when dr2 is closed in Finally.
            dr2 = contar(sql2)
            Dim elementos As Long
            While dr2.Read
                ' COUNT(*) yields exactly one row. The Object value is converted implicitly to
                ' Long, and elementos stays 0 if nothing is read.
                elementos = dr2.Item("CONTAR")
            End While
            Return elementos
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("actualiza")
            Catch exRoll As Exception
                If (myTrans.Connection Is Nothing) Then
                    Return 1000000001
                End If
            End Try
            ' 1000000001 acts as the failure value. It lets callers tell an error apart from a
            ' real count, including a count of 0.
            Return 1000000001
        Finally
            ' Closing the reader also closes contar's connection, because it was opened with
            ' CommandBehavior.CloseConnection.
            If dr2 IsNot Nothing Then dr2.Close()
            ser.Cerrar(cnn)
            ser.Cerrar(cnn2)
        End Try
    End Function

    ''' <summary>
    ''' Has the same statements, parameters, commit order and return values as
    ''' actualizaClientesInactivos. A change to either method's SQL or error handling has to be
    ''' repeated in the other to keep them equivalent.
    ''' </summary>
    Public Function actualizaLimiteCredito(CodEmpresa As Int64, aprocesar As String, modo As Integer, CanDecimales As Integer, Optional CondicionTipoCliente As String = "", Optional condiciones As String = "") As Int64
        ser = New ABD
        cnn = New SqlConnection()
        cnn = ser.Abrir

        ser = New ABD
        cnn2 = New SqlConnection()
        cnn2 = ser.Abrir

        Dim cmd = cnn.CreateCommand()
        Dim myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "actualiza")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Now
        strFecha = b

        Try
            sql = ""
            Select Case modo
                Case 0
                    sql = "" + _
                            "UPDATE CLIENTES SET LIMCREDITO = round(@aprocesar," & CanDecimales & ") " + _
                            "FROM CLIENTES C, VENDEDOR VN " + _
                            "WHERE C.CODEMPRESA = " & CodEmpresa & " AND C.CODVENDEDOR = VN.CODVENDEDOR "
                    cmd.Parameters.AddWithValue("@aprocesar", Decimal.Parse(aprocesar, NumberStyles.Float, CultureInfo.InvariantCulture))
                    If CondicionTipoCliente <> "" Then
                        sql = sql + CondicionTipoCliente
                    End If
                    If condiciones <> "" Then
                        sql = sql + condiciones
                    End If

                Case 1
                    sql = "" + _
                            "UPDATE CLIENTES SET LIMCREDITO =  LIMCREDITO + round(((LIMCREDITO * @aprocesar) / 100)," & CanDecimales & ") " + _
                            "FROM CLIENTES C, VENDEDOR VN " + _
                            "WHERE C.CODEMPRESA = " & CodEmpresa & " AND C.CODVENDEDOR = VN.CODVENDEDOR "
                    cmd.Parameters.AddWithValue("@aprocesar", Decimal.Parse(aprocesar, NumberStyles.Float, CultureInfo.InvariantCulture))
                    If CondicionTipoCliente <> "" Then
                        sql = sql + CondicionTipoCliente
                    End If
                    If condiciones <> "" Then
                        sql = sql + condiciones
                    End If


            End Select

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()

             
            sql2 = ""
            sql2 = "SELECT COUNT(*) AS CONTAR " + _
                    "FROM CLIENTES C, VENDEDOR VN " + _
                    "WHERE C.CODEMPRESA = " & CodEmpresa & " AND C.CODVENDEDOR = VN.CODVENDEDOR "
            If CondicionTipoCliente <> "" Then
                sql2 = sql2 + CondicionTipoCliente
            End If
            If condiciones <> "" Then
                sql2 = sql2 + condiciones
            End If
            dr2 = contar(sql2)
            Dim elementos As Long
            While dr2.Read
                elementos = dr2.Item("CONTAR")
            End While
            Return elementos
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("actualiza")
            Catch exRoll As Exception
                If (myTrans.Connection Is Nothing) Then
                    Return 1000000001
                End If
            End Try
            Return 1000000001
        Finally
            If dr2 IsNot Nothing Then dr2.Close()
            ser.Cerrar(cnn)
            ser.Cerrar(cnn2)
        End Try

    End Function

    ''' <summary>
    ''' Runs any query text on a fresh connection and returns the open reader without reading it.
    ''' The caller owns the reader and must close it, since closing it is the only thing that frees
    ''' the connection. The command is stored in the shared cmd field.
    ''' </summary>
    Public Function contar(ByVal Sentencia_sql As String) As SqlDataReader

        Dim serLocal As New BD.ABD
        Dim sqlCon As New SqlConnection
        serLocal = New BD.ABD
        ' The connection is opened through the class-level ser, the same ABD instance the calling
        ' method last assigned.
        sqlCon = ser.Abrir
        Dim dr As SqlDataReader
        Dim sql As String = ""
        sql = Sentencia_sql
        Try
            cmd = New SqlCommand(sql, sqlCon)
            ' With CloseConnection, the reader's Close also closes sqlCon. The empty Finally
            ' leaves both open for the caller.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

End Class
