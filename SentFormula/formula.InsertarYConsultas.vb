' Stores and reads production formulas: a header row in PRODUCCIONFORMULA names a finished
' product, and numbered ingredient rows in PRODUCCIONFORMULADETALLE belong to it, while the
' finished product's COSTOPP in PRODUCTOS is updated at the same time. Insertar and Modificar work
' on one formula when GeneraCodGen is 0. Otherwise they apply the same ingredient list to every
' product in a table such as the one cargarproductos returns. All of that runs in one transaction
' that is committed only after every statement succeeds. Eliminar removes a formula the same way,
' and the Ds and dr functions read headers, ingredient lines and product data for display. Every
' method gets its connection from ser.Abrir and keeps it, with the command, reader and SQL text,
' in shared fields, so calls on one instance must not overlap.
Imports BD
Imports System.Data.SqlClient

Public Class formula

    Private sql As String
    ''' <summary>
    ''' Hands out connections through Abrir; drDetalle and drDetalleNuevo replace it with a new
    ''' instance before opening.
    ''' </summary>
    Private ser As New ABD
    ''' <summary>
    ''' Used only by Insertar, to derive the next formula code when a single formula is created.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion


    ''' <summary>
    ''' These ADO.NET objects are fields that each call overwrites; a reader returned by drDetalle
    ''' or drDetalleNuevo is the same object that dr holds until the next call.
    ''' </summary>
    Private cmd As SqlCommand
    Private ds As DataSet
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cnn As SqlConnection
    Private myTrans As SqlTransaction
    ''' <summary>
    ''' Working copies of one ingredient row's quantity and cost, after conversion from
    ''' comma-decimal text to the dot-decimal form sent to SQL Server.
    ''' </summary>
    Private cantidad As String
    Private costo As String
    Private CodFamilia As String
    Private dt As DataTable
    Private dtCodProducto As New DataTable
    ''' <summary>
    ''' Formula code that the detail inserts attach to; it comes from Maximo or from the CODIGO
    ''' column the batch returns, and it keeps its value between loop iterations.
    ''' </summary>
    Private codFormula As Long

    ''Funcion que permite guardar ingredientes a una formula 
    ''Recibe los siguientes parámetros:
    ''CodProducto:    string
    ''Fecha:     string
    ''CodUsuario:    Long 
    ''Codempresa: Long
    ''Detalles: DataTable
    ''GeneraCodGen: int        

    Public Function Insertar(ByVal CODPRODUCTO As String, ByVal FECHA As String, ByVal CODUSUARIO As Long, ByVal CODEMPRESA As Long, ByVal detalles As DataTable, ByVal GeneraCodGen As Integer, ByVal dtcodproducto As DataTable, costototal As String) As Boolean

        cnn = New SqlConnection
        ' The returned connection must already be open, because BeginTransaction is called on it
        ' directly.
        cnn = ser.Abrir

        Dim cont As Integer = 0

        ' Converts text with dot thousands and comma decimals to dot-decimal text, so 1.234,56
        ' becomes 1234,56 and then 1234.56; a value already written as 1234.56 would become
        ' 123456.
        costototal = costototal.Replace(".", "") 'quita los puntos 
        costototal = costototal.Replace(",", ".") 'Remplaza comas por puntos 

        Dim cmm As SqlCommand = cnn.CreateCommand
        ' The transaction is named so the rollbacks below can refer to it; every statement in this
        ' function runs through cmm, which is enlisted in it.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarFormula")
        cmm.Connection = cnn
        cmm.Transaction = myTrans

        ' Zero builds one formula for CODPRODUCTO; any other value applies the ingredient list to
        ' each row of dtcodproducto.
        If GeneraCodGen = 0 Then
            codFormula = sentFuncion.Maximo("codformula", "produccionformula") + 1

            Try
                sql = ""
                ' One batch inserts the header and sets the finished product's COSTOPP to the
                ' normalized total, so both commit or roll back with the ingredient lines.
                sql = "INSERT INTO PRODUCCIONFORMULA(CodFormula, CodUsuario, Codempresa, CodProductoTerminado,Fecha, FecGra) VALUES " & _
                    "(" & codFormula & ", " & CODUSUARIO & ", '" & CODEMPRESA & "', @CODPRODUCTO,@FECHA, GETDATE()) " & _
                   "UPDATE PRODUCTOS SET COSTOPP = @COSTOTOTAL WHERE CODPRODUCTO = @CODPRODUCTO "

                cmm.CommandText = sql
                cmm.Parameters.Clear()
                ' If() replaces Nothing with an empty string, because a parameter whose value is
                ' Nothing is not sent and the statement would fail for a missing parameter.
                cmm.Parameters.AddWithValue("@CODPRODUCTO", If(CODPRODUCTO, ""))
                cmm.Parameters.AddWithValue("@FECHA", If(FECHA, ""))
                cmm.Parameters.AddWithValue("@COSTOTOTAL", costototal)
                cmm.ExecuteNonQuery()

                Dim i As Integer
                ' Each row of detalles becomes one ingredient line, and cont numbers CODLINEA 1,
                ' 2, 3 in row order. The rows need Cantidad, Costo, CODPRODUCTO and
                ' CODUNIDADMEDIDA columns; a DBNull in Cantidad or Costo throws on the string
                ' assignment, which rolls everything back.
                For i = 0 To detalles.Rows.Count - 1
                    cont = cont + 1
                    cantidad = detalles.Rows(i).Item("Cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costo = detalles.Rows(i).Item("Costo")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODPRODUCTO, CANTIDAD, CODLINEA,CODMEDIDA, COSTO) VALUES " & _
                    "(" & codFormula & ", @CODPRODUCTO, @CANTIDAD, " & " " & cont & " ,@CODMEDIDA,@COSTO) "
                    cmm.CommandText = sql
                    cmm.Parameters.Clear()
                    cmm.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                    cmm.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmm.Parameters.AddWithValue("@CODMEDIDA", detalles.Rows(i).Item("CODUNIDADMEDIDA"))
                    cmm.Parameters.AddWithValue("@COSTO", costo)
                    cmm.ExecuteNonQuery()
                Next

                ' The commit runs only after the header and every ingredient line have been
                ' written; an exception before it undoes all of them.
                myTrans.Commit()
                Return True
            Catch err As Exception
                ' Both paths of this nested handler return False, so the result is False whether
                ' or not the rollback succeeds, and the Finally still closes the connection.
                Try
                    myTrans.Rollback("InsertarFormula")
                Catch ex As Exception
                    If Not myTrans.Connection Is Nothing Then
                        Return False
                    End If
                End Try
                Return False
            Finally
                cnn.Close()
            End Try
        Else
            Try
                Dim f As Long
                ' Each product in dtcodproducto gets its own header and its own copy of the same
                ' ingredient lines.
                For f = 0 To dtcodproducto.Rows.Count - 1
                    sql = ""

                    ' The batch copies @PRODUCTO into a NUMERIC(18) variable, so product codes
                    ' must convert to a number. If the product already has a formula, CODIGO comes
                    ' back as 0 and no header is inserted. Otherwise the new code is
                    ' MAX(CODFORMULA)+1, read under UPDLOCK and HOLDLOCK, which keeps the lock
                    ' until the transaction ends so another transaction doing the same read has to
                    ' wait. COSTOPP is updated in both cases.
                    sql = "DECLARE @CODIGO NUMERIC(18), @CODPRODUCTO NUMERIC(18) " & _
                    "SET @CODPRODUCTO = @PRODUCTO " & _
                    "IF EXISTS(SELECT CODFORMULA FROM PRODUCCIONFORMULA WHERE CODPRODUCTOTERMINADO = @CODPRODUCTO) " & _
                        "BEGIN SET @CODIGO = 0 END " & _
                    "ELSE " & _
                        "BEGIN " & _
                            "SET @CODIGO = (SELECT ISNULL(MAX(CODFORMULA), 0) + 1 FROM PRODUCCIONFORMULA WITH (UPDLOCK, HOLDLOCK)) " & _
                            "INSERT INTO PRODUCCIONFORMULA(CodFormula, CodUsuario, Codempresa, Codproductoterminado,Fecha, FecGra) VALUES " & _
                                    "(@CODIGO, " & CODUSUARIO & ", '" & CODEMPRESA & "', @PRODUCTO,@FECHA, GETDATE()) " & _
                        "END " & _
                    "UPDATE PRODUCTOS SET COSTOPP = @COSTOTOTAL WHERE CODPRODUCTO = @CODPRODUCTO " & _
                    "SELECT @CODIGO AS CODIGO "

                    cmm.CommandText = sql
                    cmm.Parameters.Clear()
                    cmm.Parameters.AddWithValue("@PRODUCTO", dtcodproducto.Rows(f).Item("CODPRODUCTO"))
                    cmm.Parameters.AddWithValue("@FECHA", If(FECHA, ""))
                    cmm.Parameters.AddWithValue("@COSTOTOTAL", costototal)
                    ' The reader is closed before cmm runs again, because a connection allows only
                    ' one open reader unless multiple active result sets are enabled.
                    dr = cmm.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        codFormula = dr.Item("CODIGO")
                        dr.Close()
                    End If

                    ' A code of 0 marks a product that already had a formula, so its lines are
                    ' left as they were; for example, with two products of which only the second
                    ' is new, only the second gets ingredient rows.
                    If codFormula <> 0 Then

                        ' Reset so that each new formula numbers its lines from 1.
                        cont = 0
                        Dim i As Long
                        For i = 0 To detalles.Rows.Count - 1
                            cont = cont + 1
                            cantidad = detalles.Rows(i).Item("Cantidad")
                            cantidad = cantidad.Replace(".", "")
                            cantidad = cantidad.Replace(",", ".")
                            costo = detalles.Rows(i).Item("Costo")
                            costo = costo.Replace(".", "")
                            costo = costo.Replace(",", ".")

                            sql = ""
                            sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODPRODUCTO, CANTIDAD, CODLINEA,CODMEDIDA,COSTO) VALUES " & _
                                "(" & codFormula & ", @CODPRODUCTO, @CANTIDAD, " & " " & cont & " ,@CODMEDIDA,@COSTO)"
                            cmm.CommandText = sql
                            cmm.Parameters.Clear()
                            cmm.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                            cmm.Parameters.AddWithValue("@CANTIDAD", cantidad)
                            cmm.Parameters.AddWithValue("@CODMEDIDA", detalles.Rows(i).Item("CODUNIDADMEDIDA"))
                            cmm.Parameters.AddWithValue("@COSTO", costo)
                            cmm.ExecuteNonQuery()
                        Next i
                    End If
                Next
                myTrans.Commit()
                Return True
            Catch ex As Exception
                ' The error text is shown to the user before the rollback; the function still
                ' returns False.
                MsgBox(ex.ToString)
                Try
                    myTrans.Rollback("InsertarFormula")
                Catch o As Exception
                    If Not myTrans.Connection Is Nothing Then
                        Return False
                    End If
                End Try
                Return False
            Finally
                cnn.Close()
            End Try
        End If
    End Function


    'funcion que permite Modificar los datos de una formula
    ''Recibe los siguientes parametros:
    ''Codigo_Producto:   Long
    ''Fecha             DateTime
    ''codigo_formula    long
    ''codigo_empresa    long
    ''Detalles   Datatable
    ''codusuario: long
    Public Function Modificar(ByVal Codigo_producto As Long, ByVal fecha As Date, ByVal Codigo_Formula As Long, ByVal CODEMPRESA As Long, ByVal detalles As DataTable, ByVal GeneraCodGen As Integer, ByVal dtcodproducto As DataTable, ByVal codusuario As Long, CostoTotal As String) As Boolean
        ' Holds the EXISTE flag from the batch below: 0 when the product already had a formula, 1
        ' when one was created.
        Dim d As Integer
        cnn = New SqlConnection
        cnn = ser.Abrir

        CostoTotal = CostoTotal.Replace(".", "") 'quita los puntos 
        CostoTotal = CostoTotal.Replace(",", ".") 'Remplaza comas por puntos  

        Dim cont As Integer = 0

        Dim cmm As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarFamilia")
        cmm.Connection = cnn
        cmm.Transaction = myTrans

        ' Zero edits formula Codigo_Formula in place; any other value updates or creates the
        ' formula of every product in dtcodproducto.
        If GeneraCodGen = 0 Then
            Try

                sql = ""
                ' The header's finished product and FECGRA change only when both the formula code
                ' and the company match, but the cost update matches on Codigo_producto alone.
                sql = "UPDATE PRODUCCIONFORMULA SET CODPRODUCTOTERMINADO = '" & Codigo_producto & "',  FECGRA = GETDATE () " & _
                        " WHERE CODFORMULA = " & Codigo_Formula & " AND CODEMPRESA = " & CODEMPRESA & " " & _
                        "UPDATE PRODUCTOS SET COSTOPP = @COSTOTOTAL WHERE CODPRODUCTO = " & Codigo_producto & " "


                cmm.CommandText = sql
                cmm.Parameters.Clear()
                cmm.Parameters.AddWithValue("@COSTOTOTAL", CostoTotal)
                cmm.ExecuteNonQuery()

                sql = ""
                ' All current lines are deleted and the whole list is written again, so rows
                ' removed from detalles disappear and CODLINEA is renumbered from 1 with no gaps.
                sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = '" & Codigo_Formula & "'  "
                cmm.CommandText = sql
                cmm.Parameters.Clear()
                cmm.ExecuteNonQuery()

                Dim i As Integer
                For i = 0 To detalles.Rows.Count - 1
                    cont = cont + 1
                    cantidad = detalles.Rows(i).Item("Cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costo = detalles.Rows(i).Item("Costo")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODPRODUCTO, CANTIDAD, CODLINEA,CODMEDIDA,COSTO) VALUES " & _
                    "(" & Codigo_Formula & ", @CODPRODUCTO, @CANTIDAD, " & " " & cont & " ,@CODMEDIDA,@COSTO) "
                    cmm.CommandText = sql
                    cmm.Parameters.Clear()
                    cmm.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                    cmm.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmm.Parameters.AddWithValue("@CODMEDIDA", detalles.Rows(i).Item("CODUNIDADMEDIDA"))
                    cmm.Parameters.AddWithValue("@COSTO", costo)
                    cmm.ExecuteNonQuery()
                Next
                myTrans.Commit()
                Return True
            Catch err As Exception
                Try
                    myTrans.Rollback("ModificarFamilia")
                Catch ex As Exception
                    If Not myTrans.Connection Is Nothing Then
                        Return False
                    End If
                End Try
                Return False
            Finally
                cnn.Close()
            End Try
        Else
            Try
                Dim f As Integer
                For f = 0 To dtcodproducto.Rows.Count - 1

                    ' For a product that already has a formula, its code comes from a subquery,
                    ' which raises an error and rolls back everything if that product has more
                    ' than one formula; EXISTE is then 0. Otherwise a new header is created as in
                    ' Insertar, with fecha added as text, and EXISTE is 1.
                    sql = "DECLARE @CODIGO NUMERIC(18), @CODPRODUCTO NUMERIC(18), @EXISTE INT " & _
                    "SET @CODPRODUCTO = @PRODUCTO " & _
                    "IF EXISTS(SELECT CODFORMULA FROM PRODUCCIONFORMULA WHERE CODPRODUCTOTERMINADO = @CODPRODUCTO) " & _
                        "BEGIN " & _
                            "SET @CODIGO = (SELECT CODFORMULA FROM PRODUCCIONFORMULA WHERE CODPRODUCTOTERMINADO = @CODPRODUCTO) " & _
                            "UPDATE PRODUCCIONFORMULA SET CODPRODUCTOTERMINADO = @PRODUCTO,  FECGRA = GETDATE () " & _
                            " WHERE CODFORMULA = @CODIGO AND CODEMPRESA = " & CODEMPRESA & " " & _
                            "SET @EXISTE = 0 " & _
                        "END " & _
                    "ELSE " & _
                        "BEGIN " & _
                            "SET @EXISTE = 1 " & _
                            "SET @CODIGO = (SELECT ISNULL(MAX(CODFORMULA), 0) + 1 FROM PRODUCCIONFORMULA WITH (UPDLOCK, HOLDLOCK)) " & _
                            "INSERT INTO PRODUCCIONFORMULA(CodFormula, CodUsuario, Codempresa, Codproductoterminado,Fecha, FecGra) VALUES " & _
                                                    "(@CODIGO, " & codusuario & ", '" & CODEMPRESA & "', @PRODUCTO,'" & fecha & "', GETDATE()) " & _
                        "END " & _
                    "UPDATE PRODUCTOS SET COSTOPP = @COSTOTOTAL WHERE CODPRODUCTO = @CODPRODUCTO " & _
                    "SELECT @CODIGO AS CODIGO, @EXISTE AS EXISTE "


                    cmm.CommandText = sql
                    cmm.Parameters.Clear()
                    cmm.Parameters.AddWithValue("@PRODUCTO", dtcodproducto.Rows(f).Item("CODPRODUCTO"))
                    cmm.Parameters.AddWithValue("@COSTOTOTAL", CostoTotal)
                    dr = cmm.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        codFormula = dr.Item("CODIGO")
                        d = dr.Item("EXISTE")
                        dr.Close()
                    End If

                    ' Only an existing formula has old lines to delete. Unlike Insertar, this loop
                    ' writes lines for every product, whether its formula is new or existing.
                    If d = 0 Then
                        sql = ""
                        sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = " & codFormula & "  "
                        cmm.CommandText = sql
                        cmm.Parameters.Clear()
                        cmm.ExecuteNonQuery()
                    End If

                    cont = 0
                    Dim i As Integer
                    For i = 0 To detalles.Rows.Count - 1
                        cont = cont + 1
                        cantidad = detalles.Rows(i).Item("Cantidad")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")
                        costo = detalles.Rows(i).Item("Costo")
                        costo = costo.Replace(".", "")
                        costo = costo.Replace(",", ".")

                        sql = ""
                        sql = "INSERT INTO PRODUCCIONFORMULADETALLE(CODFORMULA, CODPRODUCTO, CANTIDAD, CODLINEA,CODMEDIDA,COSTO) VALUES " & _
                            "(" & codFormula & ", @CODPRODUCTO, @CANTIDAD, " & " " & cont & " ,@CODMEDIDA,@COSTO)"
                        cmm.CommandText = sql
                        cmm.Parameters.Clear()
                        cmm.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                        cmm.Parameters.AddWithValue("@CANTIDAD", cantidad)
                        cmm.Parameters.AddWithValue("@CODMEDIDA", detalles.Rows(i).Item("CODUNIDADMEDIDA"))
                        cmm.Parameters.AddWithValue("@COSTO", costo)
                        cmm.ExecuteNonQuery()
                    Next i
                Next f
                myTrans.Commit()
                Return True
            Catch ex As Exception
                Try
                    myTrans.Rollback("ModificarFamilia")
                Catch err As Exception
                    If Not myTrans.Connection Is Nothing Then
                        Return False
                    End If
                End Try
                Return False
            Finally
                cnn.Close()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Finds a company's products whose CODIGOORIGINAL equals CodGenerico. A tipo of 0 returns only
    ''' their codes. Any other value joins with the formula table, so it keeps only products that
    ''' are already a formula's finished product and adds the barcode and formula code. On error the
    ''' message is shown and the table is returned empty or partly filled, without rethrowing.
    ''' </summary>
    Public Function cargarproductos(ByVal CodGenerico As String, ByVal tipo As Integer, ByVal codigo_empresa As String) As DataTable
        dt = New DataTable
        dt.Rows.Clear()
        Try
            cnn = New SqlConnection
            cnn = ser.Abrir

            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            sql = ""
            If tipo = 0 Then
                sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODIGOORIGINAL = @CODGENERICO  and codempresa = @CODEMPRESA"
            Else
                sql = "SELECT P.CODPRODUCTO, P.CODIGOBARRA, P.CODIGOORIGINAL, PF.CODPRODUCTOTERMINADO, PF.CODFORMULA " & _
                        "FROM PRODUCTOS P, PRODUCCIONFORMULA PF " & _
                        "WHERE P.CODIGOORIGINAL = @CODGENERICO " & _
                        "AND P.CODPRODUCTO = PF.CODPRODUCTOTERMINADO  and p.codempresa = @CODEMPRESA"
            End If
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODGENERICO", If(CodGenerico, ""))
            cmd.Parameters.AddWithValue("@CODEMPRESA", If(codigo_empresa, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''Funcion que permite eliminar una formula con sus detalles
    Public Function Eliminar(ByVal CODFORMULA As Long, ByVal Codigo_Empresa As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir

        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarFamilia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Ingredient lines are removed first and the header second, inside one transaction, so
            ' the whole formula goes or none of it does. The header delete also needs the company
            ' to match; if it does not, the lines are still deleted and the call returns True.
            sql = "DELETE FROM PRODUCCIONFORMULADETALLE WHERE CODFORMULA = " & CODFORMULA & "  "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONFORMULA WHERE CODFORMULA = " & CODFORMULA & " AND CODEMPRESA = " & Codigo_Empresa & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch err As Exception
            Try
                myTrans.Rollback("EliminarFamilia")
            Catch ex As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists the company's formula codes in the first table of the data set, ordered by the
    ''' finished product's barcode. The inner join drops any formula whose finished product is not
    ''' in PRODUCTOS.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_de_la_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODFORMULA FROM PRODUCCIONFORMULA PF, PRODUCTOS P WHERE PF.CODPRODUCTOTERMINADO = P.CODPRODUCTO AND PF.CODEMPRESA = " & Codigo_de_la_Empresa & " ORDER BY P.CODIGOBARRA"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function

    ''' <summary>
    ''' Returns one formula's header with a trimmed barcode and description, and FECHA as text in
    ''' SQL Server style 103, which is day/month/year with a four-digit year.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal Codigo_Formula As Long, ByVal Codigo_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        sql = " select  PF.CODFORMULA," & _
              "PF.CODPRODUCTOTERMINADO , " & _
              "RTRIM (P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM (P.DESPRODUCTO) AS DESPRODUCTO ," & _
              "convert (varchar(10),PF.FECHA,103) as FECHA " & _
              "FROM  PRODUCCIONFORMULA PF, PRODUCTOS P  " & _
              "where PF.codFormula = " & Codigo_Formula & "   and PF.codempresa =  " & Codigo_Empresa & " " & _
              "AND P.CODPRODUCTO = PF.CODPRODUCTOTERMINADO  "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function

    Public Function drDetalleNuevo(ByVal Codigo_Producto As Long, ByVal Codigo_Empresa As Long) As SqlDataReader
        ' Reads one product with the name of its unit of measure; the inner join returns no row
        ' when the product's CODMEDIDA has no match in UNIDADMEDIDA.
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT P.CODPRODUCTO,P.CODIGOBARRA,RTRIM (P.DESPRODUCTO) AS DESPRODUCTO,P.CODMEDIDA, RTRIM (UM.NUMMEDIDA) AS NUMMEDIDA " & _
            " FROM PRODUCTOS P, UNIDADMEDIDA UM " & _
            " WHERE P.CODMEDIDA = UM.CODMEDIDA And P.CODPRODUCTO = " & Codigo_Producto & " And P.CODEMPRESA = " & Codigo_Empresa & "  "

        ' Returns an open reader. Closing it also closes cnn, because the command is
        ' run with CommandBehavior.CloseConnection.
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns a formula's lines joined with product and unit data, reading ULTIMOCOSTO and the
    ''' stored line cost, exposed as COSTOPP, as 0 when they are null. As with drDetalleNuevo, the
    ''' caller gets an open reader whose closing also closes the connection, and lines whose product
    ''' or unit is missing are left out.
    ''' </summary>
    Public Function drDetalle(ByVal Codigo_Formula As Long, ByVal Codigo_Empresa As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT PFD.CODPRODUCTO, PFD.CANTIDAD, PFD.CODMEDIDA, PFD.CODLINEA, ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO,RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, RTRIM (P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(PFD.COSTO,0) AS COSTOPP,UM.NUMMEDIDA " & _
            "FROM PRODUCCIONFORMULADETALLE PFD, PRODUCTOS P, UNIDADMEDIDA UM " & _
            "WHERE PFD.CODFORMULA = " & Codigo_Formula & " AND PFD.CODPRODUCTO = P.CODPRODUCTO  AND UM.CODMEDIDA = PFD.CODMEDIDA "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns the ingredients of every formula whose finished product is Codigo_Producto, with
    ''' barcode, description and unit name. The company filter applies to the ingredient products,
    ''' and if that product has several formulas their lines are combined in one table.
    ''' </summary>
    Public Function DsIngrediente(ByVal Codigo_Producto As Long, ByVal Codigo_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        sql = " select P.CODIGOBARRA, p.desproducto AS DESPRODUCTO, " & _
              " PFD.codproducto, PFD.cantidad,PFD.codmedida,UM.NUMMEDIDA  from " & _
              " productos p, produccionformuladetalle PFD, produccionformula PF, UNIDADMEDIDA UM" & _
              " where PF.codproductoterminado = " & Codigo_Producto & _
              " and PF.codformula = PFD.codformula " & _
              " and P.codempresa = " & Codigo_Empresa & _
              " AND UM.CODMEDIDA = PFD.CODMEDIDA " & _
              " and p.codproducto = pfd.codproducto "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function

    ''' <summary>
    ''' Reads one product as a candidate ingredient with a single cost column: the CASE yields
    ''' COSTOPP unless it is 0 or null, in which case it yields ULTIMOCOSTO. For example, COSTOPP
    ''' null with ULTIMOCOSTO 12.5 gives 12.5, while COSTOPP 8 gives 8.
    ''' </summary>
    Public Function DsIngredienteNuevo(ByVal Codigo_Producto As Long, ByVal Codigo_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT P.CODIGOBARRA, RTRIM (P.DESPRODUCTO)  AS DESPRODUCTO, " & _
              " P.CODPRODUCTO, " & _
              " P.CODMEDIDA, RTRIM(UM.NUMMEDIDA)AS NUMMEDIDA, CASE ISNULL(P.COSTOPP,0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END AS COSTOPP " & _
              " FROM PRODUCTOS P,UNIDADMEDIDA UM" & _
              " WHERE P.CODPRODUCTO = " & Codigo_Producto & " " & _
              " AND P.CODEMPRESA = " & Codigo_Empresa & _
              " AND UM.CODMEDIDA = P.CODMEDIDA "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function

End Class
