' Reads and checks promotion rows in a SQL Server database: code lists for products or
' subcategories, one item's description, existence checks that find a promotion with the same key,
' the full promotion list for an item with display names joined in, and the promotion tier that
' applies to a sale on a given date and quantity. An optional tipoPromo of 0 works on PRODUCTOS,
' and any other value works on SUBCATEGORIAPRODUCTO. Each method puts the connection from
' ser.Abrir into the shared cnn field. The DataSet and Boolean methods hand it to ser.Cerrar
' before returning. drProductos, ExisteProductoEnPromocion and ExisteSubCategoriaEnPromocion
' instead return an open SqlDataReader, and closing that reader also closes the connection.
Imports System.Data.SqlClient
Imports System.Management
Public Class Promociones

#Region "Declaraciones"
    ''' <summary>
    ''' Source of connections through Abrir, which are handed back through Cerrar. The existence and
    ''' reader methods replace this field with a new BD.ABD on each call, while the DataSet methods
    ''' keep using whatever instance is here.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim sentfuncion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' These working fields are shared by every method and reassigned on each call, so after a call
    ''' they describe only that call. A reader already returned to a caller keeps working because
    ''' the caller holds its own reference, but the next call on this instance replaces dr and cnn
    ''' here.
    ''' </summary>
    Dim sql As String
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
#End Region

    ''' <summary>
    ''' Returns a one-column DataSet holding every product code (tipoPromo = 0) or every subcategory
    ''' code (any other tipoPromo) of the company, for a caller to walk through Tables(0). The
    ''' connection goes back to ser.Cerrar before returning, and the DataSet stays usable without
    ''' it.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal empcodigo As Long, Optional ByVal tipoPromo As Long = 0) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        If tipoPromo = 0 Then
            ' empcodigo is a Long and is joined as plain digits; for example 12 gives "... WHERE
            ' CODEMPRESA = 12".
            sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & empcodigo & ""
        Else 'por sub categoria
            ' Any nonzero tipoPromo, negative values included, takes this branch.
            sql = "SELECT CODSUBCATEGORIA FROM SUBCATEGORIAPRODUCTO WHERE CODEMPRESA = " & empcodigo & ""
        End If

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' No Try surrounds Fill, so an exception here reaches the caller before ser.Cerrar runs.
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Looks up one product or subcategory by code within the company. Both branches return four
    ''' columns in the same order: code, barcode or subcategory number, description, and
    ''' CODIGOORIGINAL. A caller that reads by position can therefore handle either kind, but the
    ''' column names differ between the branches. An unknown code yields a table with zero rows.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long, Optional ByVal tipoPromo As Long = 0) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        If tipoPromo = 0 Then
            ' RTRIM removes the trailing padding that fixed-width text columns carry, so values
            ' compare and display without blanks.
            da = New SqlDataAdapter("SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, " & vbCrLf & _
                                        " RTRIM(DESPRODUCTO) AS DESPRODUCTO, RTRIM(CODIGOORIGINAL) AS CODIGOORIGINAL " & vbCrLf & _
                                        " FROM  PRODUCTOS WHERE CODPRODUCTO = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & "", cnn)
        Else 'por sub categoria


            ' CODIGOORIGINAL is returned as the literal '' so that the subcategory result has the
            ' same four columns as the product result.
            da = New SqlDataAdapter("SELECT CODSUBCATEGORIA, RTRIM(NUMSUBCATEGORIA) AS NUMSUBCATEGORIA, " & vbCrLf & _
                                        " RTRIM(DESSUBCATEGORIA) AS DESSUBCATEGORIA, '' AS CODIGOORIGINAL " & vbCrLf & _
                                        " FROM  SUBCATEGORIAPRODUCTO WHERE CODSUBCATEGORIA = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & "", cnn)
        End If

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns True when the company has at least one PROMOCIONES row for the product. The product
    ''' code goes as a parameter, and a Nothing code is sent as an empty string. An error raised
    ''' while reading the row is caught by the empty inner Catch, and the function then returns
    ''' False. An error from ExecuteReader has no Catch, so it reaches the caller once the outer
    ''' Finally has run.
    ''' </summary>
    Public Function ExistePROMOCIONES(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ' A new BD.ABD is created here rather than reusing the field's existing instance.
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        ' The two WHEN conditions cover every count, so the single row always holds 'False' or
        ' 'True' and never NULL. For example, 3 matching rows gives 3 > 0 and so 'True'. Each
        ' subquery runs its own count.
        sql = "select case when (SELECT count(*) as cantidad FROM PROMOCIONES where codempresa = " & Codigo_Empresa & " and codproducto = @codproducto) <= 0  then 'False' when (SELECT count(*) as cantidad FROM PROMOCIONES where codempresa = " & Codigo_Empresa & " and codproducto = @codproducto) > 0  then 'True' end as Existe "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codproducto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' The column value is an Object, so this is a late-bound text comparison against
                ' the string the CASE produced.
                If dr("Existe") = "True" Then
                    ExistePROMOCIONES = True
                    ' Exit Function still runs both Finally blocks. The inner one closes the
                    ' reader and calls ser.Cerrar. The outer one calls ser.Cerrar again only if
                    ' cnn has not reached the Closed state.
                    Exit Function
                Else
                    ExistePROMOCIONES = False
                    Exit Function
                End If
            Catch
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally
            ' This outer Finally is also the only cleanup when ExecuteReader itself fails, because
            ' the inner Try is never entered in that case.
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when a promotion already has the same product, exact date range, quantity
    ''' threshold, branch and price list. Of the four SQL variants, a reference argument of 0 means
    ''' its column is left out of the filter. With Codigo_ProductoREF = 0, a row matches whatever
    ''' its CODPRODUCTOREF holds. The customer-type condition sits inside an SQL comment, so
    ''' codigo_tipo_cliente is sent as a parameter but no active predicate reads it.
    ''' </summary>
    Public Function ExisteDetallePROMOCIONES(ByVal Codigo_Producto As String, ByVal fechadesde As String, ByVal fechahasta As String, _
                                             ByVal Codigo_Sucursal As String, ByVal codigo_tipo_cliente As String,
                                             ByVal cantidadPRO As String, ByVal codlista As String, _
                                             Optional ByVal Codigo_ProductoREF As Long = 0, _
                                             Optional ByVal Sub_CategoriaREF As Long = 0) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        If Sub_CategoriaREF = 0 Then
            If Codigo_ProductoREF = 0 Then
                ' This variant applies no filter on either reference column.
                sql = " select case " & vbCrLf & _
                  " when (SELECT count(*) as cantidad " & vbCrLf & _
                  "       FROM PROMOCIONES where  CODPRODUCTO = @codproducto " & vbCrLf & _
                  "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                  "       and CANTIDADPRO = @cantidadpro " & vbCrLf & _
                  "       AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                  "       AND CODLISTA = @codlista " & vbCrLf & _
                  "       /*and CODTIPOCLIENTE = @codtipocliente*/) <= 0  then 'False' " & vbCrLf & _
                  " when (SELECT count(*) as cantidad FROM PROMOCIONES where  CODPRODUCTO = @codproducto " & vbCrLf & _
                  "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                  "       and CANTIDADPRO = @cantidadpro " & vbCrLf & _
                  "       AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                  "       AND CODLISTA = @codlista " & vbCrLf & _
                  "       /*and CODTIPOCLIENTE = @codtipocliente*/) > 0  then 'True' " & vbCrLf & _
                  " end as Existe "
            Else
                 ' Codigo_ProductoREF is joined as a quoted literal, so 45 gives CODPRODUCTOREF =
                 ' '45'. SQL Server then converts that literal to the column's type for the
                 ' comparison.
                 sql = " select case " & vbCrLf & _
                 " when (SELECT count(*) as cantidad " & vbCrLf & _
                 "       FROM PROMOCIONES where  CODPRODUCTO = @codproducto " & vbCrLf & _
                 "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                 "       and CANTIDADPRO = @cantidadpro " & vbCrLf & _
                 "       AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                 "       AND CODPRODUCTOREF = '" & Codigo_ProductoREF & "' " & vbCrLf & _
                 "       AND CODLISTA = @codlista " & vbCrLf & _
                 "       /*and CODTIPOCLIENTE = @codtipocliente*/) <= 0  then 'False' " & vbCrLf & _
                 " when (SELECT count(*) as cantidad " & vbCrLf & _
                 "       FROM PROMOCIONES where  CODPRODUCTO = @codproducto " & vbCrLf & _
                 "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                 "       and CANTIDADPRO = @cantidadpro " & vbCrLf & _
                 "       AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                 "       AND CODPRODUCTOREF = '" & Codigo_ProductoREF & "' " & vbCrLf & _
                 "       AND CODLISTA = @codlista " & vbCrLf & _
                 "       /*and CODTIPOCLIENTE = @codtipocliente*/) > 0  then 'True' " & vbCrLf & _
                 " end as Existe "
            End If
        Else
            If Codigo_ProductoREF = 0 Then
                ' This variant filters on the reference subcategory but not on the reference
                ' product.
                sql = "select case " & vbCrLf & _
                       "when (SELECT count(*) as cantidad " & vbCrLf & _
                       "       FROM PROMOCIONES where  CODPRODUCTO = @codproducto " & vbCrLf & _
                       "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                       "       AND CODSUBCATEGORIAREF = '" & Sub_CategoriaREF & "' and CANTIDADPRO = @cantidadpro " & vbCrLf & _
                       "       AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                       "       AND CODLISTA = @codlista " & vbCrLf & _
                       "       /*and CODTIPOCLIENTE = @codtipocliente*/) <= 0  then 'False' " & vbCrLf & _
                       "when (SELECT count(*) as cantidad " & vbCrLf & _
                       "       FROM PROMOCIONES where  CODPRODUCTO = @codproducto " & vbCrLf & _
                       "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                       "       AND CODSUBCATEGORIAREF = '" & Sub_CategoriaREF & "' and CANTIDADPRO = @cantidadpro " & vbCrLf & _
                       "       AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                       "       AND CODLISTA = @codlista " & vbCrLf & _
                       "       /*and CODTIPOCLIENTE = @codtipocliente*/) > 0  then 'True' " & vbCrLf & _
                       "end as Existe "

            Else
                ' This variant filters on both references. Each appears in both counts, so both
                ' WHEN branches test the same set of rows.
                sql = "select case " & vbCrLf & _
                 "when (SELECT count(*) as cantidad " & vbCrLf & _
                 "       FROM PROMOCIONES where  CODPRODUCTO = @codproducto " & vbCrLf & _
                 "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                 "       AND CODSUBCATEGORIAREF = '" & Sub_CategoriaREF & "' and CANTIDADPRO = @cantidadpro " & vbCrLf & _
                 "       AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                 "       AND CODPRODUCTOREF = '" & Codigo_ProductoREF & "' " & vbCrLf & _
                 "       AND CODLISTA = @codlista " & vbCrLf & _
                 "       /*and CODTIPOCLIENTE = @codtipocliente*/) <= 0  then 'False' " & vbCrLf & _
                 "when (SELECT count(*) as cantidad FROM PROMOCIONES where  CODPRODUCTO = @codproducto " & vbCrLf & _
                 "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                 "       AND CODSUBCATEGORIAREF = '" & Sub_CategoriaREF & "' and CANTIDADPRO = @cantidadpro " & vbCrLf & _
                 "       AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                 "       AND CODPRODUCTOREF = '" & Codigo_ProductoREF & "' " & vbCrLf & _
                 "       AND CODLISTA = @codlista " & vbCrLf & _
                 "       /*and CODTIPOCLIENTE = @codtipocliente*/) > 0  then 'True' " & vbCrLf & _
                 "end as Existe "
            End If
        End If

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codproducto", If(Codigo_Producto, ""))
            ' The dates are strings, and AddWithValue sends them as text. SQL Server converts them
            ' implicitly when comparing with FECHADESDE and FECHAHASTA, so they must be in a
            ' format the server parses. The match is exact equality, not overlap.
            cmd.Parameters.AddWithValue("@fechadesde", If(fechadesde, ""))
            cmd.Parameters.AddWithValue("@fechahasta", If(fechahasta, ""))
            cmd.Parameters.AddWithValue("@cantidadpro", If(cantidadPRO, ""))
            cmd.Parameters.AddWithValue("@codsucursal", If(Codigo_Sucursal, ""))
            cmd.Parameters.AddWithValue("@codlista", If(codlista, ""))
            ' @codtipocliente is still added even though the query text only mentions it inside a
            ' comment.
            cmd.Parameters.AddWithValue("@codtipocliente", If(codigo_tipo_cliente, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' Any exception between Read and this comparison falls into the empty Catch, and
                ' the function returns False, its default value.
                If dr("Existe") = "True" Then
                    ExisteDetallePROMOCIONES = True
                    Exit Function
                Else
                    ExisteDetallePROMOCIONES = False
                    Exit Function
                End If
            Catch
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Same duplicate check for promotions keyed by subcategory. Unlike the product version,
    ''' customer type is an active filter here, and it uses equality, so rows with a NULL
    ''' CODTIPOCLIENTE are never counted. A Nothing argument becomes an empty string before it is
    ''' compared. Codigo_ProductoREF = 0 leaves CODPRODUCTOREF out of the filter.
    ''' </summary>
    Public Function ExisteDetallePROMOCIONES_subCat(ByVal Codigo_subCat As String, ByVal fechadesde As String, _
                                            ByVal fechahasta As String, ByVal Codigo_Sucursal As String, ByVal codigo_tipo_cliente As String, ByVal codlista As String, _
                                             ByVal cantidad As String, Optional ByVal Codigo_ProductoREF As Long = 0, _
                                             Optional ByVal Sub_CategoriaREF As Long = 0) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        If Codigo_ProductoREF = 0 Then
            sql = " select case " & vbCrLf & _
                  " when (SELECT count(*) as cantidad " & vbCrLf & _
                  "       FROM PROMOCIONES where  CODSUBCATEGORIA = @codsubcat " & vbCrLf & _
                  "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                  "       and CANTIDADPRO = @cantidad        AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                  "       and CODTIPOCLIENTE = @codtipocliente " & vbCrLf & _
                  "       AND CODLISTA = @codlista) <= 0  then 'False' " & vbCrLf & _
                  " when (SELECT count(*) as cantidad " & vbCrLf & _
                  "       FROM PROMOCIONES where  CODSUBCATEGORIA = @codsubcat " & vbCrLf & _
                  "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                  "       and CANTIDADPRO = @cantidad        AND CODSUCURSAL = @codsucursal " & vbCrLf & _
                  "       and CODTIPOCLIENTE = @codtipocliente " & vbCrLf & _
                  "       AND CODLISTA = @codlista) > 0  then 'True' " & vbCrLf & _
                  " end as Existe "
        Else
            ' The CODPRODUCTOREF literal is not followed by vbCrLf. The next fragment starts with
            ' spaces, which keeps "and CANTIDADPRO" a separate token in the SQL text.
            sql = " select case " & vbCrLf & _
                  " when (SELECT count(*) as cantidad " & vbCrLf & _
                  "       FROM PROMOCIONES where  CODSUBCATEGORIA = @codsubcat " & vbCrLf & _
                  "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                  "       AND CODSUCURSAL = @codsucursal AND CODPRODUCTOREF = '" & Codigo_ProductoREF & "'" & _
                  "        and CANTIDADPRO = @cantidad        and CODTIPOCLIENTE = @codtipocliente" & vbCrLf & _
                  "       AND CODLISTA = @codlista) <= 0  then 'False' " & vbCrLf & _
                  " when (SELECT count(*) as cantidad " & vbCrLf & _
                  "       FROM PROMOCIONES where  CODSUBCATEGORIA = @codsubcat " & vbCrLf & _
                  "       and FECHADESDE = @fechadesde and FECHAHASTA = @fechahasta " & vbCrLf & _
                  "       AND CODSUCURSAL = @codsucursal AND CODPRODUCTOREF = '" & Codigo_ProductoREF & "'" & _
                  "        and CANTIDADPRO = @cantidad        and CODTIPOCLIENTE = @codtipocliente " & vbCrLf & _
                  "       AND CODLISTA = @codlista) > 0  then 'True' " & vbCrLf & _
                  " end as Existe "
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codsubcat", If(Codigo_subCat, ""))
            cmd.Parameters.AddWithValue("@fechadesde", If(fechadesde, ""))
            cmd.Parameters.AddWithValue("@fechahasta", If(fechahasta, ""))
            cmd.Parameters.AddWithValue("@cantidad", If(cantidad, ""))
            cmd.Parameters.AddWithValue("@codsucursal", If(Codigo_Sucursal, ""))
            cmd.Parameters.AddWithValue("@codtipocliente", If(codigo_tipo_cliente, ""))
            cmd.Parameters.AddWithValue("@codlista", If(codlista, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' The result is read the same way as in the product check, and an error while
                ' reading gives False.
                If dr("Existe") = "True" Then
                    ExisteDetallePROMOCIONES_subCat = True
                    Exit Function
                Else
                    ExisteDetallePROMOCIONES_subCat = False
                    Exit Function
                End If
            Catch
            Finally
                dr.Close()
                ser.Cerrar(cnn)
            End Try
        Finally
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns every promotion of one product (tipoPromo = 0) or one subcategory (any other value)
    ''' for the company, with display columns for the grid. SUCURSAL and MONEDA are INNER JOINed, so
    ''' a promotion whose branch or currency has no matching row is left out. The other lookups are
    ''' LEFT JOINs wrapped in ISNULL, so missing data shows as 0 or ''. candecimal does not appear
    ''' in either query.
    ''' </summary>
    Public Function CargarPROMOCIONES(ByVal codigo_de_busqueda As Long, ByVal candecimal As Long, ByVal empcodigo As Long, Optional ByVal tipoPromo As Long = 0) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        ' The Try covers only building the adapter, and building it does not contact the server.
        ' The query runs in Fill below, outside this Try, so SQL errors from Fill reach the
        ' caller.
        Try
            If tipoPromo = 0 Then
                ' CONVERT style 103 returns the date as day/month/year text. STR(IMPORTE,18,2)
                ' returns right-aligned text 18 characters wide with two decimals, so 1500 becomes
                ' 11 spaces followed by "1500.00". Both columns are strings, not dates or numbers.
                ' SUBCATEGORIAPRODUCTO is joined twice: SCP for the promotion's own subcategory
                ' and SCPR for its reference subcategory.
                da = New SqlDataAdapter("SELECT PR.CODPROMOCION, CONVERT(VARCHAR(10), PR.FECHADESDE, 103) AS DESDEFECHA, " & vbCrLf & _
                                        " CONVERT(VARCHAR(10), PR.FECHAHASTA, 103) AS HASTAFECHA, " & vbCrLf & _
                                        " RTRIM(M.NUMMONEDA) AS NUMMONEDA, STR(PR.IMPORTE,18,2) AS IMPORTE, " & vbCrLf & _
                                        " PR.CODMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
                                        " ISNULL(PR.CODPRODUCTO, 0) AS CODPRODUCTO , RTRIM(ISNULL(PO.CODIGOBARRA, '')) AS CODIGOBARRA, " & vbCrLf & _
                                        " RTRIM(ISNULL(PO.DESPRODUCTO, '')) AS DESPRODUCTO, " & vbCrLf & _
                                        " ISNULL(PR.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, " & vbCrLf & _
                                        " RTRIM(ISNULL(TCL.NUMTIPOCLIENTE, '')) AS NUMTIPOCLIENTE, " & vbCrLf & _
                                        " RTRIM(ISNULL(TCL.DESTIPOCLIENTE, '')) AS DESTIPOCLIENTE, " & vbCrLf & _
                                        " ISNULL(PR.CODSUBCATEGORIA, 0) AS CODSUBCATEGORIA, " & vbCrLf & _
                                        " RTRIM(ISNULL(SCP.NUMSUBCATEGORIA, '')) AS NUMSUBCATEGORIA, " & vbCrLf & _
                                        " RTRIM(ISNULL(SCP.DESSUBCATEGORIA, '')) AS DESSUBCATEGORIA, " & vbCrLf & _
                                        " ISNULL(PR.CODSUBCATEGORIAREF, 0) AS CODSUBCATEGORIAREF, " & vbCrLf & _
                                        " RTRIM(ISNULL(SCPR.NUMSUBCATEGORIA, '')) AS NUMSUBCATEGORIAREF, " & vbCrLf & _
                                        " RTRIM(ISNULL(SCPR.DESSUBCATEGORIA, '')) AS DESSUBCATEGORIAREF, " & vbCrLf & _
                                        " ISNULL(PR.CODLISTA, 0) AS CODLISTA, " & vbCrLf & _
                                        " RTRIM(ISNULL(TL.NUMLISTA, '')) AS NUMLISTA, " & vbCrLf & _
                                        " RTRIM(ISNULL(TL.DESLISTA, '')) AS DESLISTA, " & vbCrLf & _
                                        " PR.CODUSUARIO, PR.CODEMPRESA, PR.FECGRA, " & vbCrLf & _
                                        " ISNULL(CODPRODUCTOREF,0) AS  CODPRODUCTOREF, " & vbCrLf & _
                                        " ISNULL((SELECT P.CODIGOBARRA " & vbCrLf & _
                                        "           FROM PRODUCTOS P " & vbCrLf & _
                                        "           WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  CODIGOBARRAREF, " & vbCrLf & _
                                        " ISNULL((SELECT RTRIM(P.DESPRODUCTO) " & vbCrLf & _
                                        "           FROM PRODUCTOS P " & vbCrLf & _
                                        "           WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  DESPRODUCTOREF, " & vbCrLf & _
                                        " isnull(cantidadPro,0) as cantidadPro, isnull(cantidadBon,0) as cantidadBon, " & vbCrLf & _
                                        " isnull(PorcentajeDescuento,0) as PorcentajeDescuento, " & vbCrLf & _
                                        " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, PR.CODSUCURSAL, " & vbCrLf & _
                                        " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(PR.CANTIDADLIMITE,0) AS CANTIDADLIMITE " & vbCrLf & _
                                        " FROM PROMOCIONES PR " & vbCrLf & _
                                        " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL " & vbCrLf & _
                                        " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & vbCrLf & _
                                        " LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf & _
                                        " LEFT OUTER JOIN TIPOCLIENTE TCL ON TCL.CODTIPOCLIENTE = PR.CODTIPOCLIENTE " & vbCrLf & _
                                        " LEFT OUTER JOIN SUBCATEGORIAPRODUCTO SCP ON SCP.CODSUBCATEGORIA = PR.CODSUBCATEGORIA" & vbCrLf & _
                                        " LEFT OUTER JOIN SUBCATEGORIAPRODUCTO SCPR ON SCPR.CODSUBCATEGORIA = PR.CODSUBCATEGORIAREF" & vbCrLf & _
                                        " LEFT OUTER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA " & vbCrLf & _
                                        " WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & " ", cnn)
            Else
                ' This is identical to the product query except for the final WHERE, which selects
                ' by CODSUBCATEGORIA.
                da = New SqlDataAdapter("SELECT PR.CODPROMOCION, CONVERT(VARCHAR(10), PR.FECHADESDE, 103) AS DESDEFECHA, " & vbCrLf & _
                                        " CONVERT(VARCHAR(10), PR.FECHAHASTA, 103) AS HASTAFECHA, " & vbCrLf & _
                                        " RTRIM(M.NUMMONEDA) AS NUMMONEDA, STR(PR.IMPORTE,18,2) AS IMPORTE, " & vbCrLf & _
                                        " PR.CODMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
                                        " ISNULL(PR.CODPRODUCTO, 0) AS CODPRODUCTO, RTRIM(ISNULL(PO.CODIGOBARRA, '')) AS CODIGOBARRA, " & vbCrLf & _
                                        " RTRIM(ISNULL(PO.DESPRODUCTO, '')) AS DESPRODUCTO, " & vbCrLf & _
                                        " ISNULL(PR.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, " & vbCrLf & _
                                        " RTRIM(ISNULL(TCL.NUMTIPOCLIENTE, '')) AS NUMTIPOCLIENTE, " & vbCrLf & _
                                        " RTRIM(ISNULL(TCL.DESTIPOCLIENTE, '')) AS DESTIPOCLIENTE, " & vbCrLf & _
                                        " ISNULL(PR.CODSUBCATEGORIA, 0) AS CODSUBCATEGORIA, " & vbCrLf & _
                                        " RTRIM(ISNULL(SCP.NUMSUBCATEGORIA, '')) AS NUMSUBCATEGORIA, " & vbCrLf & _
                                        " RTRIM(ISNULL(SCP.DESSUBCATEGORIA, '')) AS DESSUBCATEGORIA, " & vbCrLf & _
                                        " ISNULL(PR.CODSUBCATEGORIAREF, 0) AS CODSUBCATEGORIAREF, " & vbCrLf & _
                                        " RTRIM(ISNULL(SCPR.NUMSUBCATEGORIA, '')) AS NUMSUBCATEGORIAREF, " & vbCrLf & _
                                        " RTRIM(ISNULL(SCPR.DESSUBCATEGORIA, '')) AS DESSUBCATEGORIAREF, " & vbCrLf & _
                                        " ISNULL(PR.CODLISTA, 0) AS CODLISTA, " & vbCrLf & _
                                        " RTRIM(ISNULL(TL.NUMLISTA, '')) AS NUMLISTA, " & vbCrLf & _
                                        " RTRIM(ISNULL(TL.DESLISTA, '')) AS DESLISTA, " & vbCrLf & _
                                        " PR.CODUSUARIO, PR.CODEMPRESA, PR.FECGRA, " & vbCrLf & _
                                        " ISNULL(CODPRODUCTOREF,0) AS  CODPRODUCTOREF, " & vbCrLf & _
                                        " ISNULL((SELECT P.CODIGOBARRA " & vbCrLf & _
                                        "           FROM PRODUCTOS P " & vbCrLf & _
                                        "           WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  CODIGOBARRAREF, " & vbCrLf & _
                                        " ISNULL((SELECT RTRIM(P.DESPRODUCTO) " & vbCrLf & _
                                        "           FROM PRODUCTOS P " & vbCrLf & _
                                        "           WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  DESPRODUCTOREF, " & vbCrLf & _
                                        " isnull(cantidadPro,0) as cantidadPro, isnull(cantidadBon,0) as cantidadBon, " & vbCrLf & _
                                        " isnull(PorcentajeDescuento,0) as PorcentajeDescuento, " & vbCrLf & _
                                        " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, PR.CODSUCURSAL, " & vbCrLf & _
                                        " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(PR.CANTIDADLIMITE,0) AS CANTIDADLIMITE " & vbCrLf & _
                                        " FROM PROMOCIONES PR " & vbCrLf & _
                                        " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL " & vbCrLf & _
                                        " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & vbCrLf & _
                                        " LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf & _
                                        " LEFT OUTER JOIN TIPOCLIENTE TCL ON TCL.CODTIPOCLIENTE = PR.CODTIPOCLIENTE " & vbCrLf & _
                                        " LEFT OUTER JOIN SUBCATEGORIAPRODUCTO SCP ON SCP.CODSUBCATEGORIA = PR.CODSUBCATEGORIA" & vbCrLf & _
                                        " LEFT OUTER JOIN SUBCATEGORIAPRODUCTO SCPR ON SCPR.CODSUBCATEGORIA = PR.CODSUBCATEGORIAREF" & vbCrLf & _
                                        " LEFT OUTER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA " & vbCrLf & _
                                        " WHERE PR.CODSUBCATEGORIA = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & " ", cnn)
            End If

        Catch ex As Exception
            ' This shows the exception text to the user and continues. If this path is taken, da
            ' still holds the empty adapter created above when Fill runs.
            MsgBox(ex.ToString)
        End Try

        ds = New DataSet
        ' The connection is handed back right after the fill, and the DataSet is returned detached
        ' from it.
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns an open reader of CODPRODUCTO values whose CODIGOORIGINAL equals the number, joined
    ''' as a quoted literal, so 123 gives CODIGOORIGINAL = '123'. The caller must close the reader.
    ''' CloseConnection then releases cnn as well.
    ''' </summary>
    Public Function drProductos(ByVal codigoorinal As Long, ByVal Codigo_Empresa As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT P.CODPRODUCTO FROM  PRODUCTOS P WHERE P.CODIGOORIGINAL = '" & codigoorinal & "' "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Finds the promotion tier that applies when a product is sold. Among promotions for this
    ''' product, branch, list and customer type that are active on the given date, it takes the
    ''' highest CANTIDADPRO not above the quantity and returns the rows at that threshold. For
    ''' example, with tiers 6, 12 and 24 and a quantity of 15, the MAX over {6, 12} is 12, so the 12
    ''' tier is returned. A quantity of 4 finds no tier, MAX is NULL, and no rows come back.
    ''' </summary>
    Public Function ExisteProductoEnPromocion(ByVal Codigo_Producto As String, ByVal fecha As String, ByVal CANTIDAD As String, ByVal codLista As String, _
                                              ByVal Codigo_Sucursal As String, _
                                              ByVal codigo_tipo_cliente As String) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir
        ' CANTIDAD arrives in a format with dots for thousands and a comma for decimals. Removing
        ' the dots and then turning the comma into a dot gives "1.234,5" → "1234.5" and "1,5" →
        ' "1.5", which SQL Server can convert when comparing with CANTIDADPRO. CANTIDAD must not
        ' be Nothing, because Replace runs before the Nothing fallback on the parameter below.
        CANTIDAD = CANTIDAD.Replace(".", "")
        CANTIDAD = CANTIDAD.Replace(",", ".")
        sql = ""
        ' A string is compared with a number here, so VB converts the string to a number first.
        ' "3" takes the exact customer-type branch, and "0" or a negative value takes the generic
        ' branch. A non-numeric string raises InvalidCastException before any SQL runs.
        If codigo_tipo_cliente > 0 Then
            ' PRECIOVENTA describes the reference product at this list and branch. When the latest
            ' VIGENCIAHASTA is on or after @fecha, it returns MAX(PRECIOPROMOCION); otherwise it
            ' returns MAX(PRECIOVENTA). With no PRECIO rows, the aggregate row is all NULL, the
            ' CASE falls to its ELSE and returns NULL, and ISNULL turns that into ''. The
            ' reference costs default to 0 when no PRODUCTOSUCURSAL row exists for the branch.
            sql = "SELECT CONVERT(VARCHAR(10), PR.FECHADESDE, 103) AS DESDEFECHA, " & vbCrLf & _
             " CONVERT(VARCHAR(10), PR.FECHAHASTA, 103) AS HASTAFECHA, " & vbCrLf & _
             " RTRIM(M.NUMMONEDA) AS NUMMONEDA, STR(PR.IMPORTE,18,2) AS IMPORTE, " & vbCrLf & _
             " PR.CODMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
             " PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
             " PR.CODUSUARIO, PR.CODEMPRESA, PR.FECGRA, " & vbCrLf & _
             " ISNULL(CODPRODUCTOREF,0) AS  CODPRODUCTOREF, " & vbCrLf & _
             " ISNULL((SELECT P.CODIGOBARRA FROM PRODUCTOS P " & vbCrLf & _
             " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  CODIGOBARRAREF, " & vbCrLf & _
             " ISNULL((SELECT RTRIM(P.DESPRODUCTO) FROM PRODUCTOS P " & vbCrLf & _
             " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  DESPRODUCTOREF, " & vbCrLf & _
             " ISNULL((SELECT RTRIM(P.CODMONEDA) FROM PRODUCTOS P " & vbCrLf & _
             " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS CODMONEDAPRODUCTOREF, " & vbCrLf & _
             " ISNULL((SELECT ISNULL(PS.COSTOPPSUC,0) AS COSTOPP FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
             " WHERE PR.CODPRODUCTOREF = PS.CODPRODUCTO AND PS.CODSUCURSAL = @codsucursal),0) AS COSTOPPREF, " & vbCrLf & _
             " ISNULL((SELECT ISNULL(PS.ULTIMOCOSTOSUC,0) AS ULTIMOCOSTO FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
             " WHERE PR.CODPRODUCTOREF = PS.CODPRODUCTO AND PS.CODSUCURSAL = @codsucursal),0) AS COSTOULTIMOREF, " & vbCrLf & _
             " ISNULL((SELECT RTRIM(I.PORCENTAJEIVA) FROM PRODUCTOS P " & vbCrLf & _
             " INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf & _
             " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS PORIVAREF, " & vbCrLf & _
             " ISNULL((SELECT RTRIM(I.COHEFICIENTE) FROM PRODUCTOS P " & vbCrLf & _
             " INNER JOIN IVA I ON I.CODIVA = P.CODIVA WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS COHEFIREF, " & vbCrLf & _
             " isnull(cantidadPro,0) as cantidadPro, isnull(cantidadBon,0) as cantidadBon, " & vbCrLf & _
             " isnull(PorcentajeDescuento,0) as PorcentajeDescuento, isnull(cantidadlimite,0) as cantidadlimite, " & vbCrLf & _
             " /* cambiado */" & vbCrLf & _
             " /* ISNULL((SELECT MAX(RTRIM(PRE.PRECIOVENTA)) FROM PRECIO PRE " & vbCrLf & _
             " WHERE PRE.CODPRODUCTO = PR.CODPRODUCTOREF " & vbCrLf & _
             " AND PRE.CODLISTA = @codlista " & vbCrLf & _
             " AND PRE.CODSUCURSAL = @codsucursal),'') AS PRECIOVENTA */ " & vbCrLf & vbCrLf & _
             " /* por este */" & vbCrLf & _
             " ISNULL((  " & vbCrLf & _
             " SELECT  " & vbCrLf & _
             " CASE WHEN MAX(VIGENCIAHASTA) >= @fecha THEN " & vbCrLf & _
             "   RTRIM(MAX(PRE.PRECIOPROMOCION))  " & vbCrLf & _
             " ELSE  " & vbCrLf & _
             "   RTRIM(MAX(PRE.PRECIOVENTA))  " & vbCrLf & _
             " End   " & vbCrLf & _
             " FROM PRECIO PRE " & vbCrLf & _
             " WHERE PRE.CODPRODUCTO = PR.CODPRODUCTOREF " & vbCrLf & _
             " AND PRE.CODLISTA = @codlista " & vbCrLf & _
             " AND PRE.CODSUCURSAL = @codsucursal  " & _
             "),'') AS PRECIOVENTA " & vbCrLf & _
             " FROM PROMOCIONES PR " & vbCrLf & _
             " INNER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf & _
             " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & vbCrLf & _
             " WHERE PR.CODPRODUCTO = @codproducto " & vbCrLf & _
             " AND PR.CODSUCURSAL = @codsucursal " & vbCrLf & _
             " AND PR.CODTIPOCLIENTE = @codtipocliente " & _
             " AND PR.CODLISTA = @codlista " & vbCrLf & _
             " AND @fecha >= FECHADESDE AND @fecha <= FECHAHASTA " & vbCrLf & _
             " AND PR.CANTIDADPRO = (select MAX(PRR.cantidadpro) from PROMOCIONES PRR where PRR.CODPRODUCTO = @codproducto" & _
             "                       AND PRR.CODSUCURSAL =  @codsucursal " & vbCrLf & _
             "                       AND @fecha >= PRR.FECHADESDE AND @fecha <= PRR.FECHAHASTA " & vbCrLf & _
             "                       AND PRR.CODTIPOCLIENTE = @codtipocliente " & vbCrLf & _
             "                       AND PRR.CANTIDADPRO <= @cantidad " & _
             " AND PRR.CODLISTA = @codlista)"
        Else
            ' This generic branch matches only promotions whose CODTIPOCLIENTE IS NULL, in both
            ' the outer query and the inner MAX. Customer-specific tiers therefore never influence
            ' which generic tier is chosen.
            sql = "SELECT CONVERT(VARCHAR(10), PR.FECHADESDE, 103) AS DESDEFECHA, " & vbCrLf & _
                " CONVERT(VARCHAR(10), PR.FECHAHASTA, 103) AS HASTAFECHA, " & vbCrLf & _
                " RTRIM(M.NUMMONEDA) AS NUMMONEDA, STR(PR.IMPORTE,18,2) AS IMPORTE, " & vbCrLf & _
                " PR.CODMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
                " PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
                " PR.CODUSUARIO, PR.CODEMPRESA, PR.FECGRA, " & vbCrLf & _
                " ISNULL(CODPRODUCTOREF,0) AS  CODPRODUCTOREF, " & vbCrLf & _
                " ISNULL((SELECT P.CODIGOBARRA FROM PRODUCTOS P " & vbCrLf & _
                " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  CODIGOBARRAREF, " & vbCrLf & _
                " ISNULL((SELECT RTRIM(P.DESPRODUCTO) FROM PRODUCTOS P " & vbCrLf & _
                " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  DESPRODUCTOREF, " & vbCrLf & _
                " ISNULL((SELECT RTRIM(P.CODMONEDA) FROM PRODUCTOS P " & vbCrLf & _
                " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS CODMONEDAPRODUCTOREF, " & vbCrLf & _
                " ISNULL((SELECT ISNULL(PS.COSTOPPSUC,0) AS COSTOPP FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
                " WHERE PR.CODPRODUCTOREF = PS.CODPRODUCTO AND PS.CODSUCURSAL = @codsucursal),0) AS COSTOPPREF, " & vbCrLf & _
                " ISNULL((SELECT ISNULL(PS.ULTIMOCOSTOSUC,0) AS ULTIMOCOSTO FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
                " WHERE PR.CODPRODUCTOREF = PS.CODPRODUCTO AND PS.CODSUCURSAL = @codsucursal),0) AS COSTOULTIMOREF, " & vbCrLf & _
                " ISNULL((SELECT RTRIM(I.PORCENTAJEIVA) FROM PRODUCTOS P " & vbCrLf & _
                " INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf & _
                " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS PORIVAREF, " & vbCrLf & _
                " ISNULL((SELECT RTRIM(I.COHEFICIENTE) FROM PRODUCTOS P " & vbCrLf & _
                " INNER JOIN IVA I ON I.CODIVA = P.CODIVA WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS COHEFIREF, " & vbCrLf & _
                " isnull(cantidadPro,0) as cantidadPro, isnull(cantidadBon,0) as cantidadBon, " & vbCrLf & _
                " isnull(PorcentajeDescuento,0) as PorcentajeDescuento, isnull(cantidadlimite,0) as cantidadlimite, " & vbCrLf & _
                " /* cambiado */" & vbCrLf & _
                " /* ISNULL((SELECT MAX(RTRIM(PRE.PRECIOVENTA)) FROM PRECIO PRE " & vbCrLf & _
                " WHERE PRE.CODPRODUCTO = PR.CODPRODUCTOREF " & vbCrLf & _
                " AND PRE.CODLISTA = @codlista " & vbCrLf & _
                " AND PRE.CODSUCURSAL = @codsucursal),'') AS PRECIOVENTA */ " & vbCrLf & vbCrLf & _
                " /* por este */" & vbCrLf & _
                " ISNULL((  " & vbCrLf & _
                " SELECT  " & vbCrLf & _
                " CASE WHEN MAX(VIGENCIAHASTA) >= @fecha THEN " & vbCrLf & _
                "   RTRIM(MAX(PRE.PRECIOPROMOCION))  " & vbCrLf & _
                " ELSE  " & vbCrLf & _
                "   RTRIM(MAX(PRE.PRECIOVENTA))  " & vbCrLf & _
                " End   " & vbCrLf & _
                " FROM PRECIO PRE " & vbCrLf & _
                " WHERE PRE.CODPRODUCTO = PR.CODPRODUCTOREF " & vbCrLf & _
                " AND PRE.CODLISTA = @codlista " & vbCrLf & _
                " AND PRE.CODSUCURSAL = @codsucursal  " & _
                "),'') AS PRECIOVENTA " & vbCrLf & _
                " FROM PROMOCIONES PR " & vbCrLf & _
                " INNER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf & _
                " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & vbCrLf & _
                " WHERE PR.CODPRODUCTO = @codproducto " & vbCrLf & _
                " AND PR.CODSUCURSAL = @codsucursal " & vbCrLf & _
                " AND PR.CODLISTA = @codlista " & vbCrLf & _
                " AND PR.CODTIPOCLIENTE IS NULL " & vbCrLf & _
                " AND @fecha >= FECHADESDE AND @fecha <= FECHAHASTA " & vbCrLf & _
                " AND PR.CANTIDADPRO = (select MAX(PRR.cantidadpro) from PROMOCIONES PRR where PRR.CODPRODUCTO = @codproducto" & _
                "                       AND PRR.CODSUCURSAL =  @codsucursal " & vbCrLf & _
                "                       AND @fecha >= PRR.FECHADESDE AND @fecha <= PRR.FECHAHASTA " & vbCrLf & _
                "                       AND PRR.CODTIPOCLIENTE IS NULL " & vbCrLf & _
                "                       AND PRR.CANTIDADPRO <= @cantidad AND PRR.CODLISTA = @codlista)"
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codproducto", If(Codigo_Producto, ""))
            ' @fecha is text compared with date columns and with VIGENCIAHASTA, so it relies on
            ' the server's implicit conversion of that text.
            cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
            ' @cantidad is also text. It is the dot-decimal form built above, which SQL Server
            ' converts when comparing with PRR.CANTIDADPRO.
            cmd.Parameters.AddWithValue("@cantidad", If(CANTIDAD, ""))
            cmd.Parameters.AddWithValue("@codlista", If(codLista, ""))
            cmd.Parameters.AddWithValue("@codsucursal", If(Codigo_Sucursal, ""))
            cmd.Parameters.AddWithValue("@codtipocliente", If(codigo_tipo_cliente, ""))
            ' The caller owns the returned reader and must close it. The command runs with
            ' CommandBehavior.CloseConnection, so closing the reader also closes cnn.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' CANTIDAD is a Decimal joined into the SQL text rather than sent as a parameter, so it is
    ''' written with the invariant culture, which always renders it with a dot as the decimal mark.
    ''' </summary>
    Public Function ExisteSubCategoriaEnPromocion(ByVal Codigo_SubCat As String, ByVal fecha As String, ByVal CANTIDAD As Decimal, ByVal codLista As String, ByVal Codigo_Sucursal As String, _
                                             ByVal codigo_tipo_cliente As String) As SqlDataReader
        ' A new BD.ABD supplies the connection, which stays open inside the returned reader until
        ' the caller closes it.
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        ' This uses the same tier rule as the product query, the filter on CODTIPOCLIENTE in the
        ' inner MAX included. Customer type is always an exact match with no NULL branch, so
        ' promotions with a NULL CODTIPOCLIENTE never match here. PRODUCTOS is LEFT JOINed because
        ' a subcategory promotion can lack CODPRODUCTO. CODIGOBARRA and DESPRODUCTO then come back
        ' NULL, since they have no ISNULL.
        sql = "SELECT CONVERT(VARCHAR(10), PR.FECHADESDE, 103) AS DESDEFECHA, " & vbCrLf & _
         " CONVERT(VARCHAR(10), PR.FECHAHASTA, 103) AS HASTAFECHA, " & vbCrLf & _
         " RTRIM(M.NUMMONEDA) AS NUMMONEDA, STR(PR.IMPORTE,18,2) AS IMPORTE, " & vbCrLf & _
         " PR.CODMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
         " PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
         " PR.CODUSUARIO, PR.CODEMPRESA, PR.FECGRA, " & vbCrLf & _
         " ISNULL(CODPRODUCTOREF,0) AS  CODPRODUCTOREF, " & vbCrLf & _
         " ISNULL((SELECT P.CODIGOBARRA FROM PRODUCTOS P " & vbCrLf & _
         " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  CODIGOBARRAREF, " & vbCrLf & _
         " ISNULL((SELECT RTRIM(P.DESPRODUCTO) FROM PRODUCTOS P " & vbCrLf & _
         " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS  DESPRODUCTOREF, " & vbCrLf & _
         " ISNULL((SELECT RTRIM(P.CODMONEDA) FROM PRODUCTOS P " & vbCrLf & _
         " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS CODMONEDAPRODUCTOREF, " & vbCrLf & _
         " ISNULL((SELECT ISNULL(PS.COSTOPPSUC,0) AS COSTOPP FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
         " WHERE PR.CODPRODUCTOREF = PS.CODPRODUCTO AND PS.CODSUCURSAL = @codsucursal),0) AS COSTOPPREF, " & vbCrLf & _
         " ISNULL((SELECT ISNULL(PS.ULTIMOCOSTOSUC,0) AS ULTIMOCOSTO FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
         " WHERE PR.CODPRODUCTOREF = PS.CODPRODUCTO AND PS.CODSUCURSAL = @codsucursal),0) AS COSTOULTIMOREF, " & vbCrLf & _
         " ISNULL((SELECT RTRIM(I.PORCENTAJEIVA) FROM PRODUCTOS P " & vbCrLf & _
         " INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf & _
         " WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS PORIVAREF, " & vbCrLf & _
         " ISNULL((SELECT RTRIM(I.COHEFICIENTE) FROM PRODUCTOS P " & vbCrLf & _
         " INNER JOIN IVA I ON I.CODIVA = P.CODIVA WHERE P.CODPRODUCTO = PR.CODPRODUCTOREF),'') AS COHEFIREF, " & vbCrLf & _
         " isnull(cantidadPro,0) as cantidadPro, isnull(cantidadBon,0) as cantidadBon, " & vbCrLf & _
         " isnull(PorcentajeDescuento,0) as PorcentajeDescuento, isnull(cantidadlimite,0) as cantidadlimite, " & vbCrLf & _
         " /* cambiado */" & vbCrLf & _
         " /* ISNULL((SELECT MAX(RTRIM(PRE.PRECIOVENTA)) FROM PRECIO PRE " & vbCrLf & _
         " WHERE PRE.CODPRODUCTO = PR.CODPRODUCTOREF " & vbCrLf & _
         " AND PRE.CODLISTA = @codlista " & vbCrLf & _
         " AND PRE.CODSUCURSAL = @codsucursal),'') AS PRECIOVENTA */ " & vbCrLf & vbCrLf & _
         " /* por este */" & vbCrLf & _
         " ISNULL((  " & vbCrLf & _
         " SELECT  " & vbCrLf & _
         " CASE WHEN MAX(VIGENCIAHASTA) >= @fecha THEN " & vbCrLf & _
         "   RTRIM(MAX(PRE.PRECIOPROMOCION))  " & vbCrLf & _
         " ELSE  " & vbCrLf & _
         "   RTRIM(MAX(PRE.PRECIOVENTA))  " & vbCrLf & _
         " End   " & vbCrLf & _
         " FROM PRECIO PRE " & vbCrLf & _
         "   WHERE PRE.CODPRODUCTO = PR.CODPRODUCTOREF " & vbCrLf & _
         "   AND PRE.CODLISTA = @codlista " & vbCrLf & _
         "   AND PRE.CODSUCURSAL = @codsucursal  " & _
         "), '') AS PRECIOVENTA " & vbCrLf & _
         " FROM PROMOCIONES PR " & vbCrLf & _
         " LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & vbCrLf & _
         " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & vbCrLf & _
         " WHERE PR.CODSUBCATEGORIA = @codsubcat " & vbCrLf & _
         " AND PR.CODSUCURSAL = @codsucursal " & vbCrLf & _
         " AND PR.CODLISTA = @codlista " & vbCrLf & _
         " AND PR.CODTIPOCLIENTE = @codtipocliente " & _
            " AND @fecha >= FECHADESDE AND @fecha <= FECHAHASTA " & vbCrLf & _
            " AND PR.CANTIDADPRO = (select MAX(PRR.cantidadpro) from PROMOCIONES PRR where PRR.CODSUBCATEGORIA = @codsubcat" & _
            "                       AND PRR.CODSUCURSAL =  @codsucursal " & vbCrLf & _
            "                       AND PRR.CODTIPOCLIENTE = @codtipocliente " & vbCrLf & _
            "                       AND @fecha >= PRR.FECHADESDE AND @fecha <= PRR.FECHAHASTA " & vbCrLf & _
            "                       AND PRR.CANTIDADPRO <= " & CANTIDAD.ToString(System.Globalization.CultureInfo.InvariantCulture) & " " & vbCrLf & _
            "                       AND PRR.CODLISTA = @codlista)"
        ' No @cantidad parameter is added, because the quantity is already part of the SQL text.
        ' For example, 12.5 produces PRR.CANTIDADPRO <= 12.5.
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codsubcat", If(Codigo_SubCat, ""))
            cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
            cmd.Parameters.AddWithValue("@codlista", If(codLista, ""))
            cmd.Parameters.AddWithValue("@codsucursal", If(Codigo_Sucursal, ""))
            ' Because the query compares CODTIPOCLIENTE by equality, a Nothing customer type sent
            ' as '' matches only rows whose CODTIPOCLIENTE converts to an equal value.
            cmd.Parameters.AddWithValue("@codtipocliente", If(codigo_tipo_cliente, ""))
            ' The caller owns this reader. Closing it closes cnn, and until then this instance's
            ' dr and cnn fields point at the same objects.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Asks WMI for the network adapters that have IP enabled and returns the MacAddress of the
    ''' first one, in enumeration order, whose value is not Nothing. It returns an empty string when
    ''' no adapter qualifies. It is Shared and touches none of the instance fields.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim searcher As New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true")
        Dim moc As ManagementObjectCollection = searcher.Get()
        For Each mo As ManagementObject In moc
            ' CStr of a missing WMI property value gives Nothing, which the test below skips so
            ' that the next adapter is tried.
            Dim mac As String = CStr(mo("MacAddress"))
            If mac IsNot Nothing Then
                Return mac
            End If
        Next
        Return ""
    End Function

End Class
