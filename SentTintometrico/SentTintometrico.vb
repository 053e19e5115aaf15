' Reads and writes color orders kept in the TINTOMETRICO table, where one CODTINTOMETRICO groups
' several rows numbered by LINEA, each carrying a color code, base, line, unit, quantity and
' amount. The read methods fill three DataTables owned by the instance, clearing their rows first,
' and return those same objects, so each call replaces what an earlier caller received. Insertar
' stores only the order lines. InsertarConVentas and InsertarConVentasan do everything in one
' transaction: they number the order, write its lines, create a VENTAS header with VENTASDETALLE
' rows, subtract stock in PRODUCTOSUCURSAL, add a FACTURACOBRAR installment for credit sales, fill
' in the header totals and set TINTOMETRICO.CODVENTA. The Inmo readers return only orders that
' carry that CODVENTA link, and because connections, command, SQL text, reader and transaction
' live in shared fields, one instance must not run two calls at once.
Imports System.Data.SqlClient
Imports Funcion

Public Class SentTintometrico
    ''' <summary>
    ''' Used by InsertarConVentas for a single scalar lookup of a product's CODLINEA; the other
    ''' helpers go through sentFuncion.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Supplies the per-product price and tax rows (COHEFICIENTEIVA, PORCENTAJEIVA, COSTOANTERIOR,
    ''' COSTOPP) that the sale-building methods copy into VENTASDETALLE.
    ''' </summary>
    Dim sentventas As New SentVentas.Ventas
    ''' <summary>
    ''' Opens and closes every connection in this class, both by filling the sqlc field and by
    ''' returning a new connection into cnn.
    ''' </summary>
    Dim ser As BD.ABD
    ''' <summary>
    ''' Connection shared by the read methods and EliminarTodo; each of them opens it through ser
    ''' and closes it in a Finally block.
    ''' </summary>
    Dim sqlc As System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' Shared command object; the read methods reset Connection and CommandText before each use,
    ''' and the name lookups replace it with a new command.
    ''' </summary>
    Dim cmd As System.Data.SqlClient.SqlCommand
    ''' <summary>
    ''' Holds the transaction of whichever write method is running, so only one write can be in
    ''' progress per instance.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Result table of the two order-number readers; the same instance is returned on every call.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Result table of both description readers, so columns added by one query stay in the table
    ''' when the other fills it.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Reader shared by the insert methods; it must be closed before the same connection can run
    ''' the next command.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    ''' <summary>
    ''' Receives the product data set on each pass of the sale-detail loop.
    ''' </summary>
    Dim ds1 As DataSet
    Dim dt As DataTable
    Dim dtPrecio As DataTable
    ''' <summary>
    ''' Gives the next order number, branch and client descriptions, currency codes and exchange
    ''' rates used by the insert methods.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    ''' <summary>
    ''' Connection for the write methods and the name lookups; each write runs its whole transaction
    ''' on it and closes it in Finally.
    ''' </summary>
    Dim cnn As SqlConnection
    Dim max As New Funcion.Funcion
    Dim strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture used when the write methods parse the current time.
    ''' </summary>
    Dim formato As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date
    ''' <summary>
    ''' Creates the connection helper, command, connection and the named result tables once, so
    ''' every later read fills the same objects instead of allocating new ones.
    ''' </summary>
    Public Sub New()
        ser = New BD.ABD
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")
        dtPrecio = New DataTable("PRECIO")
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    ''' <summary>
    ''' Lists every order number of one company, one row per CODTINTOMETRICO because of the GROUP
    ''' BY, in the shared dtCodigo table.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
        ' Clearing only the rows keeps the column schema from earlier fills, so the returned table
        ' holds just this call's orders.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' EmpCodigo is a Long, so it is concatenated as a plain number with no quotes.
        sql = "SELECT CODTINTOMETRICO FROM TINTOMETRICO WHERE CODEMPRESA = " & EmpCodigo & "  group by CODTINTOMETRICO "
        ' Any query error is swallowed, and the method then returns the table as it stands, which
        ' is empty after the Clear above.
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dtCodigo)
        Catch ex As Exception
        Finally
            ' Runs whether Fill succeeded or threw, so the shared connection is closed before the
            ' next method opens it again.
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns one row per line of the given order, each joined to its base, line, unit, client and
    ''' preparer descriptions, filling the shared dtDescripcion table.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' LEFT OUTER JOINs keep a line even when its base, line, unit, client or preparer is
        ' missing, leaving those columns NULL; TOTAL is CANTIDAD times MONTO, or 0 when either is
        ' NULL, so CANTIDAD 3 and MONTO 25000 give 75000.
        sql = "SELECT T.CODBASE AS BASE,RTRIM(B.codBASE) AS NUMBASE, T.CODLINEA AS MARCA,RTRIM(L.NUMLINEA) AS NUMMARCA," &
            " RTRIM(U.NUMMEDIDA) AS NUMMEDIDA, " &
            " T.CODUNIDADMEDIDA AS MEDIDA, T.OBSERVACION AS OBSERVACION, T.MONTO AS MONTO, T.CODIGOCOLOR AS CODIGOCOLOR," &
            "T.CODCLIENTE AS CODCLIENTE,RTRIM(APELLIDO)+' '+RTRIM(NOMBRE) AS APELLIDO, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
            "P.NUMPREPARADOR AS NUMPREPARADOR, P.DESPREPARADOR AS DESPREPARADOR, " &
            "ISNULL(T.CANTIDAD,0) AS CANTIDAD, ISNULL((CANTIDAD*MONTO),0) AS TOTAL, " &
            "  T.NROPRESUPUESTO AS ORDEN, T.LINEA AS LINEA" &
            " FROM  TINTOMETRICO T LEFT OUTER JOIN BASE B ON T.CODBASE = B.CODBASE " &
            "LEFT OUTER JOIN LINEA L ON T.CODLINEA = L.CODLINEA " &
            " LEFT OUTER JOIN UNIDADMEDIDA U ON T.CODUNIDADMEDIDA = U.CODMEDIDA" &
            " LEFT OUTER JOIN CLIENTES C ON T.CODCLIENTE = C.CODCLIENTE" &
            " LEFT OUTER JOIN PREPARADOR P ON P.CODPREPARADOR = T.CODPREPARADOR " &
            " WHERE CODTINTOMETRICO = " & codigo_de_busqueda & ""
        ' Failures are swallowed as in DsRecorrerCodigo, returning an empty table when the query
        ' fails.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Builds the grid-shaped detail of one order in the shared dt table, with descriptions instead
    ''' of codes for base, unit and line.
    ''' </summary>
    Function drDetalle(ByVal codigo_de_busqueda As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT T.LINEA AS LINEA, T.CODIGOCOLOR AS CODIGO,T.OBSERVACION AS Observacion," &
            " ISNULL(T.CANTIDAD,0) AS Cantidad, B.DESBASE AS Base/*,T.CODBASE AS CodBase*/ , " &
            "U.DESMEDIDA AS Medida/*,T.CODUNIDADMEDIDA AS CodMedida*/," &
            " L.DESLINEA AS Marca/*,T.CODLINEA AS CodMarca*/,T.MONTO AS Monto, " &
            " ISNULL((CANTIDAD*MONTO),0) AS Gravada" &
            " FROM  TINTOMETRICO T LEFT OUTER JOIN BASE B ON T.CODBASE = B.CODBASE " &
            "LEFT OUTER JOIN LINEA L ON T.CODLINEA = L.CODLINEA " &
            " LEFT OUTER JOIN UNIDADMEDIDA U ON T.CODUNIDADMEDIDA = U.CODMEDIDA" &
            " LEFT OUTER JOIN CLIENTES C ON T.CODCLIENTE = C.CODCLIENTE" &
            " LEFT OUTER JOIN PREPARADOR P ON P.CODPREPARADOR = T.CODPREPARADOR " &
            " WHERE CODTINTOMETRICO = " & codigo_de_busqueda & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Deletes every line of one order within one company as a single transaction and reports True
    ''' only when the delete was committed.
    ''' </summary>
    Public Function EliminarTodo(ByVal CodProducto As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' The transaction is named so the Rollback below can refer to it by the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTintometrico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' All LINEA rows of the order match this WHERE, so the whole order is removed at once;
            ' zero matching rows still commits and returns True.
            sql = "DELETE FROM TINTOMETRICO WHERE CODTINTOMETRICO = " & CodProducto & " AND CODEMPRESA = " & Codigo_Empresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' A failed rollback is caught here so the method can still report failure instead of
            ' throwing.
            Try
                myTrans.Rollback("EliminarTintometrico")
            Catch ex2 As SqlException
                ' Both paths of this check return False, as does the line after the inner Try.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Closes the connection after the commit, the rollback or a return from inside Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Turns a zero-based index into a base code by adding one: 0 gives 1 and 6 gives 7; any other
    ''' value leaves RetVal at its default of 0.
    ''' </summary>
    Function ObtenerCodigoBase(base As Integer) As Integer
        Dim RetVal As Integer
        Select Case (base)
            Case 0
                RetVal = 1
                Exit Select

            Case 1
                RetVal = 2
                Exit Select

            Case 2
                RetVal = 3
                Exit Select

            Case 3
                RetVal = 4
                Exit Select

            Case 4
                RetVal = 5
                Exit Select

            Case 5
                RetVal = 6
                Exit Select

            Case 6
                RetVal = 7
                Exit Select
        End Select

        Return RetVal
    End Function
    ''' <summary>
    ''' Turns a zero-based index into a unit code by adding two: 0 gives 2, 1 gives 3 and 2 gives 4;
    ''' any other value returns 0.
    ''' </summary>
    Function ObtenerCodigoMedida(medida As Integer) As Integer
        Dim RetVal As Integer
        Select Case (medida)
            Case 0
                RetVal = 2
                Exit Select

            Case 1
                RetVal = 3
                Exit Select

            Case 2
                RetVal = 4
                Exit Select
        End Select

        Return RetVal
    End Function

    ''' <summary>
    ''' Returns the trimmed unit description for a unit code through ExecuteScalar, which yields the
    ''' first column of the first row, or Nothing when no row matches.
    ''' </summary>
    Function ObtenerNombreMedida(ByVal codmedida As Integer) As String
        Dim Medida As String
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim ultimo As Int64
        ' Uses the returning form of ser.Abrir, so cnn, not sqlc, carries this query.
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT RTRIM(DESMEDIDA) AS MEDIDA 
FROM UNIDADMEDIDA 
WHERE CODMEDIDA =  " & codmedida & ""
        ' Replaces the shared cmd field with a command bound to cnn, which is why the read methods
        ' reset Connection before using cmd.
        cmd = New SqlCommand(sql, cnn)

        Dim rc As String = cmd.ExecuteScalar
        Medida = rc
        ser.Cerrar(cnn)
        Return Medida
    End Function
    ''' <summary>
    ''' Returns the trimmed LINEA description for a code in the same way as ObtenerNombreMedida,
    ''' Nothing when the code is not found.
    ''' </summary>
    Function ObtenerNombreMarca(ByVal codmarca As Integer) As String
        Dim Marca As String
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim ultimo As Int64
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT RTRIM(DESLINEA) AS MARCA 
FROM LINEA 
WHERE CODLINEA=  " & codmarca & ""
        cmd = New SqlCommand(sql, cnn)

        Dim rc As String = cmd.ExecuteScalar
        Marca = rc
        ser.Cerrar(cnn)
        Return Marca
    End Function

    ''' <summary>
    ''' Returns the trimmed BASE description for a code in the same way as ObtenerNombreMedida,
    ''' Nothing when the code is not found.
    ''' </summary>
    Function ObtenerNombreBase(ByVal codbase As Integer) As String
        Dim base As String
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim ultimo As Int64
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT RTRIM(DESBASE) AS BASE 
FROM BASE 
WHERE CODBASE =  " & codbase & ""
        cmd = New SqlCommand(sql, cnn)

        Dim rc As String = cmd.ExecuteScalar
        base = rc
        ser.Cerrar(cnn)
        Return base
    End Function
    ''' <summary>
    ''' Rewrites the lines of an existing order in one transaction and returns the order number as a
    ''' Long on success, 0 on any failure.
    ''' </summary>
    Function Modificar(ByVal codUsuario As Long, ByVal EmpCodigo As Long, ByVal codSucursal As Long, ByVal IpMaquina As String, ByVal base As Integer, ByVal medida As Integer, ByVal marca As Integer, ByVal cantidad As Integer, ByVal monto As Integer, ByVal total As Integer, ByVal preparador As String, ByVal codtinto As String) As Long
        b = Date.Parse(Now, formato)
        strFecha = b
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim observacion As String
        Dim codigo As String
        Dim codMarca, ci, Med As Integer
        ' The mapped code is replaced by base on the next line, so CODBASE receives the caller's
        ' value unchanged.
        Dim codigoBase As Integer = ObtenerCodigoBase(base)
        codigoBase = base
        ' Unlike the base, the unit goes through the index-plus-two mapping, so medida 1 is stored
        ' as code 3.
        Dim codigoMedida As Integer = ObtenerCodigoMedida(medida)
        b = Date.Parse(Now, formato)
        strFecha = b
        ser.Abrir(sqlc)
        ' The transaction is opened on cnn and attached to the local command; statements run on
        ' any other connection would not be part of it.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TintometricoModificar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = "" : sql = ""
            ' The WHERE filters only by CODTINTOMETRICO, so every LINEA of that order receives the
            ' same values; the preparer and order number travel as parameters and the numeric
            ' fields are concatenated.
            sql = "UPDATE TINTOMETRICO SET 
CODIGOCOLOR  = '" & codigo & "' ,
MONTO =  " & monto & ", 
OBSERVACION =  '" & observacion & "', 
CODPREPARADOR =  @CODPREPARADOR, 
CODBASE =  " & codigoBase & ", 
CODLINEA =  " & codMarca & ", 
CODUNIDADMEDIDA =  " & codigoMedida & ", 
CANTIDAD = " & cantidad & " 
WHERE CODTINTOMETRICO =  @CODTINTOMETRICO "
            cmd.CommandText = sql
            ' Clearing first keeps parameters from an earlier execution of this command from being
            ' sent again.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPREPARADOR", preparador)
            cmd.Parameters.AddWithValue("@CODTINTOMETRICO", codtinto)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            ' codtinto is a String, so it is converted to Long for the return value.
            Return codtinto
        Catch ex As Exception
            ' Shows the full exception text to the user before rolling back.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("TintometricoInsertar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Creates a new order without a sale: it takes the next order number, advances this
    ''' workstation's document counter and inserts one TINTOMETRICO row per row of detVentas,
    ''' returning the order number or 0 on failure.
    ''' </summary>
    Function Insertar(ByVal codUsuario As Long, ByVal EmpCodigo As Long, ByVal codSucursal As Long, ByVal IpMaquina As String, ByVal codcompro As String, ByVal cliente As String, ByVal preparador As String, ByVal detVentas As DataTable) As Long
        b = Date.Parse(Now, formato)
        strFecha = b
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim observacion, codigo, monto As String
        Dim ci, Med, cantidad_detalle, codigo_tinto As Integer
        Dim codigoBase, marca, medida As Integer
        Dim ultimoNro As Long
        ' The order number is computed on cnn before the transaction starts, and every line
        ' inserted below reuses it.
        ultimoNro = sentFuncion.MaximoMas1("codtintometrico", "Tintometrico", cnn)
        Dim codigoMedida As Integer
        b = Date.Parse(Now, formato)
        strFecha = b
        ser.Abrir(sqlc)
        ' From here on, the counter update and all line inserts commit or roll back together.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TintometricoInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            Dim NUMORDEN As String
            sql = "" : sql = ""
            ' NUMORDEN is the DETPC counter plus one for this company, branch, IP and comprobante,
            ' or 1 when no counter row exists; it is written back and selected. With ULTIMO 41 the
            ' batch stores and returns 42, but with no DETPC row the UPDATE and the final SELECT
            ' touch nothing, so no row comes back.
            sql = "declare @NUMORDEN numeric(18) 
set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D 
where D.CODEMPRESA = " & EmpCodigo & " 
and D.CODSUCURSAL = " & codSucursal & " 
and D.IP = @IP 
and D.CODCOMPROBANTE = @CODCOMPROBANTE), 1)) 
update DETPC set ULTIMO = @NUMORDEN where IP = @IP and CODEMPRESA = " & EmpCodigo & " and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = @CODCOMPROBANTE  SELECT @NUMORDEN AS ULTIMONUM FROM DETPC  where IP = @IP and CODEMPRESA = " & EmpCodigo & " and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = @CODCOMPROBANTE "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", IpMaquina)
            cmd.Parameters.AddWithValue("@CODCOMPROBANTE", codcompro)
            dr = cmd.ExecuteReader
            ' When the batch returned a row, its value becomes the order's nropresupuesto on every
            ' line inserted below.
            If dr.HasRows Then
                Dim rc As Integer = 0
                dr.Read()
                NUMORDEN = dr("ULTIMONUM")
                dr.Close()
            End If
            For i = 0 To detVentas.Rows.Count - 1
                codigo = detVentas.Rows(i).Item("CODIGO")
                observacion = detVentas.Rows(i).Item("Observacion")
                cantidad_detalle = detVentas.Rows(i).Item("Cantidad")
                codigoBase = detVentas.Rows(i).Item("CodBase")
                marca = detVentas.Rows(i).Item("CodMarca")
                medida = detVentas.Rows(i).Item("CodMedida")
                monto = detVentas.Rows(i).Item("Monto")

                ' Turns a locale-formatted amount into a dotted decimal: 1.234,50 becomes 1234,50
                ' and then 1234.50.
                monto = monto.Replace(".", "")
                monto = monto.Replace(",", ".")

                sql = "" : sql = ""
                ' FECHATINTOMETRICO and FECGRA take the server time, USAGRA the user, and the
                ' deletion columns start NULL; color, observation, client, preparer and amount are
                ' parameters, while the codes and quantity are concatenated.
                sql = "INSERT INTO TINTOMETRICO (CODTINTOMETRICO,LINEA, CODSUCURSAL, CODCLIENTE, 
CODBASE, CODLINEA, CODUNIDADMEDIDA, CODIGOCOLOR, observacion, 
monto, CODPREPARADOR, cantidad, FECHATINTOMETRICO, nropresupuesto, FECGRA, HORAGRA, USAGRA, 
FECELI, HORAELI, USUELI, MOTELI, CODEMPRESA )
VALUES (" & ultimoNro & ", " & i + 1 & " , " & codSucursal & ", @CODCLIENTE, " & codigoBase & ", " & marca & ", " & medida & ", @CODIGOCOLOR, @OBSERVACION, @MONTO, @CODPREPARADOR, " & cantidad_detalle & ",  getdate()  , " & NUMORDEN & " ,  getdate(), NULL, " & codUsuario & " , NULL,NULL,NULL,NULL,  " & EmpCodigo & " )"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODIGOCOLOR", codigo)
                cmd.Parameters.AddWithValue("@OBSERVACION", observacion)
                cmd.Parameters.AddWithValue("@CODCLIENTE", cliente)
                cmd.Parameters.AddWithValue("@CODPREPARADOR", preparador)
                cmd.Parameters.AddWithValue("@MONTO", monto)
                cmd.ExecuteNonQuery()
                ' Clears the parameters so the next row starts from a clean command.
                cmd.Parameters.Clear()

            Next
            ' Commits only after every row was inserted, so a failure on any line leaves no part
            ' of the order stored.
            myTrans.Commit()
            Return ultimoNro
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("TintometricoInsertar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Stores a new order and invoices it in one transaction, returning the order number or 0, in
    ''' which case nothing is kept. The steps run in the order of the statements below: order lines,
    ''' sale header, sale detail with tax totals, stock, optional credit installment, header totals,
    ''' then the link from the order to the sale.
    ''' </summary>
    Function InsertarConVentas(ByVal codUsuario As Long, ByVal EmpCodigo As Long, ByVal codSucursal As Long, ByVal IpMaquina As String, ByVal codcompro As String, ByVal cliente As String, ByVal preparador As String, ByVal detVentas As DataTable, ByVal detcobranza As DataTable, ByVal codvendedor As Long, ByVal codcondicion As Long, ByVal modalidad As Long, ByVal codlista As Long, ByVal nroTimbradoDetPC As String, ByVal comisionprofesional As String, ByVal nroTimbrado As String, ByVal fechaventa As String, ByVal codruta As String, ByVal codforcobro As String, ByVal serie As String, ByVal iniciovalideztimbrado As String, ByVal CODINDICADORPRESENCIA As String, ByVal CODTIPOTRANSACCION As String, ByVal base As String, medida As String, Optional comprobante_tinto As String = "0") As Long
        Dim cantidadcotizacion, lineacotizacion As String
        ' Branch number used later as the first part of the invoice number.
        Dim s_farmacia As String = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, EmpCodigo)
        Dim cheque As String
        b = Date.Parse(Now, formato)
        strFecha = b
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim observacion, codigo, monto As String
        Dim ci, Med As Integer
        Dim cantidadNota As Decimal

        Dim comprobante As String
        Dim NUMEROCOMPROBANTE As String
        Dim codigo_venta As Long
        Dim ultimoNro As Long
        Dim codtintometrico, fincuota As Integer
        Dim codforcobro2 As String
        Dim cantidad_detalle, cantidad As String
        ' Taken before the transaction begins, like in Insertar; the same number is written to
        ' every line and used at the end to link the lines to the sale.
        ultimoNro = sentFuncion.MaximoMas1("codtintometrico", "Tintometrico", cnn)
        Dim codigoBase As Integer = CType(base, Integer)
        Dim codigoMedida As Integer = CType(medida, Integer)
        codigoMedida = medida
        Dim PRODCODIGO, codigoSucursal As Integer
        codigoSucursal = 17
        codigoSucursal = codSucursal
        b = Date.Parse(Now, formato)
        strFecha = b
        ' An empty or zero payment form is replaced by the text NULL, which becomes a database
        ' NULL when the @CODFORCOBRO parameter is set.
        If codforcobro = "0" Or codforcobro = "" Then
            codforcobro = "NULL"
        End If
        ser.Abrir(sqlc)
        ' Every statement from the counter update to the final link runs in this transaction, so a
        ' failure at any step undoes all earlier steps.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TintometricoInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            Dim NUMORDEN As String
            ' Same counter increment as in Insertar, but keyed by comprobante_tinto, which
            ' defaults to "0" when the caller leaves it out.
            sql = " declare @NUMORDEN numeric(18) 
 set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D 
 where D.CODEMPRESA = " & EmpCodigo & " 
 and D.CODSUCURSAL = " & codSucursal & " 
 and D.IP = @IP 
 and D.CODCOMPROBANTE = @CODCOMPROBANTE), 1)) 
 update DETPC set ULTIMO = @NUMORDEN  where IP = @IP and CODEMPRESA = " & EmpCodigo & "  and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = @CODCOMPROBANTE   SELECT @NUMORDEN AS ULTIMONUM FROM DETPC  where IP = @IP and CODEMPRESA = " & EmpCodigo & "  and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = @CODCOMPROBANTE "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", IpMaquina)
            cmd.Parameters.AddWithValue("@CODCOMPROBANTE", comprobante_tinto)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                NUMORDEN = dr("ULTIMONUM")
                dr.Close()
            Else
                ' The reader is closed on the empty path too, because the connection cannot run
                ' the inserts below while a reader is open on it.
                dr.Close()
            End If
            ' Each input row needs CODIGO, Observacion, Cantidad, CodProducto, Monto, CODBASE,
            ' CODMARCA and CODMEDIDA, and becomes LINEA i + 1 of the order.
            For i = 0 To detVentas.Rows.Count - 1
                codigo = detVentas.Rows(i).Item("CODIGO")
                observacion = detVentas.Rows(i).Item("Observacion")
                cantidad_detalle = detVentas.Rows(i).Item("Cantidad")
                PRODCODIGO = Val(funcion.ExecuteScalar("SELECT CODLINEA FROM PRODUCTOS WHERE CODPRODUCTO = " & detVentas.Rows(i).Item("CodProducto")))

                monto = detVentas.Rows(i).Item("Monto")

                ' Normalizes the amount from 1.234,50 style to 1234.50 before it is sent as a
                ' parameter.
                monto = monto.Replace(".", "")
                monto = monto.Replace(",", ".")
                sql = "" : sql = ""
                ' Here base, line, unit and product are read straight from the row and
                ' concatenated, and nropresupuesto is stored as NULL.
                sql = "INSERT INTO TINTOMETRICO (CODTINTOMETRICO, LINEA,  CODSUCURSAL, CODCLIENTE, 
 CODBASE, CODLINEA, CODUNIDADMEDIDA, CODIGOCOLOR, observacion, 
 monto, CODPREPARADOR, cantidad, FECHATINTOMETRICO,  nropresupuesto, FECGRA, HORAGRA, USAGRA, 
 FECELI, HORAELI, USUELI, MOTELI, CODEMPRESA, CODPRODUCTO)
 VALUES (" & ultimoNro & ", " & i + 1 & " ,  " & codSucursal & ", @CODCLIENTE,  " & detVentas.Rows(i).Item("CODBASE") & ", " & detVentas.Rows(i).Item("CODMARCA") & ", " & detVentas.Rows(i).Item("CODMEDIDA") & ", @CODIGOCOLOR, @OBSERVACION, @MONTO,  @CODPREPARADOR, @CANTIDAD,  getdate(),  " & "  NULL  ,  getdate(), NULL,  " & " " & codUsuario & " , NULL, NULL, NULL, NULL,  " & " " & EmpCodigo & ", " & detVentas.Rows(i).Item("CodProducto") & ")"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODIGOCOLOR", codigo)
                cmd.Parameters.AddWithValue("@OBSERVACION", observacion)
                cmd.Parameters.AddWithValue("@CODCLIENTE", cliente)
                cmd.Parameters.AddWithValue("@CODPREPARADOR", preparador)
                cmd.Parameters.AddWithValue("@MONTO", monto)
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad_detalle)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()


            Next
            Dim CODMONEDA1 As Long
            Dim CODMONEDA2 As Long
            Dim CODPRODUCTODOLAR As Long
            ' The company's first currency becomes the currency of the sale header, of every
            ' detail row and of the price lookup below.
            CODMONEDA1 = sentFuncion.Validar_Tabla_Sin_Empresa("MONEDA1", "CONFIGURACION", "CODEMPRESA", EmpCodigo)
            CODMONEDA2 = sentFuncion.Validar_Tabla_Sin_Empresa("MONEDA2", "CONFIGURACION", "CODEMPRESA", EmpCodigo)
            CODPRODUCTODOLAR = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", "772", EmpCodigo, "")

            ' Takes the sale factor of the latest quotation of each currency; the value argument
            ' closes its own quote, adds the company filter and ends with the SQL line comment
            ' marker, so any text that follows it on that line is ignored by SQL Server. Both
            ' factors are concatenated into the header as COTIZACION1 and COTIZACION2.
            Dim FACTORVENTADOLAR As String = sentFuncion.Descripcion_Tabla("C.FACTORVENTA", "COTIZACION C", " C.FECHAMOVIMIENTO = (select max(fechamovimiento) as Maximo " &
                                                                                                            " from cotizacion where codempresa = C.CODEMPRESA " &
                                                                                                            " and codmoneda = C.CODMONEDA)" & " AND C.CODMONEDA ", CODMONEDA1 & "'  AND C.CODEMPRESA = " & EmpCodigo & "  --", EmpCodigo)
            Dim FACTORVENTAREAL As String = sentFuncion.Descripcion_Tabla("C.FACTORVENTA", "COTIZACION C", " C.FECHAMOVIMIENTO = (select max(fechamovimiento) as Maximo " &
                                                 " from cotizacion where codempresa = C.CODEMPRESA " &
                                                 " and codmoneda = C.CODMONEDA)" & " AND C.CODMONEDA ", CODMONEDA2 & "'  AND C.CODEMPRESA = " & EmpCodigo & "  --", EmpCodigo)
            ' Route and driver come from the client record, replacing the codruta argument; a
            ' client without them gets 0.
            codruta = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "CODCLIENTE", cliente, EmpCodigo, "")
            Dim codchofer As String = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "CODCLIENTE", cliente, EmpCodigo, "")
            If codruta = "" Then
                codruta = 0
            End If
            If codchofer = "" Then
                codchofer = 0
            End If

            ' codforcobro2 has no value assigned before this point, so it becomes the text null
            ' and CODCLIENTEPROFESIONAL is stored as NULL.
            If codforcobro2 Is Nothing Or codforcobro2 = "" Then
                codforcobro2 = "null"
            End If

            ' Converts the commission from 1.234,50 style to 1234.50 before it is passed as a
            ' parameter.
            comisionprofesional = comisionprofesional.Replace(".", "")
            comisionprofesional = comisionprofesional.Replace(",", ".")

            sql = "" : sql = ""
            ' CODVENTA is the highest sale code plus one. The invoice number is branch plus the
            ' first three characters of @TIMBRADO plus the counter zero-padded to seven digits:
            ' branch 001, stamp 001 and counter 42 give 0010010000042. While a later sale of this
            ' branch and comprobante already has that number, the counter goes up by one and the
            ' number is rebuilt. The final counter goes to NUMVENTATIMBRADO and back to DETPC, and
            ' the VALUES list matches the column list by position, so a new column needs its value
            ' at the same place.
            sql = "declare @EXISTE numeric(18), 
@CODVENTA numeric(9), @CONDICION integer, 
@NUMEROCOMPROBANTE varchar(20), 
@NUMEROCOMPROBANTE1 varchar(20), 
@NUMORDEN1 numeric(18), 
@NUMSUCURSAL char(3), 
@NROTIMBRADO char(3) 
set @NUMSUCURSAL = '" & s_farmacia & "'
set @CODVENTA = (select isnull(max(CODVENTA),0)+1 from VENTAS) set @CONDICION = 10 
set @NROTIMBRADO = @TIMBRADO 
set @NUMORDEN1 = (select isnull((select D.ULTIMO + 1 as ULTIMO  from DETPC D 
 where D.CODEMPRESA = " & EmpCodigo & " 
 and D.CODSUCURSAL = " & codSucursal & " 
 and D.IP = @IP 
 and D.CODCOMPROBANTE = @CODCOMPROBANTE), 1)) 
while @CONDICION = 10 
	begin
       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN1)) + rtrim(@NUMORDEN1) 
		select @EXISTE= isnull(max(CODVENTA),0) from VENTAS 
       where NUMVENTA = @NUMEROCOMPROBANTE1  
       and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime)
       and CODSUCURSAL = " & codSucursal & " 
       and CODCOMPROBANTE = @CODCOMPROBANTE 
		if @EXISTE = 0 
			begin
				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 
				set @CONDICION = 20 
			end
		else
			begin
				set @NUMORDEN1 = @NUMORDEN1 + 1 
			end
	end
 insert into VENTAS(CODVENTA,NROTIMBRADO, CODMONEDA,  CODUSUARIO, CODEMPRESA, CODSUCURSAL,  CODCLIENTE, CODCOMPROBANTE, NUMVENTA,  NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO,  CODVENDEDOR, TIPOVENTA,  COTIZACION1, COTIZACION2, MODALIDADPAGO,  TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO,  ESTADO, FECGRA, TIPOPRECIO, DIRENVIO,  COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA,  CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS,CODFORCOBRO, SERIE, INICIOVALIDEZTIMBRADO, CODINDICADORPRESENCIA,CODTIPOTRANSACCION) 
 values (@CODVENTA, @NROTIMBRADODETPC, " & CODMONEDA1 & ", " & codUsuario & ",  " & EmpCodigo & ", " & codSucursal & ", @CODCLIENTE,  @CODCOMPROBANTE, @NUMEROCOMPROBANTE1, @NUMORDEN1, @FECHAVENTA,  0, " & codvendedor & ", 1,  " & FACTORVENTADOLAR & ", " & FACTORVENTAREAL & ", '" & modalidad & "',  0, 0,  0,  0, 0, getdate(),  " & codlista & ", '',  @COMISIONPROFESIONAL, " & codforcobro2 & ",  " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ",  " & codigoSucursal & ", NULL, " & codtintometrico & ", " & fincuota & ", @CODFORCOBRO, @SERIE, @INICIOVALIDEZTIMBRADO, @CODINDICADORPRESENCIA, @CODTIPOTRANSACCION) 
 update DETPC set ULTIMO = @NUMORDEN1  where IP = @IP and CODEMPRESA = " & EmpCodigo & "  and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = @CODCOMPROBANTE  select @CODVENTA as CODIGO, @NUMEROCOMPROBANTE as NUMERO "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@TIMBRADO", nroTimbrado)
            cmd.Parameters.AddWithValue("@IP", IpMaquina)
            cmd.Parameters.AddWithValue("@CODCOMPROBANTE", codcompro)
            cmd.Parameters.AddWithValue("@NROTIMBRADODETPC", nroTimbradoDetPC)
            cmd.Parameters.AddWithValue("@CODCLIENTE", cliente)
            cmd.Parameters.AddWithValue("@FECHAVENTA", fechaventa)
            cmd.Parameters.AddWithValue("@COMISIONPROFESIONAL", comisionprofesional)
            ' CObj on both branches gives If a common Object type, so DBNull and the text code can
            ' share one parameter.
            cmd.Parameters.AddWithValue("@CODFORCOBRO", If(codforcobro = "NULL", CObj(DBNull.Value), CObj(codforcobro)))
            cmd.Parameters.AddWithValue("@SERIE", serie)
            cmd.Parameters.AddWithValue("@INICIOVALIDEZTIMBRADO", iniciovalideztimbrado)
            cmd.Parameters.AddWithValue("@CODINDICADORPRESENCIA", CODINDICADORPRESENCIA)
            cmd.Parameters.AddWithValue("@CODTIPOTRANSACCION", CODTIPOTRANSACCION)
            '/Insertando el Detalle de Ventas y descontando de la sucursal 
            cmd.CommandText = sql
            ' The assignments, INSERT and UPDATE in the batch return no result set, so the
            ' reader's first result is the closing select of CODVENTA and the invoice number.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigo_venta = dr("CODIGO")
                NUMEROCOMPROBANTE = dr("NUMERO")
                dr.Close()
            End If
            Dim total_iva10, total_iva5, total_ivaEXENTAS As Decimal
            Dim iva As Decimal
            Dim iva2 As String
            Dim costoAnterior, costoPP As String
            Dim montoBruto, montoNeto, precioLista As Decimal
            Dim importe_iva10, importe_iva5, total_exenta, TOTAL_GENERAL, TOTAL_GENERAL2 As Decimal
            Dim PRECIONETO, PRECIOBRUTO, precioneto2, COSTOULTIMO, costopromedioreal, iva1, iva3, iva4 As String
            Dim exenta, iva10, iva5, EXENTA2 As String
            total_iva10 = 0 : total_iva5 = 0 : total_ivaEXENTAS = 0

            ' **************************************  se recorre para descontar los TINTOMETRICOS  *******************************************'
            For i = 0 To detVentas.Rows.Count - 1
                ' CARGAR DATOS DLE PRODUCTO 
                ds1 = New DataSet()
                ds1.Dispose()
                ds1.Clear()
                ' Looks up the product's tax and cost data for the branch, price list and first
                ' currency.
                ds1 = sentventas.Productos_Datos_Lista2(detVentas.Rows(i).Item("CodProducto"), EmpCodigo, codSucursal, codlista, CODMONEDA1)
                Dim result As DataTable = ds1.Tables("Table")
                ' The loop overwrites the values on each row, so with several rows the last one
                ' wins, and with none the values of the previous product stay.
                For j = 0 To result.Rows.Count - 1
                    iva = CType(result.Rows(j).Item("COHEFICIENTEIVA"), Decimal)
                    iva2 = result.Rows(j).Item("PORCENTAJEIVA")
                    costoAnterior = result.Rows(j).Item("COSTOANTERIOR")
                    costoPP = result.Rows(j).Item("COSTOPP")
                Next
                cantidadNota = detVentas.Rows(i).Item("cantidad")
                montoBruto = detVentas.Rows(i).Item("Monto")
                ' Divides the gross amount by the tax coefficient: Monto 110000 with coefficient
                ' 1.1 gives a net of 100000.
                montoNeto = detVentas.Rows(i).Item("Monto") / iva
                cantidad = detVentas.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                PRECIONETO = detVentas.Rows(i).Item("Monto")
                PRECIONETO = PRECIONETO.Replace(".", "")
                PRECIONETO = PRECIONETO.Replace(",", ".")
                precioLista = detVentas.Rows(i).Item("Monto") / iva
                ' The Decimal is turned into text with the current culture and then normalized, so
                ' 100000,5 becomes 100000.5.
                precioneto2 = precioLista
                precioneto2 = precioneto2.Replace(".", "")
                precioneto2 = precioneto2.Replace(",", ".")
                PRECIOBRUTO = detVentas.Rows(i).Item("Monto")
                PRECIOBRUTO = PRECIOBRUTO.Replace(".", "")
                PRECIOBRUTO = PRECIOBRUTO.Replace(",", ".")
                costopromedioreal = costoPP
                ' The text is compared as a number: a positive COSTOPP is used as the average
                ' cost, otherwise COSTOANTERIOR, so COSTOPP 0 falls back to the previous cost.
                If costopromedioreal > 0 Then
                    costopromedioreal = costoPP
                Else
                    costopromedioreal = costoAnterior
                End If
                costopromedioreal = costopromedioreal.Replace(".", "")
                costopromedioreal = costopromedioreal.Replace(",", ".")
                COSTOULTIMO = costoAnterior
                COSTOULTIMO = COSTOULTIMO.Replace(".", "")
                COSTOULTIMO = COSTOULTIMO.Replace(",", ".")

                iva1 = iva2
                iva1 = iva1.Replace(".", "")
                iva1 = iva1.Replace(",", ".")

                ' These become the [DESC] and PORCENCOMI columns, so detail rows are stored with
                ' no discount and no commission.
                iva3 = 0
                iva4 = 0

                sql = "" : sql = ""

                ' Columns are filled by position: PRECIOVENTABRUTO and PRECIOVENTALISTA get the
                ' amount as entered and PRECIOVENTANETO the amount divided by the coefficient;
                ' LINEANUMERO and LINEAPEDIDO both get the zero-based index i.
                sql = " INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " &
                         " PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, " &
                         " COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO) " &
                         " VALUES (" & detVentas.Rows(i).Item("Codproducto") & ", " & codigo_venta & ", " & " " & CODMONEDA1 & ", " & " " & cantidad & ", " & " " & PRECIONETO & ", " & " " & precioneto2 & ", " & " " & PRECIOBRUTO & ", " & " " & costopromedioreal & ", " & " " & COSTOULTIMO & ", " & " " & iva1 & ", " & " " & iva3 & ", " & " " & iva4 & ", " & i & ", " & i & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' ACUMULADORES DE TOTALES 
                cmd.CommandText = "SELECT ISNULL(CLIENTEEXENTO,0) FROM CLIENTES WHERE CODCLIENTE = @CODCLIENTE"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODCLIENTE", cliente)
                Dim clienteExento As String = Convert.ToString(cmd.ExecuteScalar())
                cmd.Parameters.Clear()
                ' An exempt client puts the full quantity times amount into the exempt total.
                ' Otherwise a product with a non-zero tax rate adds quantity times net to
                ' TOTALGRAVADA and quantity times the tax part to TOTALIVA: 2 units at 110000 with
                ' coefficient 1.1 add 200000 and 20000. A zero-rate product adds quantity times
                ' gross to the exempt total.
                If clienteExento = "1" Then
                    total_ivaEXENTAS = total_ivaEXENTAS + CDec(cantidad * PRECIONETO)
                ElseIf iva2 <> 0 Then
                    importe_iva10 = cantidadNota * montoNeto
                    importe_iva5 = cantidadNota * (montoBruto - montoNeto)
                    total_iva10 = total_iva10 + importe_iva10
                    total_iva5 = total_iva5 + importe_iva5
                Else
                    total_exenta = cantidadNota * montoBruto
                    total_ivaEXENTAS = total_ivaEXENTAS + total_exenta
                End If
                ' Running total of quantity times amount over all rows, used as the credit
                ' installment amount.
                TOTAL_GENERAL = cantidad * PRECIONETO
                TOTAL_GENERAL2 = TOTAL_GENERAL2 + TOTAL_GENERAL

            Next

            ' Third pass: subtracts each sold quantity from the branch stock, creating the stock
            ' row when the product has none yet.
            For i = 0 To detVentas.Rows.Count - 1
                sql = "" : sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, " &
                   " CANTIDAD AS EXISTENCIA " &
                   " FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " " &
                   " AND CODPRODUCTO = " & detVentas.Rows(i).Item("CODPRODUCTO") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim exis As Integer = 0
                Dim TOTALDET As Decimal = 0
                Dim cantidad2 As Decimal
                Try
                    ' With no stock row, Read returns False and reading the column throws; the
                    ' empty Catch swallows that, so exis stays 0 and the insert path is taken.
                    dr.Read()
                    If dr("existe") = 0 Then
                        exis = 0
                    Else
                        exis = 1
                        TOTALDET = dr("EXISTENCIA")
                    End If
                Catch ex As Exception

                Finally
                    dr.Close()
                End Try
                cantidad2 = detVentas.Rows(i).Item("cantidad")
                cantidad = detVentas.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' A new stock row starts negative, so selling 3 units of a product with no row
                ' stores CANTIDAD -3, with the sale date as ULTIMOINVENTARIO.
                If exis = 0 Then
                    sql = "" : sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL,  CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " &
                     " VALUES (" & detVentas.Rows(i).Item("Codproducto") & ", " & codSucursal & ", " & " " & cantidad & " *-1, 0, @FECHAVENTA, GETDATE())"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@FECHAVENTA", fechaventa)
                Else
                    sql = "" : sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL " &
                     " SET CANTIDAD = CANTIDAD - " & cantidad & " " &
                     " WHERE CODSUCURSAL = " & codSucursal & " " &
                     " AND CODPRODUCTO = " & detVentas.Rows(i).Item("Codproducto") & ""
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' A credit sale gets a single installment for the whole total, due 30 days after the
            ' sale date, with the full amount as both import and balance.
            If Val(modalidad) = 1 Then 'si es credito
                EXENTA2 = TOTAL_GENERAL2
                EXENTA2 = EXENTA2.Replace(".", "")
                EXENTA2 = EXENTA2.Replace(",", ".")
                sql = "" : sql = ""
                Dim fechavencimiento As Date = CDate(fechaventa)
                fechavencimiento = fechavencimiento.AddDays(30)
                Dim fechacredito As String = fechavencimiento.ToShortDateString
                sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " &
                            " VALUES (" & codigo_venta & ", 1, " & codUsuario & ", " & EmpCodigo & ", '" & fechacredito & "', " & EXENTA2 & ", " & EXENTA2 & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' Math.Round uses banker's rounding, so 20000.5 becomes 20000 and 20001.5 becomes
            ' 20002, before the totals overwrite the zeros inserted with the header.
            exenta = Math.Round(total_ivaEXENTAS, 0)
            exenta = exenta.Replace(",", ".")
            iva10 = Math.Round(total_iva10, 0)
            iva10 = iva10.Replace(",", ".")
            iva5 = Math.Round(total_iva5, 0)
            iva5 = iva5.Replace(",", ".")
            sql = "" : sql = ""
            sql = "UPDATE VENTAS SET TOTALEXENTA = " & exenta & ", " & " TOTALGRAVADA = " & iva10 & ", TOTALIVA = " & iva5 & " " & " WHERE CODVENTA  = " & codigo_venta
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "" : sql = ""
            ' Links every line of the new order to the sale; this is the link the Inmo readers
            ' rely on.
            sql = "UPDATE TINTOMETRICO SET CODVENTA = " & codigo_venta & "  " &
             " WHERE CODTINTOMETRICO = " & ultimoNro & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return ultimoNro
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("TintometricoInsertar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function


    ''' <summary>
    ''' Same sequence as InsertarConVentas with a shorter VENTAS column list. Base, line and unit
    ''' come from CodBase, CodMarca and CodMedida, the counter value is kept as nropresupuesto, the
    ''' commission is a Decimal concatenated into the SQL, and tax totals depend only on the
    ''' product's rate, not on the client.
    ''' </summary>
    Function InsertarConVentasan(ByVal codUsuario As Long, ByVal EmpCodigo As Long, ByVal codSucursal As Long, ByVal IpMaquina As String, ByVal codcompro As String, ByVal cliente As String, ByVal preparador As String, ByVal detVentas As DataTable, ByVal codvendedor As Long, ByVal codcondicion As Long, ByVal modalidad As Long, ByVal codlista As Long, ByVal nroTimbradoDetPC As String, ByVal comisionprofesional As Decimal, ByVal nroTimbrado As String, ByVal fechaventa As String, Optional comprobante_tinto As String = "0") As Long
        Dim cantidadcotizacion, lineacotizacion As String
        Dim s_farmacia As String = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, EmpCodigo)
        Dim cheque As String
        b = Date.Parse(Now, formato)
        strFecha = b
        cnn = New System.Data.SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim observacion, codigo, monto As String
        Dim cantidadNota As Decimal
        Dim codigo_venta As Long
        Dim codigoBase, marca, medida As Integer
        Dim cantidad_detalle, cantidad As String
        Dim NUMEROCOMPROBANTE, codruta As String

        Dim ultimoNro As Long
        Dim codtintometrico, fincuota As Integer
        Dim codforcobro2 As String
        ultimoNro = sentFuncion.MaximoMas1("codtintometrico", "Tintometrico", cnn)
        Dim codigoMedida As Integer
        Dim PRODCODIGO, codigoSucursal As Integer
        codigoSucursal = 17
        codigoSucursal = codSucursal
        b = Date.Parse(Now, formato)
        strFecha = b
        ser.Abrir(sqlc)
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TintometricoInsertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            Dim NUMORDEN As String
            ' Same counter increment as the other inserts, keyed by comprobante_tinto.
            sql = " declare @NUMORDEN numeric(18) 
 set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D 
 where D.CODEMPRESA = " & EmpCodigo & " 
 and D.CODSUCURSAL = " & codSucursal & " 
 and D.IP = @IP 
 and D.CODCOMPROBANTE = @CODCOMPROBANTE), 1)) 
 update DETPC set ULTIMO = @NUMORDEN  where IP = @IP and CODEMPRESA = " & EmpCodigo & "  and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = @CODCOMPROBANTE   SELECT @NUMORDEN AS ULTIMONUM FROM DETPC  where IP = @IP and CODEMPRESA = " & EmpCodigo & "  and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = @CODCOMPROBANTE "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", IpMaquina)
            cmd.Parameters.AddWithValue("@CODCOMPROBANTE", comprobante_tinto)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                NUMORDEN = dr("ULTIMONUM")
                dr.Close()
            End If
            For i = 0 To detVentas.Rows.Count - 1
                codigo = detVentas.Rows(i).Item("CODIGO")
                observacion = detVentas.Rows(i).Item("Observacion")
                cantidad_detalle = detVentas.Rows(i).Item("Cantidad")
                codigoBase = detVentas.Rows(i).Item("CodBase")
                marca = detVentas.Rows(i).Item("CodMarca")
                medida = detVentas.Rows(i).Item("CodMedida")
                monto = detVentas.Rows(i).Item("Monto")

                monto = monto.Replace(".", "")
                monto = monto.Replace(",", ".")
                sql = "" : sql = ""
                ' Unlike InsertarConVentas, this insert stores NUMORDEN as nropresupuesto and
                ' takes the codes from the row variables read above.
                sql = "INSERT INTO TINTOMETRICO (CODTINTOMETRICO, LINEA,  CODSUCURSAL, CODCLIENTE, 
 CODBASE, CODLINEA, CODUNIDADMEDIDA, CODIGOCOLOR, observacion, 
 monto, CODPREPARADOR, cantidad, FECHATINTOMETRICO,  nropresupuesto, FECGRA, HORAGRA, USAGRA, 
 FECELI, HORAELI, USUELI, MOTELI, CODEMPRESA, CODPRODUCTO)
 VALUES (" & ultimoNro & ", " & i + 1 & " ,  " & codSucursal & ", @CODCLIENTE,  " & codigoBase & ", " & marca & ",  " & medida & ", @CODIGOCOLOR,  @OBSERVACION, @MONTO,  @CODPREPARADOR, @CANTIDAD,  getdate(),  " & NUMORDEN & " ,  getdate(), NULL,  " & codUsuario & " , NULL, NULL, NULL, NULL,  " & EmpCodigo & ", " & detVentas.Rows(i).Item("CodProducto") & ")"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODIGOCOLOR", codigo)
                cmd.Parameters.AddWithValue("@OBSERVACION", observacion)
                cmd.Parameters.AddWithValue("@CODCLIENTE", cliente)
                cmd.Parameters.AddWithValue("@CODPREPARADOR", preparador)
                cmd.Parameters.AddWithValue("@MONTO", monto)
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad_detalle)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()


            Next
            Dim CODMONEDA1 As Long
            Dim CODMONEDA2 As Long
            Dim CODPRODUCTODOLAR As Long
            CODMONEDA1 = sentFuncion.Validar_Tabla_Sin_Empresa("MONEDA1", "CONFIGURACION", "CODEMPRESA", EmpCodigo)
            CODMONEDA2 = sentFuncion.Validar_Tabla_Sin_Empresa("MONEDA2", "CONFIGURACION", "CODEMPRESA", EmpCodigo)
            CODPRODUCTODOLAR = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", "772", EmpCodigo, "")

            Dim FACTORVENTADOLAR As String = sentFuncion.Descripcion_Tabla("C.FACTORVENTA", "COTIZACION C", " C.FECHAMOVIMIENTO = (select max(fechamovimiento) as Maximo " &
                                                                                                            " from cotizacion where codempresa = C.CODEMPRESA " &
                                                                                                            " and codmoneda = C.CODMONEDA)" & " AND C.CODMONEDA ", CODMONEDA1 & "'  AND C.CODEMPRESA = " & EmpCodigo & "  --", EmpCodigo)
            Dim FACTORVENTAREAL As String = sentFuncion.Descripcion_Tabla("C.FACTORVENTA", "COTIZACION C", " C.FECHAMOVIMIENTO = (select max(fechamovimiento) as Maximo " &
                                                 " from cotizacion where codempresa = C.CODEMPRESA " &
                                                 " and codmoneda = C.CODMONEDA)" & " AND C.CODMONEDA ", CODMONEDA2 & "'  AND C.CODEMPRESA = " & EmpCodigo & "  --", EmpCodigo)
            codruta = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "CODCLIENTE", cliente, EmpCodigo, "")
            Dim codchofer As String = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "CODCLIENTE", cliente, EmpCodigo, "")
            If codruta = "" Then
                codruta = 0
            End If
            If codchofer = "" Then
                codchofer = 0
            End If

            If codforcobro2 Is Nothing Or codforcobro2 = "" Then
                codforcobro2 = "null"
            End If

            sql = "" : sql = ""
            ' Same invoice numbering loop as InsertarConVentas, but the header leaves out payment
            ' form, series, stamp start date, presence indicator and transaction type.
            sql = "declare @EXISTE numeric(18), 
@CODVENTA numeric(9), @CONDICION integer, 
@NUMEROCOMPROBANTE varchar(20), 
@NUMEROCOMPROBANTE1 varchar(20), 
@NUMORDEN numeric(18), 
@NUMSUCURSAL char(3), 
@NROTIMBRADO char(3) 
set @NUMSUCURSAL = '" & s_farmacia & "'
set @CODVENTA = (select isnull(max(CODVENTA),0)+1 from VENTAS) set @CONDICION = 10 
set @NROTIMBRADO = @TIMBRADO 
set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO  from DETPC D 
 where D.CODEMPRESA = " & EmpCodigo & " 
 and D.CODSUCURSAL = " & codSucursal & " 
 and D.IP = @IP 
 and D.CODCOMPROBANTE = @CODCOMPROBANTE), 1)) 
while @CONDICION = 10 
	begin
       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) 
		select @EXISTE= isnull(max(CODVENTA),0) from VENTAS 
       where NUMVENTA = @NUMEROCOMPROBANTE1  
       and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime)
       and CODSUCURSAL = " & codSucursal & " 
       and CODCOMPROBANTE = @CODCOMPROBANTE 
		if @EXISTE = 0 
			begin
				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 
				set @CONDICION = 20 
			end
		else
			begin
				set @NUMORDEN = @NUMORDEN + 1 
			end
	end
 insert into VENTAS(CODVENTA,NROTIMBRADO, CODMONEDA,  CODUSUARIO, CODEMPRESA, CODSUCURSAL,  CODCLIENTE, CODCOMPROBANTE, NUMVENTA,  NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO,  CODVENDEDOR, TIPOVENTA,  COTIZACION1, COTIZACION2, MODALIDADPAGO,  TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO,  ESTADO, FECGRA, TIPOPRECIO, DIRENVIO,  COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA,  CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS)  values (@CODVENTA, @NROTIMBRADODETPC, " & CODMONEDA1 & ", " & codUsuario & ",  " & EmpCodigo & ", " & codSucursal & ", @CODCLIENTE,  @CODCOMPROBANTE, @NUMEROCOMPROBANTE1, @NUMORDEN, @FECHAVENTA,  0, " & codvendedor & ", 1,  " & FACTORVENTADOLAR & ", " & FACTORVENTAREAL & ", '" & modalidad & "',  0, 0,  0,  0, 0, getdate(),  " & codlista & ", '',  " & comisionprofesional & ", " & codforcobro2 & ",  " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer & ",  " & codigoSucursal & ", NULL, " & codtintometrico & ", " & fincuota & ")  update DETPC set ULTIMO = @NUMORDEN  where IP = @IP and CODEMPRESA = " & EmpCodigo & "  and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = @CODCOMPROBANTE  select @CODVENTA as CODIGO, @NUMEROCOMPROBANTE as NUMERO "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@TIMBRADO", nroTimbrado)
            cmd.Parameters.AddWithValue("@IP", IpMaquina)
            cmd.Parameters.AddWithValue("@CODCOMPROBANTE", codcompro)
            cmd.Parameters.AddWithValue("@NROTIMBRADODETPC", nroTimbradoDetPC)
            cmd.Parameters.AddWithValue("@CODCLIENTE", cliente)
            cmd.Parameters.AddWithValue("@FECHAVENTA", fechaventa)
            '/Insertando el Detalle de Ventas y descontando de la sucursal 
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigo_venta = dr("CODIGO")
                NUMEROCOMPROBANTE = dr("NUMERO")
                dr.Close()
            End If
            Dim total_iva10, total_iva5, total_ivaEXENTAS As Decimal
            Dim iva As Decimal
            Dim iva2 As String
            Dim costoAnterior, costoPP As String
            Dim montoBruto, montoNeto, precioLista As Decimal
            Dim importe_iva10, importe_iva5, total_exenta, TOTAL_GENERAL, TOTAL_GENERAL2 As Decimal
            Dim PRECIONETO, PRECIOBRUTO, precioneto2, COSTOULTIMO, costopromedioreal, iva1, iva3, iva4 As String
            Dim exenta, iva10, iva5, EXENTA2 As String
            total_iva10 = 0 : total_iva5 = 0 : total_ivaEXENTAS = 0

            ' **************************************  se recorre para descontar los TINTOMETRICOS  *******************************************'
            For i = 0 To detVentas.Rows.Count - 1
                ' CARGAR DATOS DLE PRODUCTO 
                ds1 = New DataSet()
                ds1.Dispose()
                ds1.Clear()
                ' Uses Productos_Datos_Lista instead of the Lista2 variant used by
                ' InsertarConVentas.
                ds1 = sentventas.Productos_Datos_Lista(detVentas.Rows(i).Item("CodProducto"), EmpCodigo, codSucursal, codlista, CODMONEDA1)
                Dim result As DataTable = ds1.Tables("Table")
                For j = 0 To result.Rows.Count - 1
                    iva = CType(result.Rows(j).Item("COHEFICIENTEIVA"), Decimal)
                    iva2 = result.Rows(j).Item("PORCENTAJEIVA")
                    costoAnterior = result.Rows(j).Item("COSTOANTERIOR")
                    costoPP = result.Rows(j).Item("COSTOPP")
                Next
                cantidadNota = detVentas.Rows(i).Item("cantidad")
                montoBruto = detVentas.Rows(i).Item("Monto")
                montoNeto = detVentas.Rows(i).Item("Monto") / iva
                cantidad = detVentas.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                PRECIONETO = detVentas.Rows(i).Item("Monto")
                PRECIONETO = PRECIONETO.Replace(".", "")
                PRECIONETO = PRECIONETO.Replace(",", ".")
                precioLista = detVentas.Rows(i).Item("Monto") / iva
                precioneto2 = precioLista
                precioneto2 = precioneto2.Replace(".", "")
                precioneto2 = precioneto2.Replace(",", ".")
                PRECIOBRUTO = detVentas.Rows(i).Item("Monto")
                PRECIOBRUTO = PRECIOBRUTO.Replace(".", "")
                PRECIOBRUTO = PRECIOBRUTO.Replace(",", ".")
                costopromedioreal = costoPP
                If costopromedioreal > 0 Then
                    costopromedioreal = costoPP
                Else
                    costopromedioreal = costoAnterior
                End If
                costopromedioreal = costopromedioreal.Replace(".", "")
                costopromedioreal = costopromedioreal.Replace(",", ".")
                COSTOULTIMO = costoAnterior
                COSTOULTIMO = COSTOULTIMO.Replace(".", "")
                COSTOULTIMO = COSTOULTIMO.Replace(",", ".")

                iva1 = iva2
                iva1 = iva1.Replace(".", "")
                iva1 = iva1.Replace(",", ".")

                iva3 = 0
                iva4 = 0

                sql = "" : sql = ""

                ' The text i + 1 is evaluated by SQL Server, so the first row stores LINEANUMERO 1
                ' while LINEAPEDIDO keeps 0.
                sql = " INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " &
                         " PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, " &
                         " COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO) " &
                         " VALUES (" & detVentas.Rows(i).Item("Codproducto") & ", " & codigo_venta & ", " & " " & CODMONEDA1 & ", " & " " & cantidad & ", " & " " & PRECIONETO & ", " & " " & precioneto2 & ", " & " " & PRECIOBRUTO & ", " & " " & costopromedioreal & ", " & " " & COSTOULTIMO & ", " & " " & iva1 & ", " & " " & iva3 & ", " & " " & iva4 & ", " & " " & i & " + 1, " & " " & i & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' ACUMULADORES DE TOTALES 
                If iva2 = 0 Then
                    total_exenta = cantidadNota * montoBruto
                    total_ivaEXENTAS = total_ivaEXENTAS + total_exenta
                ElseIf iva2 <> 0 Then
                    importe_iva10 = cantidadNota * montoNeto
                    importe_iva5 = cantidadNota * (montoBruto - montoNeto)
                    total_iva10 = total_iva10 + importe_iva10
                    total_iva5 = total_iva5 + importe_iva5
                End If


                TOTAL_GENERAL = cantidad * PRECIONETO
                TOTAL_GENERAL2 = TOTAL_GENERAL2 + TOTAL_GENERAL

            Next

            ' Stock is updated as in InsertarConVentas, with a negative new row when the product
            ' has no stock row yet.
            For i = 0 To detVentas.Rows.Count - 1
                sql = "" : sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, " &
                   " CANTIDAD AS EXISTENCIA " &
                   " FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " " &
                   " AND CODPRODUCTO = " & detVentas.Rows(i).Item("CODPRODUCTO") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim exis As Integer = 0
                Dim TOTALDET As Decimal = 0
                Dim cantidad2 As Decimal
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        exis = 0
                    Else
                        exis = 1
                        TOTALDET = dr("EXISTENCIA")
                    End If
                Catch ex As Exception

                Finally
                    dr.Close()
                End Try
                cantidad2 = detVentas.Rows(i).Item("cantidad")
                cantidad = detVentas.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                If exis = 0 Then
                    sql = "" : sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL,  CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " &
                     " VALUES (" & detVentas.Rows(i).Item("Codproducto") & ", " & codSucursal & ", " & " " & cantidad & " *-1, 0, @FECHAVENTA, GETDATE())"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@FECHAVENTA", fechaventa)
                Else
                    sql = "" : sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL " &
                     " SET CANTIDAD = CANTIDAD - " & cantidad & " " &
                     " WHERE CODSUCURSAL = " & codSucursal & " " &
                     " AND CODPRODUCTO = " & detVentas.Rows(i).Item("Codproducto") & ""
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' A credit sale gets one installment for the whole total, due 30 days after the sale
            ' date.
            If Val(modalidad) = 1 Then 'si es credito
                EXENTA2 = TOTAL_GENERAL2
                EXENTA2 = EXENTA2.Replace(".", "")
                EXENTA2 = EXENTA2.Replace(",", ".")
                sql = "" : sql = ""
                Dim fechavencimiento As Date = CDate(fechaventa)
                fechavencimiento = fechavencimiento.AddDays(30)
                Dim fechacredito As String = fechavencimiento.ToShortDateString
                sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " &
                            " VALUES (" & codigo_venta & ", 1, " & codUsuario & ", " & EmpCodigo & ", '" & fechacredito & "', " & EXENTA2 & ", " & EXENTA2 & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' Banker's rounding to whole units, as in InsertarConVentas.
            exenta = Math.Round(total_ivaEXENTAS, 0)
            exenta = exenta.Replace(",", ".")
            iva10 = Math.Round(total_iva10, 0)
            iva10 = iva10.Replace(",", ".")
            iva5 = Math.Round(total_iva5, 0)
            iva5 = iva5.Replace(",", ".")
            sql = "" : sql = ""
            sql = "UPDATE VENTAS SET TOTALEXENTA = " & exenta & ", " & " TOTALGRAVADA = " & iva10 & ", TOTALIVA = " & iva5 & " " & " WHERE CODVENTA  = " & codigo_venta
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "" : sql = ""
            ' Links the order to its sale so the Inmo readers can find it.
            sql = "UPDATE TINTOMETRICO SET CODVENTA = " & codigo_venta & "  " &
             " WHERE CODTINTOMETRICO = " & ultimoNro & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return ultimoNro
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("TintometricoInsertar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the lines of one invoiced order together with its sale header data, filling the same
    ''' dtDescripcion table as DsRecorrerDescripcion.
    ''' </summary>
    Function DsRecorrerDescripcionInmo(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The INNER JOINs to VENTAS, VENDEDOR, TIPOCOMPROBANTE, CONDICIONPAGO and TIPOLISTA drop
        ' the order when it has no sale or one of those references is missing. TOTALVENTA is
        ' exempt plus taxable plus tax minus discount, so 0, 200000, 20000 and 0 give 220000, and
        ' style 103 formats FECHA as dd/mm/yyyy.
        sql = "SELECT  T.CODBASE AS BASE, RTRIM(B.codBASE) AS NUMBASE, 
 T.CODLINEA AS MARCA,RTRIM(L.NUMLINEA) AS NUMMARCA, RTRIM(U.NUMMEDIDA) AS NUMMEDIDA,  
 T.CODUNIDADMEDIDA AS MEDIDA, T.OBSERVACION AS OBSERVACION, 
 T.MONTO AS MONTO, T.CODIGOCOLOR AS CODIGOCOLOR,T.CODCLIENTE AS CODCLIENTE,
 RTRIM(APELLIDO)+' '+RTRIM(NOMBRE) AS APELLIDO, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, 
 P.NUMPREPARADOR AS NUMPREPARADOR, P.DESPREPARADOR AS DESPREPARADOR, 
 ISNULL(T.CANTIDAD,0) AS CANTIDAD, ISNULL((CANTIDAD*MONTO),0) AS TOTAL,   
 T.NROPRESUPUESTO AS ORDEN, T.CODLINEA AS LINEA, T.CODVENTA AS CODVENTA, 
 V.CODCOMPROBANTE, TC.NUMTIPOCOMPRO AS NUMCOMPROBANTE,  TC.DESCOMPROBANTE AS DESCOMPROBANTE,ISNULL(V.CODFORCOBRO,0) AS CODFORCOBRO,ISNULL(RTRIM(TF.NUMFORCOBRO),'') AS NUMFORCOBRO,ISNULL(RTRIM(TF.DESFORCOBRO),'') AS DESFORCOBRO, 
 ISNULL(V.MODALIDADPAGO, 0) AS MODALIDADPAGO, 
 V.CODCONDICION AS CODCONDICION, CP.NUMCONDICION, 
 CP.DESCONDICION, V.CODVENDEDOR, VE.NUMVENDEDOR, VE.DESVENDEDOR, 
 V.CODLISTA, TL.NUMLISTA, TL.DESLISTA, convert(varchar, v.fechaventa, 103) as FECHA,((V.TOTALEXENTA+V.TOTALGRAVADA+ V.TOTALIVA)-V.TOTALDESCUENTO) AS TOTALVENTA , 
 RTRIM(V.NUMVENTA) AS NUMVENTA, ISNULL(R.CODRUTA,0) AS CODRUTA, RTRIM(ISNULL(NUMRUTA,'')) AS NUMRUTA, RTRIM(ISNULL(DESRUTA,'')) AS DESRUTA 
 FROM  TINTOMETRICO T 
 INNER JOIN VENTAS V ON V.CODVENTA = T.CODVENTA 
 LEFT OUTER JOIN TIPOFORMACOBRO TF ON V.CODFORCOBRO = TF.CODFORCOBRO 
 INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR 
 INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE 
 INNER JOIN CONDICIONPAGO CP ON V.CODCONDICION = CP.CODCONDICION 
 INNER JOIN TIPOLISTA TL ON TL.CODLISTA = V.CODLISTA 
 LEFT OUTER JOIN BASE B ON T.CODBASE = B.CODBASE 
 LEFT OUTER JOIN LINEA L ON T.CODLINEA = L.CODLINEA  
 LEFT OUTER JOIN UNIDADMEDIDA U ON T.CODUNIDADMEDIDA = U.CODMEDIDA 
 LEFT OUTER JOIN CLIENTES C ON T.CODCLIENTE = C.CODCLIENTE 
 LEFT OUTER JOIN PREPARADOR P ON P.CODPREPARADOR = T.CODPREPARADOR 
 LEFT OUTER JOIN RUTAS R ON R.CODRUTA = V.CODRUTA 
 WHERE CODTINTOMETRICO = " & codigo_de_busqueda & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Lists only orders of the company already linked to a sale, one row per order, in the shared
    ''' dtCodigo table.
    ''' </summary>
    Function DsRecorrerCodigoInmo(ByVal EmpCodigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT CODTINTOMETRICO FROM TINTOMETRICO " &
            " WHERE CODEMPRESA = " & EmpCodigo & "  AND CODVENTA IS NOT NULL " &
            " group by CODTINTOMETRICO "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns the detail of one order with each line's product code, barcode and description,
    ''' filling the same dt table as drDetalle.
    ''' </summary>
    Function drDetalleInmo(ByVal codigo_de_busqueda As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The INNER JOIN to PRODUCTOS drops lines whose CODPRODUCTO has no product, including
        ' lines inserted by Insertar, which leaves that column out.
        sql = "SELECT T.LINEA AS LINEA, T.CODIGOCOLOR AS CODIGO, 
 T.OBSERVACION AS Observacion, ISNULL(T.CANTIDAD,0) AS Cantidad, 
B.DESBASE AS Base /*,T.CODBASE AS CodBase*/, U.DESMEDIDA AS Medida, 
 /*,T.CODUNIDADMEDIDA AS CodMedida*/ L.DESLINEA AS Marca, 
 /*,T.CODLINEA AS CodMarca*/T.MONTO AS Monto,  
 ISNULL((T.CANTIDAD*T.MONTO),0) AS Gravada, T.CODPRODUCTO AS CodProducto, 
 PR.CODIGOBARRA AS CodigoBarra, PR.DESPRODUCTO AS DesProducto 
 FROM  TINTOMETRICO T 
 INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = T.CODPRODUCTO 
 LEFT OUTER JOIN BASE B ON T.CODBASE = B.CODBASE 
 LEFT OUTER JOIN LINEA L ON T.CODLINEA = L.CODLINEA  
 LEFT OUTER JOIN UNIDADMEDIDA U ON T.CODUNIDADMEDIDA = U.CODMEDIDA 
 LEFT OUTER JOIN CLIENTES C ON T.CODCLIENTE = C.CODCLIENTE 
 LEFT OUTER JOIN PREPARADOR P ON P.CODPREPARADOR = T.CODPREPARADOR 
 WHERE CODTINTOMETRICO = " & codigo_de_busqueda & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function
End Class
