''' <summary>
''' Stores, changes, deletes and reads rows of the VentasConfig table for a company, using a
''' database helper (ser) to open and close connections and a function helper (sentFuncion) for the
''' next code and the limit-control priority calls. Each writing method opens its own connection and
''' starts a named ReadCommitted transaction. It then binds most values as parameters, runs one
''' statement, and either commits and returns True or rolls back and returns False. The reading
''' methods fill a DataSet through a data adapter and return it. Connection, transaction, SQL text,
''' adapter and DataSet live in shared fields that every call overwrites, so overlapping calls on
''' one instance would replace each other's state.
''' </summary>
Public Class frmVentasConfig
    Dim sql As String
    ''' <summary>
    ''' Abrir hands back the connection each method works on, and Cerrar closes it in each method's
    ''' Finally block.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Used only by Insertar, for the next configuration code and the limit-control priority calls.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Reassigned at the start of every method, so it refers only to the connection of the latest
    ''' call.
    ''' </summary>
    Dim cnn As SqlClient.SqlConnection
    ''' <summary>
    ''' Holds the transaction of the latest write; its name is repeated in the matching Rollback
    ''' call.
    ''' </summary>
    Dim myTrans As SqlClient.SqlTransaction

    'Variable para la busqueda utilizando el DEClaralbpckup
    Dim CodVentasConfig As String

    '***********************************************************************************************************************

    '       INICIO DE FUNCION PARA INSERCION
    '
    '***********************************************************************************************************************
    Public Function Insertar(ByVal vencimiento_de_Factura As String, ByVal Porciento_de_Descuento As String, ByVal Control_de_Limite As String, ByVal modifica_precio As String, ByVal stock_negativo As String, ByVal inicioOFERTA As String, ByVal finOFERTA As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal Migrar As String, ByVal IndicadorPresencia As Short, ByVal TipoTransaccion As Short) As Boolean
        ' The new connection is replaced at once by Abrir's, which BeginTransaction needs open;
        ' these steps sit outside the Try, so a failure here reaches the caller as an exception
        ' instead of False.
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVentasConfig")

        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
        ' The new CodConfig is the highest existing code plus one, e.g. highest 7 gives 8; Maximo
        ' is not passed this transaction, and an error there lands in the Catch and yields False.
        Dim Max As Long

        'Para obtener maximo codigo de la entidad VentasConfig
        Max = sentFuncion.Maximo("CodConfig", "VentasConfig") + 1
        'FECHAS DE LA OFERTA

        If inicioOFERTA <> "" Then
            ' An empty offer start date is stored as NULL rather than as empty text.
            cmd.Parameters.AddWithValue("@INICIOOFERTA", inicioOFERTA)
        Else
            cmd.Parameters.AddWithValue("@INICIOOFERTA", DBNull.Value)
        End If

        ' Same rule for the end date: empty means NULL.
        If finOFERTA <> "" Then
            cmd.Parameters.AddWithValue("@FINOFERTA", finOFERTA)
        Else
            cmd.Parameters.AddWithValue("@FINOFERTA", DBNull.Value)
        End If

        ' When limit control comes in as "1" and ExistePrioridad reports True for this company,
        ' EstablerPrioridad is called with 0 before the insert; neither call is given this command
        ' or its transaction.
        If Control_de_Limite = 1 Then
            If sentFuncion.ExistePrioridad("VentasConfig", "CODCONFIG", Codigo_De_Empresa, "CODEMPRESA", "Controllimite") = True Then
                sentFuncion.EstablerPrioridad("VentasConfig", Codigo_De_Usuario, Codigo_De_Empresa, "CODUSUARIO", "FECGRA", "CODEMPRESA", "Controllimite", 0)
            End If
        End If

            sql = ""
            ' User, company, the new code, presence indicator and transaction type are written
            ' into the SQL text as numbers, so a 0 is stored as 0 (Modificar stores NULL instead);
            ' the rest are bound parameters, and FECGRA takes the server time from GETDATE().
            sql = "INSERT INTO VENTASCONFIG" & _
                  "(CODUSUARIO, CODEMPRESA,  CODCONFIG, VENCIMIENTOFACTURA, PORCIENTODESCUENTO, CONTROLLIMITE,  MODIFICAPRECIO, STOCKNEGATIVO, FECGRA, INICIOOFERTA, FINOFERTA, MIGRARCRM, CODINDICADORPRESENCIA, CODTIPOTRANSACCION) " & _
                  "VALUES (" & Codigo_De_Usuario & ", " & Codigo_De_Empresa & ",  " & Max & ",  @VENCIMIENTOFACTURA, @PORCIENTODESCUENTO,  @CONTROLLIMITE,  @MODIFICAPRECIO, @STOCKNEGATIVO, GETDATE(),  @INICIOOFERTA, @FINOFERTA, @MIGRARCRM," & IndicadorPresencia & "," & TipoTransaccion & ")"
            cmd.Parameters.AddWithValue("@VENCIMIENTOFACTURA", vencimiento_de_Factura)
            cmd.Parameters.AddWithValue("@PORCIENTODESCUENTO", Porciento_de_Descuento)
            cmd.Parameters.AddWithValue("@CONTROLLIMITE", Control_de_Limite)
            cmd.Parameters.AddWithValue("@MODIFICAPRECIO", modifica_precio)
            cmd.Parameters.AddWithValue("@STOCKNEGATIVO", stock_negativo)
            cmd.Parameters.AddWithValue("@MIGRARCRM", Migrar)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Reached only when the insert ran without an exception; any earlier error skips the
            ' commit.
            myTrans.Commit()
            Return True

        Catch e As Exception
            Try
                ' Rolls back by the name given to BeginTransaction; if Rollback throws a
                ' SqlException both branches end in False, while other exception types from
                ' Rollback are not caught here.
                myTrans.Rollback("InsertarVentasConfig")
            Catch ex As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after the Return statements above as well, on success and on failure.
            ser.Cerrar(cnn)
        End Try

    End Function

    '***********************************************************************************************************************

    '       FIN DE FUNCION PARA INSERCION
    '
    '***********************************************************************************************************************

    '***********************************************************************************************************************

    '       INICIO DE FUNCION PARA ELIMINACION
    '
    '***********************************************************************************************************************
    Public Function Eliminar(ByVal Codigo_De_VentasConfig As String) As Boolean
        ' Deletes by CodConfig alone, with no company filter; True means the statement ran, even
        ' when no row matched, since the ExecuteNonQuery count is not checked.
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarVentasConfig")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM VentasConfig WHERE CODConfig = @CODCONFIG "
            cmd.Parameters.AddWithValue("@CODCONFIG", Codigo_De_VentasConfig)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True

        Catch e As Exception
            Try
                ' Uses the same name passed to BeginTransaction above.
                myTrans.Rollback("EliminarVentasConfig")
            Catch ex As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    '***********************************************************************************************************************

    '       FIN DE FUNCION PARA ELIMINACION
    '
    '***********************************************************************************************************************

    '***********************************************************************************************************************

    '       INICIO DE FUNCION PARA MODIFICACION
    '
    '***********************************************************************************************************************
    Public Function Modificar(ByVal Codigo_de_VentasConfig As Long, ByVal Vencimiento_de_Factura As String, ByVal Porciento_de_Descuento As String, ByVal Control_de_Limite As String, ByVal modifica_precio As String, ByVal inicioOFERTA As String, ByVal finOFERTA As String, ByVal stock_negativo As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal Migrar As String, ByVal IndicadorPresencia As String, ByVal TipoTransaccion As String) As Boolean
        ' Transaction setup and every optional parameter come before the Try, so only failures
        ' from the UPDATE onward become False.
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarVentasConfig")

        cmd.Connection = cnn
        cmd.Transaction = myTrans

        'FECHAS DE LA OFERTA

        If inicioOFERTA <> "" Then
            ' Empty offer dates become NULL, as in Insertar.
            cmd.Parameters.AddWithValue("@INICIOOFERTA", inicioOFERTA)
        Else
            cmd.Parameters.AddWithValue("@INICIOOFERTA", DBNull.Value)
        End If

        If finOFERTA <> "" Then
            cmd.Parameters.AddWithValue("@FINOFERTA", finOFERTA)
        Else
            cmd.Parameters.AddWithValue("@FINOFERTA", DBNull.Value)
        End If

        ' Val gives 0 for "0", an empty string or text not starting with a digit, so those are
        ' stored as NULL, while "3" is passed as "3"; DsRecorrerDescripcion reads NULL back as 0,
        ' so a 0 survives the round trip.
        If Val(IndicadorPresencia) = 0 Then
            cmd.Parameters.AddWithValue("@CODINDICADORPRESENCIA", DBNull.Value)
        Else
            cmd.Parameters.AddWithValue("@CODINDICADORPRESENCIA", IndicadorPresencia)
        End If
        If Val(TipoTransaccion) = 0 Then
            cmd.Parameters.AddWithValue("@CODTIPOTRANSACCION", DBNull.Value)
        Else
            cmd.Parameters.AddWithValue("@CODTIPOTRANSACCION", TipoTransaccion)
        End If

        Try
            sql = ""
            ' Only the row matching both code and company changes; CODUSUARIO and FECGRA are
            ' overwritten with the caller and the server time on every update.
            sql = "UPDATE VENTASCONFIG SET VENCIMIENTOFACTURA = @VENCIMIENTOFACTURA, " & _
            "PORCIENTODESCUENTO = @PORCIENTODESCUENTO, " & _
            "CONTROLLIMITE = @CONTROLLIMITE, " & _
            "MODIFICAPRECIO = @MODIFICAPRECIO, " & _
            "STOCKNEGATIVO = @STOCKNEGATIVO, " & _
            "CODUSUARIO = " & Codigo_De_Usuario & ", " & _
            "FECGRA = GETDATE(), " & _
            "INICIOOFERTA = @INICIOOFERTA, " & _
            "FINOFERTA = @FINOFERTA, " & vbCrLf & _
            "CODINDICADORPRESENCIA = @CODINDICADORPRESENCIA, " & vbCrLf & _
            "CODTIPOTRANSACCION = @CODTIPOTRANSACCION, " & vbCrLf & _
            "MIGRARCRM = @MIGRARCRM " & _
            "WHERE CODCONFIG = " & Codigo_de_VentasConfig & " AND CODEMPRESA = " & Codigo_De_Empresa & " "
            cmd.Parameters.AddWithValue("@VENCIMIENTOFACTURA", Vencimiento_de_Factura)
            cmd.Parameters.AddWithValue("@PORCIENTODESCUENTO", Porciento_de_Descuento)
            cmd.Parameters.AddWithValue("@CONTROLLIMITE", Control_de_Limite)
            cmd.Parameters.AddWithValue("@MODIFICAPRECIO", modifica_precio)
            cmd.Parameters.AddWithValue("@STOCKNEGATIVO", stock_negativo)
            cmd.Parameters.AddWithValue("@MIGRARCRM", Migrar)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch e As Exception
            ' Shows the full exception text to the user before rolling back, which Insertar and
            ' Eliminar do not.
            MsgBox(e.ToString)
            Try
                myTrans.Rollback("ModificarVentasConfig")
            Catch ex As SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns one company's configuration codes, trimmed and ordered, also leaving them in the
    ''' shared ds field; if Fill throws, the connection is still closed and the exception reaches
    ''' the caller.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        ' Replaced at once by the adapter built from the SQL text below.
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "SELECT RTRIM(CodConfig) AS CodConfig FROM VentasConfig WHERE CodEmpresa = " & Codigo_De_Empresa & " ORDER BY CodConfig"
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Loads one configuration row of a company together with the numbers and descriptions of its
    ''' transaction type and presence indicator.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal Codigo_De_VentasConfig As String, ByVal Codigo_De_Empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        ' The LEFT JOINs keep the row when either lookup has no match, and ISNULL then supplies 0
        ' or an empty string; style 103 formats offer dates as dd/mm/yyyy text, and a NULL date
        ' stays NULL.
        sql = "SELECT RTRIM(VencimientoFactura) as VencimientoFactura, " & _
              " RTRIM(PorcientoDescuento) as PorcientoDescuento, " & _
              " RTRIM(Controllimite) as controllimite , RTRIM(Modificaprecio) as Modificaprecio, " & _
              " RTRIM(Stocknegativo) as stocknegativo, " & _
              " CONVERT(VARCHAR, INICIOOFERTA, 103) AS INICIOOFERTA, " & _
              " CONVERT(VARCHAR, FINOFERTA, 103) AS FINOFERTA, ISNULL(MIGRARCRM, 0) AS MIGRARCRM," & vbCrLf & _
              "ISNULL(V.CODTIPOTRANSACCION, 0) AS CODTIPOTRANSACCION, ISNULL(V.CODINDICADORPRESENCIA, 0) AS CODINDICADORPRESENCIA," & vbCrLf & _
              "ISNULL(TT.NUMTIPOTRANSACCION, 0) AS NUMTIPOTRANSACCION, ISNULL(I.NUMINDICADORPRESENCIA, 0) AS NUMINDICADORPRESENCIA," & vbCrLf & _
              "ISNULL(TT.DESTIPOTRANSACCION, '') DESTIPOTRANSACCION, ISNULL(I.DESINDICADORPRESENCIA, '') AS DESINDICADORPRESENCIA" & vbCrLf & _
              " FROM VentasConfig V" & vbCrLf & _
              "LEFT JOIN TIPOTRANSACCION TT ON V.CODTIPOTRANSACCION = TT.CODTIPOTRANSACCION" & vbCrLf & _
              "LEFT JOIN INDICADORPRESENCIA I ON V.CODINDICADORPRESENCIA = I.CODINDICADORPRESENCIA" & vbCrLf & _
              "WHERE CodConfig = @CODCONFIG AND V.CodEmpresa = " & Codigo_De_Empresa & "  "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ' If turns a Nothing code into an empty string, so the parameter is always given a value.
        da.SelectCommand.Parameters.AddWithValue("@CODCONFIG", If(Codigo_De_VentasConfig, ""))
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        ' The returned table can have no rows when code and company do not match together.
        Return ds
    End Function

End Class
