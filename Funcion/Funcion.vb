Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' The lookups and numbering helpers that every data class shares. Descripcion_Tabla,
''' Validar_Tabla, Maximo and the audit inserts come from Necesarios. The members here follow the
''' same pattern: column, table and condition texts go into the SQL, values are bound as
''' parameters, and each call opens and closes its own connection outside the caller's transaction.
''' </summary>
Partial Public Class Funcion
    Inherits Necesarios

    ''' <summary>
    ''' Necesarios' lookup, through Consultar, so that the company and the value may carry the SQL
    ''' that the callers append to them. Some callers pass a sixth argument, True or an empty
    ''' string; the lookup is the same. "0" when no row matches or the query fails.
    ''' </summary>
    Public Shadows Function Descripcion_Tabla(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String, Optional ByVal opcion As Object = Nothing) As String
        Dim valor As Object
        Try
            valor = Consultar("SELECT RTRIM(" & nombre_campo & ") AS DESCRIPCION FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND CODEMPRESA = @EMPRESA", If(variable_ingresada, ""), If(codigo_empresa, ""))
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return CStr(0)
        End Try
        If valor Is Nothing OrElse IsDBNull(valor) Then Return CStr(0)
        Return CStr(valor)
    End Function

    ''' <summary>
    ''' Necesarios' lookup of the highest code, through Consultar like Descripcion_Tabla. No row or
    ''' a value that is no number gives 0; a failing query reaches the caller.
    ''' </summary>
    Public Shadows Function Validar_Tabla(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String, Optional ByVal opcion As Object = Nothing) As Long
        Dim valor As Object = Consultar("SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & campo_buscado & " = @VALOR and codempresa = @EMPRESA", If(variable_ingresada, ""), If(codigo_empresa, ""))
        Try
            Return CLng(valor)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The highest value of the column plus one, read on the caller's connection before it starts
    ''' its transaction: the code of the next row. An empty table gives 1.
    ''' </summary>
    Public Function MaximoMas1(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal conexion As SqlConnection) As Long
        Dim valor As Object = New SqlCommand("SELECT ISNULL(MAX(" & nombre_campo & "), 0) + 1 AS MAXIMO FROM " & nombre_tabla, conexion).ExecuteScalar()
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 1
        Return CLng(valor)
    End Function

    ''' <summary>
    ''' Like Validar_Tabla, without the company filter.
    ''' </summary>
    Public Function Validar_Tabla_Sin_Empresa(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As Long
        Dim valor As Object = Consultar("SELECT MAX(" & nombre_campo & ") AS MAXIMO FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR", If(variable_ingresada, ""))
        If IsDBNull(valor) OrElse valor Is Nothing Then Return 0
        Return CLng(valor)
    End Function

    ''' <summary>
    ''' The numeric value of the column for the searched value, without the company filter; no row
    ''' or NULL gives 0.
    ''' </summary>
    Public Function Descripcion_Tabla_Decimal(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As Decimal
        Dim valor As Object = Consultar("SELECT " & nombre_campo & " AS DESCRIPCION FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR", If(variable_ingresada, ""))
        If IsDBNull(valor) OrElse valor Is Nothing Then Return 0
        Return CDec(valor)
    End Function

    ''' <summary>
    ''' An amount of the company's row for the searched value; no row or NULL gives 0.
    ''' </summary>
    Public Function TraeImporte(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Decimal
        Dim valor As Object = Consultar("SELECT " & nombre_campo & " AS IMPORTE FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND CODEMPRESA = @EMPRESA", If(variable_ingresada, ""), If(codigo_empresa, ""))
        If IsDBNull(valor) OrElse valor Is Nothing Then Return 0
        Return CDec(valor)
    End Function

    ''' <summary>
    ''' True when a row matches the condition. The condition ends in "CODEMPRESA = ", and the
    ''' company is bound right after it.
    ''' </summary>
    Public Function Validar_NumCodigo(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal condicion As String, ByVal codigo_empresa As String) As Boolean
        Return CLng(Consultar("SELECT COUNT(" & nombre_campo & ") FROM " & nombre_tabla & " WHERE " & condicion & " @EMPRESA", Nothing, If(codigo_empresa, ""))) > 0
    End Function

    ''' <summary>
    ''' The first column of the first row, Nothing when there is no row or it is NULL (the screens put
    ''' it straight into a box or a number: an empty MAX gives them an empty text or 0).
    ''' </summary>
    Public Function ExecuteScalar(ByVal consulta As String) As Object
        Dim valor As Object = Consultar(consulta, Nothing)
        Return If(IsDBNull(valor), Nothing, valor)
    End Function

    Public Function EjecutarConsultaRapida2_0(ByVal consulta As String) As Object
        Return ExecuteScalar(consulta)
    End Function

    ''' <summary>
    ''' Runs the statement and returns the number of rows it touched.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal consulta As String) As Integer
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        Try
            Return New SqlCommand(consulta, conn).ExecuteNonQuery()
        Finally
            aux.Cerrar(conn)
        End Try
    End Function

    Public Function EjecutarConsultaRapida(ByVal consulta As String) As Integer
        Return ExecuteNonQuery(consulta)
    End Function

    Public Function Generar_dt(ByVal consulta As String) As DataTable
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        Try
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter(consulta, conn)
            da.Fill(dt)
            Return dt
        Finally
            aux.Cerrar(conn)
        End Try
    End Function

    ''' <summary>
    ''' The rates of a currency on a date, in table "Table": MONEDA1 and MONEDA2 of the company's
    ''' configuration, then Cotizacion1Venta/Compra, the value of one unit of the currency in MONEDA1,
    ''' and Cotizacion2Venta/Compra, the value of one unit of MONEDA2 in MONEDA1, from the COTIZACION
    ''' rows of that date (FACTORVENTA for sales, FACTORCOBRO for purchases). A document keeps them as
    ''' its COTIZACION1 and COTIZACION2, both in MONEDA1, so that the rate boxes take MONEDA1's
    ''' decimals (DecimalPrincipal): an amount times COTIZACION1 / COTIZACION2 is the amount in MONEDA2,
    ''' as the inventory close converts a cost and the import purchase its prices, and the tint sale
    ''' stores MONEDA1's and MONEDA2's factors. The rates are text in the es-PY form "6.950,00" that
    ''' the callers convert. No rate for the date gives an empty table.
    ''' </summary>
    Public Function Moneda_Cotizacion(ByVal codigo_empresa As Long, ByVal codigo_moneda As Long, ByVal fecha As String) As DataSet
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        Dim ds As New DataSet
        Try
            Dim cmd As New SqlCommand("SELECT C.MONEDA1, C.MONEDA2, X.CODMONEDA, " &
                "CAST(X.FACTORVENTA AS NUMERIC(28,10)) / M1.FACTORVENTA AS Cotizacion1Venta, CAST(X.FACTORCOBRO AS NUMERIC(28,10)) / M1.FACTORCOBRO AS Cotizacion1Compra, " &
                "CAST(M2.FACTORVENTA AS NUMERIC(28,10)) / M1.FACTORVENTA AS Cotizacion2Venta, CAST(M2.FACTORCOBRO AS NUMERIC(28,10)) / M1.FACTORCOBRO AS Cotizacion2Compra " &
                "FROM CONFIGURACION C " &
                "INNER JOIN COTIZACION X ON X.CODEMPRESA = C.CODEMPRESA AND X.CODMONEDA = @MONEDA AND X.FECHAMOVIMIENTO = @FECHA " &
                "INNER JOIN COTIZACION M1 ON M1.CODEMPRESA = C.CODEMPRESA AND M1.CODMONEDA = C.MONEDA1 AND M1.FECHAMOVIMIENTO = @FECHA " &
                "INNER JOIN COTIZACION M2 ON M2.CODEMPRESA = C.CODEMPRESA AND M2.CODMONEDA = C.MONEDA2 AND M2.FECHAMOVIMIENTO = @FECHA " &
                "WHERE C.CODEMPRESA = @EMPRESA", conn)
            cmd.Parameters.AddWithValue("@MONEDA", codigo_moneda)
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
            Dim leido As New DataTable
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(leido)
            Dim tabla As DataTable = leido.Clone()
            tabla.TableName = "Table"
            For Each nombre As String In New String() {"Cotizacion1Venta", "Cotizacion1Compra", "Cotizacion2Venta", "Cotizacion2Compra"}
                tabla.Columns(nombre).DataType = GetType(String)
            Next
            Dim paraguay As New CultureInfo("es-PY")
            For Each fila As DataRow In leido.Rows
                Dim nueva As DataRow = tabla.NewRow()
                For Each columna As DataColumn In leido.Columns
                    If tabla.Columns(columna.ColumnName).DataType Is GetType(String) AndAlso Not IsDBNull(fila(columna)) Then
                        nueva(columna.ColumnName) = CDec(fila(columna)).ToString("#,##0.00########", paraguay)
                    Else
                        nueva(columna.ColumnName) = fila(columna)
                    End If
                Next
                tabla.Rows.Add(nueva)
            Next
            ds.Tables.Add(tabla)
        Finally
            aux.Cerrar(conn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' How many hen production batches the branch holds; callers treat 1 or more as a production
    ''' branch.
    ''' </summary>
    Public Function Es_sucursalProduccion(ByVal codigo_sucursal As Long, ByVal codigo_empresa As Long) As Long
        Return CLng(Consultar("SELECT COUNT(*) FROM PRODUCCIONGALLINA WHERE CODSUCURSAL = @VALOR AND CODEMPRESA = @EMPRESA", codigo_sucursal, codigo_empresa))
    End Function

    ''' <summary>
    ''' True when a row of the company already holds the priority (the column equals 1).
    ''' </summary>
    Public Function ExistePrioridad(ByVal nombre_tabla As String, ByVal campo_codigo As String, ByVal codigo_empresa As Long, ByVal campo_empresa As String, ByVal campo_prioridad As String) As Boolean
        Return CLng(Consultar("SELECT COUNT(" & campo_codigo & ") FROM " & nombre_tabla & " WHERE " & campo_empresa & " = @EMPRESA AND " & campo_prioridad & " = 1", Nothing, codigo_empresa)) > 0
    End Function

    ''' <summary>
    ''' Sets the priority column of the company's rows that hold another value to the given one,
    ''' stamping the user and the date, so that one row alone keeps the priority.
    ''' </summary>
    Public Sub EstablerPrioridad(ByVal nombre_tabla As String, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal campo_usuario As String, ByVal campo_fecha As String, ByVal campo_empresa As String, ByVal campo_prioridad As String, ByVal valor As Integer)
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        Try
            Dim cmd As New SqlCommand("UPDATE " & nombre_tabla & " SET " & campo_prioridad & " = @VALOR, " & campo_usuario & " = @USUARIO, " & campo_fecha & " = GETDATE() WHERE " & campo_empresa & " = @EMPRESA AND " & campo_prioridad & " <> @VALOR", conn)
            cmd.Parameters.AddWithValue("@VALOR", valor)
            cmd.Parameters.AddWithValue("@USUARIO", codigo_usuario)
            cmd.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
            cmd.ExecuteNonQuery()
        Finally
            aux.Cerrar(conn)
        End Try
    End Sub

    ''' <summary>
    ''' The Spanish name of the month, "Enero" for 1.
    ''' </summary>
    Public Function textomes(ByVal mes As Integer) As String
        Return StrConv(New CultureInfo("es-PY").DateTimeFormat.GetMonthName(mes), VbStrConv.ProperCase)
    End Function

    ''' <summary>
    ''' Runs a query on its own connection with the given name and value pairs bound.
    ''' </summary>
    Public Function Tabla_Parametros(ByVal consulta As String, ByVal ParamArray parametros() As Object) As DataTable
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        Try
            Dim cmd As New SqlCommand(consulta, conn)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
            Next
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            Return dt
        Finally
            aux.Cerrar(conn)
        End Try
    End Function

    ''' <summary>
    ''' Runs a one-value query on its own connection with @VALOR and @EMPRESA bound when given.
    ''' The callers' templates read "... = '<value>' ... CODEMPRESA = <company>", and many callers
    ''' add SQL to those two: a company such as "1 AND PRODUCTOACTIVO = 1", or a value that closes
    ''' its quote and goes on, such as "5' AND ESTADO = '1" or "1' --". The company's leading number
    ''' is bound and the rest is appended after @EMPRESA. In a value, the text up to the quote that
    ''' closes it ('' stands for a quote inside the value) is bound, and the rest is appended after
    ''' @VALOR with the closing quote that the template had. The value is the column named DESCRIPCION
    ''' where there is one (callers that open the field with "'') AS NADA, " put it second), else the first.
    ''' </summary>
    Private Function Consultar(ByVal consulta As String, ByVal valor As Object, Optional ByVal empresa As Object = Nothing) As Object
        If TypeOf valor Is String Then
            Dim texto As String = CStr(valor)
            Dim i As Integer = 0
            Dim propio As New System.Text.StringBuilder
            Do While i < texto.Length
                If texto(i) = "'"c Then
                    If i + 1 < texto.Length AndAlso texto(i + 1) = "'"c Then
                        propio.Append("'"c)
                        i += 2
                        Continue Do
                    End If
                    consulta = Agregar(consulta, "@VALOR", texto.Substring(i + 1) & "'")
                    valor = propio.ToString
                    Exit Do
                End If
                propio.Append(texto(i))
                i += 1
            Loop
        End If
        If TypeOf empresa Is String Then
            Dim partes As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(CStr(empresa), "^\s*(\d+)(\D.*)$", System.Text.RegularExpressions.RegexOptions.Singleline)
            If partes.Success Then
                consulta = Agregar(consulta, "@EMPRESA", partes.Groups(2).Value)
                empresa = partes.Groups(1).Value
            End If
        End If
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        Try
            Dim cmd As New SqlCommand(consulta, conn)
            If valor IsNot Nothing Then cmd.Parameters.AddWithValue("@VALOR", valor)
            If empresa IsNot Nothing Then cmd.Parameters.AddWithValue("@EMPRESA", empresa)
            ' A caller that puts another column before it (RTRIM('') AS NADA, ...) gets the one named DESCRIPCION.
            Using dr = cmd.ExecuteReader()
                If Not dr.Read() Then Return Nothing
                For c As Integer = 0 To dr.FieldCount - 1
                    If dr.GetName(c) = "DESCRIPCION" Then Return dr.GetValue(c)
                Next
                Return dr.GetValue(0)
            End Using
        Finally
            aux.Cerrar(conn)
        End Try
    End Function

    ''' <summary>
    ''' The query with the caller's SQL put right after the first mark of the parameter.
    ''' </summary>
    Private Shared Function Agregar(ByVal consulta As String, ByVal parametro As String, ByVal resto As String) As String
        Dim i As Integer = consulta.IndexOf(parametro, StringComparison.Ordinal)
        If i < 0 Then Return consulta
        Return consulta.Insert(i + parametro.Length, " " & resto & " ")
    End Function

End Class

''' <summary>
''' The numbering helper under the name that some data classes give it.
''' </summary>
Public Class numerador
    Inherits Funcion
End Class

''' <summary>
''' The search helper that Inventario_Cierre declares; it calls none of its members.
''' </summary>
Public Class Busq
End Class
