' Stores, changes, deletes and reads promotion rows in the PROMOCION table, along with related
' price data. Insertar, Modificar and Eliminar each open sqlc and start a named transaction on it.
' They run their statements through the shared cmd and then hand that same cmd to
' objAuditoria.InsertarTabla, so the audit write joins the transaction and its failure rolls the
' change back. Most readers fill DataTable fields that are cleared and reused, so each call
' returns the same table instance with new rows. drPromocion instead opens its own connection cnn
' and returns a live reader. All methods share cmd, sql, da and dr, so one instance serves one
' call at a time.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports SentAuditoria
Imports Microsoft.VisualBasic
Imports BD


Public Class Sentpromocion

    Private objFuncion As New Funcion.Funcion
    Private objAuditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' drPromocion replaces this instance with a new one, and every later call on this object then
    ''' uses the replacement.
    ''' </summary>
    Private ser As New BD.ABD

    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private cnn As SqlConnection
    Private cnn2 As SqlConnection
    ''' <summary>
    ''' dtCodigo, dtDescripcion and dt are created once and only have their rows cleared before each
    ''' fill, so columns from the first fill persist and callers holding an earlier result see it
    ''' change.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private dr2 As SqlDataReader

    Private da As SqlDataAdapter
    Private dt As New DataTable("RESULTADO")

    ''' <summary>
    ''' cmd and sqlc are built once here and reused by every method. The exception is drPromocion,
    ''' which swaps cmd for a command bound to cnn. Later methods reset cmd.Connection and, where
    ''' needed, cmd.Transaction, so they work after that swap.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns True only after the insert and its audit row are committed together. It returns
    ''' False when either statement throws, after rolling back.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, _
                            ByVal numPromocion As String, _
                            ByVal codproducto As String, _
                            ByVal codListaPrecio As String, _
                            ByVal porcenDescuento As String, _
                            ByVal LimiteDescuento As String, _
                            ByVal Saldo As String, _
                            ByVal Cantidad As String, _
                            ByVal fechadesde As String, _
                            ByVal fechahasta As String, _
                            ByVal Indefinido As Integer, _
                            ByVal Estado As Integer, _
                            ByVal codUsuario As Long, _
                            ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPROMOCION")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        porcenDescuento = porcenDescuento
        ' Turns a decimal comma into a point so SQL Server can convert the text parameter to a
        ' number. For example, "12,5" becomes "12.5". Texts that already use a point pass through
        ' unchanged.
        porcenDescuento = porcenDescuento.Replace(",", ".")

        LimiteDescuento = LimiteDescuento
        LimiteDescuento = LimiteDescuento.Replace(",", ".")

        Saldo = Saldo
        Saldo = Saldo.Replace(",", ".")

        ' A Visual Basic True converted to Integer is -1, so a checked flag arriving as -1 is
        ' stored as 1. Zero and every other value are written as received.
        If Indefinido = -1 Then
            Indefinido = 1
        End If

        If Estado = -1 Then
            Estado = 1
        End If

        Try
            sql = ""

            ' The new key is computed inside the same batch as the insert. UPDLOCK with HOLDLOCK
            ' keeps the locked range until commit, so two concurrent inserts cannot both read the
            ' same maximum. With a current maximum of 41 the row gets 42, and an empty table gives
            ' 1. The maximum is taken over the whole table, not per CODEMPRESA. UTILIZADO_DESC
            ' starts at 0.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODPROMOCION), 0) + 1 FROM PROMOCION WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
                  "INSERT INTO PROMOCION(CODPROMOCION,NUMPROMOCION,CODPRODUCTO,CODLISTA,PORCEN_DESC,TOTAL_LIM_DESC,UTILIZADO_DESC,SALDO_DESC,FECHA_INICIO,FECHA_FIN ,INDEFINIDO,ESTADO,CANTIDAD,CODUSUARIO,CODEMPRESA,CODSUCURSAL,FECGRA) " & vbCrLf & _
                  "VALUES(@CODIGO, @NUMPROMOCION, @CODPRODUCTO, @CODLISTA,@PORCEN_DESC,@TOTAL_LIM_DESC,0,@SALDO_DESC," & vbCrLf & _
                  " @FECHA_INICIO,@FECHA_FIN, " & Indefinido & ", " & vbCrLf & _
                  "" & Estado & ",@CANTIDAD," & codUsuario & "," & codEmpresa & "," & codSucursal & ",GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing value given to AddWithValue leaves the parameter unsupplied and makes the
            ' command fail, so the promotion number and the dates are replaced with an empty
            ' string when missing.
            cmd.Parameters.AddWithValue("@NUMPROMOCION", If(numPromocion, ""))
            cmd.Parameters.AddWithValue("@CODPRODUCTO", codproducto)
            cmd.Parameters.AddWithValue("@CODLISTA", codListaPrecio)
            cmd.Parameters.AddWithValue("@PORCEN_DESC", porcenDescuento)
            cmd.Parameters.AddWithValue("@TOTAL_LIM_DESC", LimiteDescuento)
            cmd.Parameters.AddWithValue("@SALDO_DESC", Saldo)
            cmd.Parameters.AddWithValue("@FECHA_INICIO", If(fechadesde, ""))
            cmd.Parameters.AddWithValue("@FECHA_FIN", If(fechahasta, ""))
            cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before the audit call, so InsertarTabla receives cmd with the
            ' open transaction but no leftover parameters.
            cmd.Parameters.Clear()

            ' The flags 1,0,0 here become 0,1,0 in Modificar and 0,0,1 in Eliminar. The
            ' description text is built from the raw inputs after the comma-to-point replacement.
            objAuditoria.InsertarTabla("PROMOCION", numPromocion, "LISTA DE PRECIO " & codListaPrecio & " PRODUCTO:  " & codproducto & " LIMITE " & LimiteDescuento & " ", 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The rollback uses the same name given to BeginTransaction. If the rollback
                ' itself throws, both branches of the inner handler end in returning False.
                myTrans.Rollback("InsertarPROMOCION")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after either Return, so the connection is handed to Cerrar and the parameters
            ' are cleared on success and on failure.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Only the discount percentage, branch, limit, dates, INDEFINIDO and ESTADO are written.
    ''' Saldo, Cantidad, product and price list appear only in the audit text. The rows are matched
    ''' by codPromocion.
    ''' </summary>
    Public Function Modificar(ByVal codSucursal As Long, _
                              ByVal codPromocion As String, _
                              ByVal codproducto As String, _
                              ByVal codListaPrecio As String, _
                              ByVal porcenDescuento As String, _
                              ByVal LimiteDescuento As String, _
                              ByVal Saldo As String, _
                              ByVal Cantidad As String, _
                              ByVal fechadesde As String, _
                              ByVal fechahasta As String, _
                              ByVal Indefinido As Integer, _
                              ByVal Estado As Integer, _
                              ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPROMOCION")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        porcenDescuento = porcenDescuento
        porcenDescuento = porcenDescuento.Replace(",", ".")

        LimiteDescuento = LimiteDescuento
        LimiteDescuento = LimiteDescuento.Replace(",", ".")

        Saldo = Saldo
        Saldo = Saldo.Replace(",", ".")

        If Indefinido = -1 Then
            Indefinido = 1
        End If

        If Estado = -1 Then
            Estado = 1
        End If

        Try
            sql = ""

            sql = "UPDATE PROMOCION " & vbCrLf & _
                  "SET  PORCEN_DESC = @PORCEN_DESC,CODSUCURSAL = " & codSucursal & ", " & vbCrLf & _
                  "TOTAL_LIM_DESC =@TOTAL_LIM_DESC, FECHA_INICIO = @FECHA_INICIO, FECHA_FIN = @FECHA_FIN, INDEFINIDO = " & Indefinido & ",ESTADO = " & Estado & "" & vbCrLf & _
                  "WHERE CODPROMOCION = @CODPROMOCION"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PORCEN_DESC", porcenDescuento)
            cmd.Parameters.AddWithValue("@TOTAL_LIM_DESC", LimiteDescuento)
            cmd.Parameters.AddWithValue("@FECHA_INICIO", If(fechadesde, ""))
            cmd.Parameters.AddWithValue("@FECHA_FIN", If(fechahasta, ""))
            cmd.Parameters.AddWithValue("@CODPROMOCION", codPromocion)
            cmd.ExecuteNonQuery()

            sql = ""

            ' The procedure call reuses @CODPROMOCION, which is still attached from the UPDATE
            ' because the parameters are not cleared between the two ExecuteNonQuery calls.
            ' Clearing them earlier would leave the procedure's argument unsupplied.
            sql = "EXEC P_ACTUALIZAR_DISPONIBLE_EN_PROMOCION @CODPROMOCION"

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            objAuditoria.InsertarTabla("PROMOCION", codPromocion, "LISTA DE PRECIO " & codListaPrecio & " PRODUCTO:  " & codproducto & " LIMITE " & LimiteDescuento & " ", 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPROMOCION")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Eliminar, a failure here is also shown in a message box before
            ' returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' DESCUENTO is used only in the audit text. If no row has the given code, the DELETE affects
    ''' zero rows, yet the audit is still written, the transaction commits and True is returned.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, _
                             ByVal DESCUENTO As Decimal, _
                             ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPROMOCION")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM  PROMOCION WHERE CODPROMOCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            objAuditoria.InsertarTabla("PROMOCION", codigo, "PORCENTAJE DE DESCUENTO " & DESCUENTO & " ", 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPROMOCION")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' The argument is compared with CODEMPRESA, so the result lists every promotion code of one
    ''' company in ascending order. Errors are swallowed, and the caller then gets an empty table or
    ''' whatever was filled before the failure.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODPROMOCION as CODPROMOCION FROM PROMOCION WHERE CODEMPRESA = " & codigo & " ORDER BY CODPROMOCION "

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
    ''' Returns the highest promotion code for the company, or 0 when it has none, converted from
    ''' Long to text. Because Insertar takes the maximum across all companies, this value plus one
    ''' is not always the code the next insert receives.
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        ser.Abrir(sqlc)
        sql = ""

        sql = ""
        sql = "SELECT  ISNULL(MAX(CODPROMOCION), 0) AS ULTIMO FROM PROMOCION WHERE CODEMPRESA = " & codEmpresa & ""
        Dim Resultado As Long

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            dr = cmd.ExecuteReader
            ' The aggregate yields one row, so the loop assigns once. If execution throws,
            ' Resultado stays 0 after the error is shown.
            While dr.Read
                Resultado = dr.Item("ULTIMO")
            End While

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' dr is a field and may still hold a reader from an earlier call, so it is closed only
            ' when set.
            If Not dr Is Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return Resultado
    End Function

    ''' <summary>
    ''' GROUP BY CODPROMOCION with MAX over each joined column collapses the join into one row per
    ''' code. Because the joins are inner, a promotion whose product, price list or branch is
    ''' missing returns no row. Dates come back as dd/mm/yyyy text through style 103.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT ISNULL(PRO.CODPROMOCION,0) AS CODPROMOCION, " & vbCrLf & _
              "ISNULL(MAX(RTRIM(PRO.NUMPROMOCION)), '') AS NUMPROMOCION," & vbCrLf & _
              "ISNULL(MAX(RTRIM(P.CODPRODUCTO)), 0) AS CODPRODUCTO," & vbCrLf & _
              "ISNULL(MAX(RTRIM(P.CODIGOBARRA)), '') AS CODIGOBARRA, ISNULL(MAX(RTRIM(P.DESPRODUCTO)), '') AS DESPRODUCTO," & vbCrLf & _
              "ISNULL(MAX(RTRIM(LP.CODLISTA)), 0) AS CODLISTA," & vbCrLf & _
              "ISNULL(MAX(RTRIM(LP.NUMLISTA)), '') AS NUMLISTA, ISNULL(MAX(RTRIM(LP.DESLISTA)), '') AS DESLISTA," & vbCrLf & _
              "ISNULL(MAX(CONVERT(VARCHAR(10),PRO.FECHA_INICIO,103)), '') AS FECHAINICIO," & vbCrLf & _
              "ISNULL(MAX(CONVERT(VARCHAR(10),PRO.FECHA_FIN,103)), '') AS FECHAFIN," & vbCrLf & _
              "ISNULL(MAX(PRO.PORCEN_DESC), 0) AS PORCENTAJE," & vbCrLf & _
              "ISNULL(MAX(PRO.TOTAL_LIM_DESC), 0) AS LIMITE," & vbCrLf & _
              "ISNULL(MAX(PRO.UTILIZADO_DESC), 0) AS UTILIZADO," & vbCrLf & _
              "ISNULL(MAX(PRO.SALDO_DESC), 0) AS SALDO," & vbCrLf & _
              "ISNULL(MAX(PRO.INDEFINIDO), 0) AS INDEFINIDO, ISNULL(MAX(PRO.ESTADO), 0) AS ESTADO," & vbCrLf & _
              "ISNULL(MAX(PRO.CANTIDAD), 0) AS CANTIDAD," & vbCrLf & _
              "ISNULL(MAX(PRO.CODSUCURSAL), 0) AS CODSUCURSAL, ISNULL(MAX(RTRIM(S.NUMSUCURSAL)), '') AS NUMSUCURSAL, ISNULL(MAX(RTRIM(S.DESSUCURSAL)), '') AS DESSUCURSAL " & vbCrLf & _
              "FROM PROMOCION PRO" & vbCrLf & _
              "INNER JOIN PRODUCTOS P ON PRO.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
              "INNER JOIN TIPOLISTA LP ON PRO.CODLISTA = LP.CODLISTA " & vbCrLf & _
              "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PRO.CODSUCURSAL " & vbCrLf & _
              "WHERE CODPROMOCION = " & codigo & " GROUP BY CODPROMOCION ORDER BY CODPROMOCION"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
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
    ''' This method opens its own connection and returns the reader still open on it. The caller
    ''' must read and close the reader; closing the reader also closes cnn. When the query fails,
    ''' cnn is closed and the function returns Nothing.
    ''' </summary>
    Public Function drPromocion(ByVal codigoProducto As Long, ByVal codigoLista As Long, ByVal codsucursal As Long, ByVal codempresa As Long) As SqlDataReader

        ' ser.Abrir() is called without an argument here and returns the connection, which becomes
        ' the reader's connection. CommandBehavior.CloseConnection ties it to the reader.
        ser = New BD.ABD
        cnn = ser.Abrir()

        sql = ""

        ' Every promotion for the product, list, company and branch is returned in code order. No
        ' filter on ESTADO, INDEFINIDO or the dates is applied, so the reader's consumer must
        ' evaluate those columns.
        sql = " SELECT ISNULL(P.CODPROMOCION,0) AS CODPROMO, ISNULL(P.ESTADO,0) AS ESTADO," & vbCrLf & _
              " ISNULL(P.INDEFINIDO,0) AS INDEFINIDO," & vbCrLf & _
              " ISNULL(P.CANTIDAD,0) AS CANTIDAD," & vbCrLf & _
              " ISNULL(CONVERT(VARCHAR(10),P.FECHA_INICIO,103), '') AS FECHAINICIO," & vbCrLf & _
              " ISNULL(CONVERT(VARCHAR(10),P.FECHA_FIN,103), '') AS FECHAFIN," & vbCrLf & _
              " ISNULL(P.SALDO_DESC,0) AS SALDO," & vbCrLf & _
              " ISNULL(P.PORCEN_DESC,0) AS PORCENTAJE" & vbCrLf & _
              " FROM PROMOCION P " & vbCrLf & _
              " WHERE P.CODPRODUCTO = " & codigoProducto & " " & vbCrLf & _
              " AND P.CODLISTA = " & codigoLista & " " & _
              " AND P.CODEMPRESA = " & codempresa & " " & _
              " AND P.CODSUCURSAL = " & codsucursal & " " & vbCrLf & _
              " order by P.CODPROMOCION "

        Try
            cmd = New SqlCommand(sql, cnn)
            ' CommandTimeout is in seconds, so 5000 allows well over an hour before the query is
            ' abandoned.
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr

        Catch ex As Exception
            cnn.Close()
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Returns the price rows for one product, company and price list. Errors are shown and leave
    ''' the table empty or partly filled.
    ''' </summary>
    Public Function CargarPrecio(ByVal codproducto As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long, ByVal codlista As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' PRECIOVENTABRUTO comes back as a constant zero, since the query computes no gross price.
        ' The list is joined twice: TC for the row's own list and LB for CODLISTABASE, giving
        ' NUMLISTA and NUMLISTA1.
        sql = "SELECT PR.CODLISTA, RTRIM(TC.NUMLISTA) AS NUMLISTA, " & vbCrLf & _
              "RTRIM(TC.DESLISTA) AS DESLISTA, " & vbCrLf & _
              "PR.CODSUCURSAL,RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & vbCrLf & _
              "PR.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA,  RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
              "PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD,RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, " & vbCrLf & _
              "PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
              "PR.CODUSUARIO, PR.CODEMPRESA, " & vbCrLf & _
              "PR.PRECIOVENTA AS PRECIOVENTANETO, " & vbCrLf & _
              "0.00000 AS PRECIOVENTABRUTO, " & vbCrLf & _
              "I.COHEFICIENTE AS COHEFICIENTE, " & vbCrLf & _
              "PR.FECGRA, M.DECIMALES,RTRIM(LB.NUMLISTA) AS NUMLISTA1,ISNULL(RTRIM(LB.DESLISTA),'') AS DESLISTA1,PR.PORCENTAJE, ISNULL(PR.REDONDEO,0) AS REDONDEO, " & vbCrLf & _
              "TP.NUMTIPOCLIENTE, TP.DESTIPOCLIENTE " & vbCrLf & _
              "FROM PRECIO PR INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
              "LEFT OUTER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & vbCrLf & _
              "LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & vbCrLf & _
              "LEFT OUTER JOIN PRECIOPRIORIDAD PP ON PR.CODPRIORIDAD = PP.CODPRIORIDAD " & vbCrLf & _
              "LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf & _
              "LEFT OUTER JOIN IVA I ON PO.CODIVA = I.CODIVA " & vbCrLf & _
              "LEFT OUTER JOIN TIPOLISTA LB ON PR.CODLISTABASE = LB.CODLISTA " & vbCrLf & _
              "LEFT OUTER JOIN TIPOCLIENTE TP ON TP.CODTIPOCLIENTE = PR.CODTIPOCLIENTE " & vbCrLf & _
              "WHERE PR.CODPRODUCTO = " & codproducto & " AND PR.CODEMPRESA = " & empcodigo & " AND TC.CODLISTA = " & codlista & " " & vbCrLf

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

End Class
