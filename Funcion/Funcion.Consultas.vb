Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' The lookups that the screens of the main program call under their other names, and the
''' number and text helpers they share.
''' </summary>
Partial Public Class Funcion

#Region "Busquedas"

    ''' <summary>
    ''' The number of the key, as column NUMCODIGO of table "Table", for the screens that bind it.
    ''' </summary>
    Public Function DsRecorrerTabla(ByVal campo_numero As String, ByVal nombre_tabla As String, ByVal campo_codigo As String, ByVal codigo As String, ByVal codigo_empresa As Long) As DataSet
        Return EnDataSet(Tabla_Parametros("SELECT RTRIM(" & campo_numero & ") AS NUMCODIGO FROM " & nombre_tabla & " WHERE " & campo_codigo & " = @VALOR AND CODEMPRESA = @EMPRESA", "@VALOR", If(codigo, ""), "@EMPRESA", codigo_empresa))
    End Function

    ''' <summary>
    ''' The company's default row (the priority column equals 1), in table "Table" with the code,
    ''' number and description columns under their own names.
    ''' </summary>
    Public Function Predeterminado(ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String, ByVal nombre_tabla As String, ByVal codigo_empresa As Long, Optional ByVal campo_prioridad As String = "PRIORIDAD") As DataSet
        Return EnDataSet(Tabla_Parametros("SELECT " & campo_codigo & ", RTRIM(" & campo_numero & ") AS " & campo_numero & ", RTRIM(" & campo_descripcion & ") AS " & campo_descripcion & " FROM " & nombre_tabla & " WHERE CODEMPRESA = @EMPRESA AND " & campo_prioridad & " = 1", "@EMPRESA", codigo_empresa))
    End Function

    ''' <summary>
    ''' True when the company has a row with that text value in the searched column.
    ''' </summary>
    Public Function Validar_Tabla_cod_string(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Boolean
        Return CLng(Consultar("SELECT COUNT(" & nombre_campo & ") FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND CODEMPRESA = @EMPRESA", If(variable_ingresada, ""), If(codigo_empresa, ""))) > 0
    End Function

    ''' <summary>
    ''' Validar_Tabla with a condition added after the company's, such as "AND TINTOMETRICO=1".
    ''' </summary>
    Public Function Validar_Tabla_Where(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String, ByVal condicion As String, ByVal opcion As Object) As Long
        Dim valor As Object = Consultar("SELECT MAX(" & nombre_campo & ") FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND CODEMPRESA = @EMPRESA " & condicion, If(variable_ingresada, ""), If(codigo_empresa, ""))
        If IsDBNull(valor) OrElse valor Is Nothing Then Return 0
        Return CLng(valor)
    End Function

    ''' <summary>
    ''' The value of an expression such as COUNT(...) or SUM(...) for the searched value, without
    ''' MAX and without the company filter; no row or NULL gives 0.
    ''' </summary>
    Public Function Validar_Tabla_Sin_Max(ByVal expresion As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As Decimal
        Return Descripcion_Tabla_Decimal(expresion, nombre_tabla, campo_buscado, variable_ingresada)
    End Function

    ''' <summary>
    ''' The description without the company filter; no row gives "0".
    ''' </summary>
    Public Function Descripcion_Tabla_sin_Empresa(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As String
        Dim valor As Object = Consultar("SELECT RTRIM(" & nombre_campo & ") AS DESCRIPCION FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR", If(variable_ingresada, ""))
        If IsDBNull(valor) OrElse valor Is Nothing Then Return "0"
        Return CStr(valor)
    End Function

    ''' <summary>
    ''' A date column as dd/mm/yyyy text, empty when there is none.
    ''' </summary>
    Public Function Obtener_Fecha(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As String
        Dim valor As Object = Consultar("SELECT " & nombre_campo & " FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND CODEMPRESA = @EMPRESA", If(variable_ingresada, ""), If(codigo_empresa, ""))
        If IsDBNull(valor) OrElse valor Is Nothing Then Return ""
        Return CDate(valor).ToString("dd/MM/yyyy")
    End Function

    ''' <summary>
    ''' A date column as a date; a missing one throws, as the callers expect.
    ''' </summary>
    Public Function Descripcion_Tabla_Fecha(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Date
        Return CDate(Consultar("SELECT " & nombre_campo & " FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND CODEMPRESA = @EMPRESA", If(variable_ingresada, ""), If(codigo_empresa, "")))
    End Function

    ''' <summary>
    ''' The last inventory close of the product in the branch (INVENTARIODIFERENCIA.FECHACIERRE)
    ''' as dd/mm/yyyy, empty when the product was never counted there.
    ''' </summary>
    Public Function fechaUltimoInventario(ByVal codigo_producto As Long, ByVal codigo_sucursal As Long) As String
        Dim valor As Object = Consultar("SELECT MAX(FECHACIERRE) FROM INVENTARIODIFERENCIA WHERE CODPRODUCTO = @VALOR AND CODSUCURSAL = @EMPRESA", codigo_producto, codigo_sucursal)
        If IsDBNull(valor) OrElse valor Is Nothing Then Return ""
        Return CDate(valor).ToString("dd/MM/yyyy")
    End Function

    ''' <summary>
    ''' True when the company's main currency (CONFIGURACION.MONEDA1), in which both rates of a
    ''' document are given (Moneda_Cotizacion), shows decimals: its MONEDA.DECIMALES is not 0, as the
    ''' screens read that column for a currency's amounts.
    ''' </summary>
    Public Function DecimalPrincipal(ByVal codigo_empresa As Long) As Boolean
        Dim valor As Object = Consultar("SELECT MAX(M.DECIMALES) FROM CONFIGURACION C INNER JOIN MONEDA M ON M.CODMONEDA = C.MONEDA1 WHERE C.CODEMPRESA = @EMPRESA", Nothing, codigo_empresa)
        Return Not (IsDBNull(valor) OrElse valor Is Nothing) AndAlso CInt(valor) <> 0
    End Function

    ''' <summary>
    ''' The first value of a query on the scanned-image database (BD.BDIMAGEN).
    ''' </summary>
    Public Function ExecuteScalar_Dig(ByVal consulta As String) As Object
        Dim imagen As New BD.BDIMAGEN
        Dim conn = imagen.Abrir()
        Try
            Return New SqlCommand(consulta, conn).ExecuteScalar()
        Finally
            imagen.Cerrar(conn)
        End Try
    End Function

    Public Function DecimalPrimaria(ByVal codigo_empresa As Long) As Boolean
        Return DecimalPrincipal(codigo_empresa)
    End Function

    ''' <summary>
    ''' The company's currencies, for the combo boxes: CODMONEDA, DESMONEDA and PRIORIDAD.
    ''' </summary>
    Public Function lista_moneda(ByVal codigo_empresa As Long) As SqlDataReader
        Return Lector("SELECT CODMONEDA, RTRIM(DESMONEDA) AS DESMONEDA, ISNULL(PRIORIDAD, 0) AS PRIORIDAD FROM MONEDA WHERE CODEMPRESA = @EMPRESA ORDER BY DESMONEDA", codigo_empresa)
    End Function

    ''' <summary>
    ''' The company's client types, for the combo boxes: CODTIPOCLIENTE and TIPOCLIENTE.
    ''' </summary>
    Public Function lista_TipoCliente(ByVal codigo_empresa As Long) As SqlDataReader
        Return Lector("SELECT CODTIPOCLIENTE, RTRIM(DESTIPOCLIENTE) AS TIPOCLIENTE FROM TIPOCLIENTE WHERE CODEMPRESA = @EMPRESA ORDER BY DESTIPOCLIENTE", codigo_empresa)
    End Function

    ''' <summary>
    ''' The user's level (USUARIO.NIVELCUENTA): 1 administrator, 2 supervisor.
    ''' </summary>
    Public Function nivelUsuario(ByVal codigo_usuario As Long, ByVal codigo_empresa As Long) As Integer
        Return CInt(Validar_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", CStr(codigo_usuario), CStr(codigo_empresa)))
    End Function

    ''' <summary>
    ''' The stock of the product over all branches.
    ''' </summary>
    Public Function existenciaProducto(ByVal codigo_producto As Long) As Decimal
        Return Descripcion_Tabla_Decimal("ISNULL(SUM(CANTIDAD), 0)", "PRODUCTOSUCURSAL", "CODPRODUCTO", CStr(codigo_producto))
    End Function

    ''' <summary>
    ''' The server's date as dd/mm/yyyy.
    ''' </summary>
    Public Function FunFechaServidor() As String
        Return CStr(ExecuteScalar("SELECT CONVERT(VARCHAR(10), GETDATE(), 103)"))
    End Function

    ''' <summary>
    ''' The first value of the query as text; no row or NULL gives "0".
    ''' </summary>
    Public Function SqlText(ByVal consulta As String) As String
        Dim valor As Object = ExecuteScalar(consulta)
        If IsDBNull(valor) OrElse valor Is Nothing Then Return "0"
        Return CStr(valor).Trim
    End Function

    ''' <summary>
    ''' The rates of Moneda_Cotizacion as the table itself.
    ''' </summary>
    Public Function Moneda_Cotizacion_DT(ByVal codigo_empresa As Long, ByVal codigo_moneda As Long, ByVal fecha As String) As DataTable
        Return Moneda_Cotizacion(codigo_empresa, codigo_moneda, fecha).Tables("Table")
    End Function

    ''' <summary>
    ''' Opens and closes a connection, so that an unreachable database shows at once.
    ''' </summary>
    Public Sub Conectar()
        Dim aux As New BD.ABD
        aux.Cerrar(aux.Abrir())
    End Sub

    Private Function Lector(ByVal consulta As String, ByVal codigo_empresa As Long) As SqlDataReader
        Dim conn = New BD.ABD().Abrir()
        Dim cmd As New SqlCommand(consulta, conn)
        cmd.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Private Shared Function EnDataSet(ByVal tabla As DataTable) As DataSet
        tabla.TableName = "Table"
        Dim ds As New DataSet
        ds.Tables.Add(tabla)
        Return ds
    End Function

#End Region

#Region "Productos"

    ''' <summary>
    ''' True when the product is not sold by weight (PRODUCTOS.PESABLE is not 1) and the quantity
    ''' has a fraction, which such products do not admit.
    ''' </summary>
    Public Function validaCantidad(ByVal codigo_producto As Long, ByVal cantidad As String, ByVal codigo_empresa As Long, ByVal formulario As String) As Boolean
        Dim valor As Decimal
        If Not Decimal.TryParse(cantidad, NumberStyles.Number, CultureInfo.CurrentCulture, valor) Then Return False
        Return valor <> Decimal.Truncate(valor) AndAlso Not Pesable(codigo_producto, codigo_empresa)
    End Function

    ''' <summary>
    ''' The quantity box keeps the given decimals for a product sold by weight and none for the
    ''' others.
    ''' </summary>
    Public Sub restringeCantDecimales(ByVal codigo_producto As Long, ByVal caja As Object, ByVal decimales As Integer, ByVal codigo_empresa As Long, ByVal formulario As String)
        caja.TxtMonedaDecimales = If(Pesable(codigo_producto, codigo_empresa), decimales, 0)
    End Sub

    Private Function Pesable(ByVal codigo_producto As Long, ByVal codigo_empresa As Long) As Boolean
        Return Validar_Tabla("PESABLE", "PRODUCTOS", "CODPRODUCTO", CStr(codigo_producto), CStr(codigo_empresa)) = 1
    End Function

#End Region

#Region "Numeros y textos"

    ''' <summary>
    ''' The amount rounded to the given decimals, halves away from zero.
    ''' </summary>
    Public Function Ajuste(ByVal importe As Decimal, ByVal decimales As Integer) As Decimal
        Return Math.Round(importe, decimales, MidpointRounding.AwayFromZero)
    End Function

    Public Function Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(ByVal importe As Decimal, ByVal decimales As Integer) As Decimal
        Return Ajuste(importe, decimales)
    End Function

    Public Function AjustesinDecimal(ByVal importe As Decimal, ByVal decimales As Integer) As Decimal
        Return Ajuste(importe, decimales)
    End Function

    ''' <summary>
    ''' The amount in whole units.
    ''' </summary>
    Public Function AjustarImporte(ByVal importe As Decimal) As Decimal
        Return Ajuste(importe, 0)
    End Function

    ''' <summary>
    ''' The rounded amount as text with its group separators and the given decimals.
    ''' </summary>
    Public Function AjusteDecimalesString(ByVal importe As Decimal, ByVal decimales As Integer) As String
        Return Ajuste(importe, decimales).ToString("N" & decimales)
    End Function

    ''' <summary>
    ''' The body of the e-mail that tells the receiver that an electronic document was cancelled:
    ''' the document's type, number, stamp, date and CDC, the receiver and the issuing company.
    ''' </summary>
    Public Function GetHTMLBodyCancelacionDE(ByVal razonSocial As String, ByVal cdc As String, ByVal numero As String, ByVal fecha As String, ByVal receptor As String, ByVal tipoDocumento As String, ByVal timbrado As String, ByVal empresa As String) As String
        Dim e = Function(texto As String) Net.WebUtility.HtmlEncode(If(texto, ""))
        Return "<html><body>" &
            "<p>Estimado/a " & e(razonSocial) & ":</p>" &
            "<p>" & e(empresa) & " le informa que el siguiente documento electr&oacute;nico ha sido cancelado.</p>" &
            "<table>" &
            "<tr><td>Tipo de documento</td><td>" & e(tipoDocumento) & "</td></tr>" &
            "<tr><td>N&uacute;mero</td><td>" & e(numero) & "</td></tr>" &
            "<tr><td>Timbrado</td><td>" & e(timbrado) & "</td></tr>" &
            "<tr><td>Fecha de emisi&oacute;n</td><td>" & e(fecha) & "</td></tr>" &
            "<tr><td>Receptor</td><td>" & e(receptor) & "</td></tr>" &
            "<tr><td>CDC</td><td>" & e(cdc) & "</td></tr>" &
            "</table></body></html>"
    End Function

    ''' <summary>
    ''' A number with dots between its thousands, as in 1.250.000.
    ''' </summary>
    Public Function Ponerpuntos(ByVal valor As Object) As String
        If IsDBNull(valor) OrElse valor Is Nothing OrElse Not IsNumeric(valor) Then Return "0"
        Return CDec(valor).ToString("#,##0.##", New CultureInfo("es-PY"))
    End Function

    ''' <summary>
    ''' The check digit of a RUC (base 11): digits weighted 2, 3, ... 11 from the right, letters by
    ''' their character code; a remainder above 1 gives 11 less it, else 0. Shared, so that FnFE.FuncionFE
    ''' gives the same one.
    ''' </summary>
    Public Shared Function getDV(ByVal numero As String) As String
        Dim cifras As New Text.StringBuilder
        For Each c As Char In If(numero, "").Trim.ToUpper
            cifras.Append(If(Char.IsDigit(c), CStr(c), CStr(AscW(c))))
        Next
        Dim total As Integer = 0, peso As Integer = 2
        For i As Integer = cifras.Length - 1 To 0 Step -1
            total += CInt(CStr(cifras(i))) * peso
            peso = If(peso = 11, 2, peso + 1)
        Next
        Dim resto As Integer = total Mod 11
        Return CStr(If(resto > 1, 11 - resto, 0))
    End Function

    ''' <summary>
    ''' True for an address of the form name@domain.tld.
    ''' </summary>
    Public Function IsValidEmail(ByVal correo As String) As Boolean
        Return Regex.IsMatch(If(correo, ""), "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    ''' <summary>
    ''' The folder that holds the program, without a closing separator unless conBarra is True.
    ''' Callers that run from a "bin" folder cut those three letters off themselves.
    ''' </summary>
    Public Function AppPath(Optional ByVal conBarra As Boolean = False) As String
        Dim carpeta As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        If conBarra Then carpeta &= IO.Path.DirectorySeparatorChar
        Return carpeta
    End Function

#End Region

#Region "Otros nombres"

    ' The screens call some lookups under other names; these hand them on unchanged.

    Public Function Validar_datos(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Long
        Return Validar_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Verificar_ValorEntero(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Long
        Return Validar_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Validar_TablaV(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Long
        Return Validar_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    ''' <summary>
    ''' The code of the row whose description is the given one, such as the CONTADO terms.
    ''' </summary>
    Public Function Buscar_Contado(ByVal campo_codigo As String, ByVal nombre_tabla As String, ByVal campo_descripcion As String, ByVal descripcion As String, ByVal codigo_empresa As String) As Long
        Return Validar_Tabla(campo_codigo, nombre_tabla, campo_descripcion, descripcion, codigo_empresa)
    End Function

    Public Function Validar_Tabla_Especial(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As Long
        Return Validar_Tabla_Sin_Empresa(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada)
    End Function

    Public Function Validar_Tabla_Sin_Empresa11(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As Long
        Return Validar_Tabla_Sin_Empresa(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada)
    End Function

    Public Function Validar_Trae_Importe(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Decimal
        Return TraeImporte(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Validar_CantidadOrdenTR(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As Decimal
        Return Descripcion_Tabla_Decimal(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada)
    End Function

    Public Function Descripcion_Tabla1(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As Long) As String
        Return Descripcion_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Descripcion_Tabla2(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As Long) As String
        Return Descripcion_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Descripcion_TablaVD(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As Long) As String
        Return Descripcion_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    ''' <summary>
    ''' Descripcion_Tabla on a join (the movements' lookups): the company is that of the join's first
    ''' table, named by its alias ("PRESUPUESTOVENTAS A INNER JOIN ..." reads A.CODEMPRESA).
    ''' </summary>
    Public Function Descripcion_TablaMov(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As Long) As String
        Dim partes As String() = nombre_tabla.Trim.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim valor As Object = Consultar("SELECT RTRIM(" & nombre_campo & ") FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND " &
                                        partes(If(partes.Length > 1, 1, 0)) & ".CODEMPRESA = @EMPRESA", If(variable_ingresada, ""), codigo_empresa)
        Return If(valor Is Nothing OrElse IsDBNull(valor), CStr(0), CStr(valor))
    End Function

    Public Function Descripcion_Tabla_SinEmpresa(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As String
        Return Descripcion_Tabla_sin_Empresa(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada)
    End Function

    Public Function Descripcion_Tabla_Especial(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As String
        Return Descripcion_Tabla_sin_Empresa(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada)
    End Function

    Public Function ConsultarDatoRapido(ByVal consulta As String) As Object
        Return ExecuteScalar(consulta)
    End Function

    Public Function consultaEscalar(ByVal consulta As String) As Object
        Return ExecuteScalar(consulta)
    End Function

    Public Function Insertar(ByVal consulta As String) As Object
        Return ExecuteScalar(consulta)
    End Function

    Public Function TraerDataTable(ByVal consulta As String) As DataTable
        Return Generar_dt(consulta)
    End Function

    Public Function CargarDataTable(ByVal consulta As String) As DataTable
        Return Generar_dt(consulta)
    End Function

    Public Function GetDataTable(ByVal consulta As String) As DataTable
        Return Generar_dt(consulta)
    End Function

    Public Function _dt(ByVal consulta As String) As DataTable
        Return Generar_dt(consulta)
    End Function

    Public Function NoEsExecuteScalarPeroMeSSirve(ByVal consulta As String) As DataTable
        Return Generar_dt(consulta)
    End Function

    ''' <summary>
    ''' The rows of the search dialog (BuscadoresGrilla): code, number and description of the table,
    ''' with up to four more columns (CAMPO1 to CAMPO4), filtered by the condition, which ends in
    ''' "CODEMPRESA = " and takes the company there, or by the company alone, and sorted by the
    ''' column of that position (0 the number, 1 the description, 2 to 5 the extra columns). The
    ''' condition may name @TEXTO: the text typed, bound as LIKE's %texto%.
    ''' </summary>
    Public Function CargarBuscadorGrilla(ByVal nombre_tabla As String, ByVal nombre_codigo As String, ByVal nombre_numcodigo As String, ByVal nombre_descripcion As String, ByVal codigo_empresa As String, ByVal orden As Integer, Optional ByVal sentencia_where As String = "", Optional ByVal groupby As String = "", Optional ByVal having As String = "", Optional ByVal ordenby As String = "", Optional ByVal campo1 As String = "", Optional ByVal campo2 As String = "", Optional ByVal campo3 As String = "", Optional ByVal campo4 As String = "", Optional ByVal texto As String = "") As DataTable
        Dim consulta As String = "SELECT " & nombre_codigo & " AS CODIGO, " & nombre_numcodigo & " AS NUMCODIGO, RTRIM(" & nombre_descripcion & ") AS DESCRIPCION"
        Dim campos() As String = {campo1, campo2, campo3, campo4}
        For i As Integer = 0 To 3
            If If(campos(i), "").Trim <> "" Then consulta = consulta & ", " & campos(i).Trim & " AS CAMPO" & (i + 1)
        Next
        consulta = consulta & " FROM " & nombre_tabla
        If If(sentencia_where, "").Trim = "" Then
            consulta = consulta & " WHERE CODEMPRESA = @EMPRESA"
        Else
            consulta = consulta & " WHERE " & sentencia_where & " @EMPRESA"
        End If
        If If(groupby, "").Trim <> "" Then consulta = consulta & " GROUP BY " & groupby
        If If(having, "").Trim <> "" Then consulta = consulta & " HAVING " & having
        Dim columnas() As String = {"NUMCODIGO", "DESCRIPCION", "CAMPO1", "CAMPO2", "CAMPO3", "CAMPO4"}
        If orden >= 0 And orden <= 5 Then consulta = consulta & " ORDER BY " & columnas(orden)
        Dim dt As DataTable = Tabla_Parametros(consulta, "@EMPRESA", Val(codigo_empresa), "@TEXTO", "%" & If(texto, "") & "%")
        dt.TableName = "dtResultado"
        Return dt
    End Function

#End Region

End Class
