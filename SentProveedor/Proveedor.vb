' Keeps supplier records in the PROVEEDOR table through SQL Server: insert, update, delete, and
' read queries for navigation, detail screens, zone pick lists and single-field lookups. Every
' method gets its connection from ser.Abrir and releases it in a Finally block, so each call is
' self-contained and the class-level fields only hold the objects of the most recent call. Insert
' and update share the same input normalization: a "NULL" text marker is turned into a database
' NULL by ValorONulo, and checkbox values of -1 are turned into 1. The insert resolves a free
' supplier number inside one SQL batch before writing the row.
Imports System.Data.SqlClient


Public Class Proveedor
    ''' <summary>
    ''' Working objects shared by all methods; each method reassigns the ones it uses, so their
    ''' values never carry meaning from one call to the next.
    ''' </summary>
    Dim sql As String
    Dim ser As New BD.ABD()
    Dim max As New Funcion.Funcion()
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim dt As DataTable
    Dim cnn As SqlConnection
    Dim strFecha As String
    ''' <summary>
    ''' Culture used to format and re-parse the current time for the FECGRA column in Insertar and
    ''' Modificar.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As DateTime

#Region "Métodos"

    ''' <summary>
    ''' Returns the new CODPROVEEDOR on success and 0 when any exception is raised; the connection
    ''' is closed by Finally before either value is returned.
    ''' </summary>
    Function Insertar(ByVal codProveedor As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numProveedor As String, ByVal Apellido As String, ByVal Nombre As String, ByVal NumCedula As String, ByVal Ruc As String, ByVal Direccion As String, ByVal Telefono As String, ByVal Celular As String, ByVal Fax As String, ByVal Email As String, ByVal Web As String, ByVal observacion As String, ByVal codZona As String, ByVal codCuenta As String, ByVal timbrado As String, ByVal validez As String, ByVal exento As Integer, ByVal tipoIdentificacion As String, ByVal facturadorelectronico As Integer) As Integer

        cnn = New SqlConnection()
        cnn = ser.Abrir
        ' The incoming codProveedor argument is ignored and replaced by the value from MaximoMas1
        ' over PROVEEDOR; a result of 0 is forced to 1.
        codProveedor = max.MaximoMas1("CODPROVEEDOR", "PROVEEDOR", cnn)
        If codProveedor = 0 Then
            codProveedor = 1
        End If
        ' Formatting Now with the culture and parsing it back drops sub-second precision; the
        ' result is then converted to text and inlined as the FECGRA literal.
        b = DateTime.Parse(Now.ToString(formato), formato)
        strFecha = b

        ' A zero account code becomes the "NULL" marker, which ValorONulo later turns into DBNull
        ' so CODPLANCUENTA is stored as NULL.
        If codCuenta = 0 Then
            codCuenta = "NULL"
        End If

        ' Checkbox True arrives as -1 and is stored as 1; any other value passes through
        ' unchanged.
        If exento = -1 Then
            exento = 1
        End If

        ' Unlike exento, this flag is strictly 0 or 1: -1 maps to 1 and every other value,
        ' including 1, maps to 0.
        If facturadorelectronico = -1 Then
            facturadorelectronico = 1
        Else
            facturadorelectronico = 0
        End If

        ' Val returns 0 for empty or non-numeric text, so those also become the "NULL" marker and
        ' a NULL CODIDENTIFICACION.
        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If

        Try
            sql = ""
            ' The batch picks the number to store in a loop driven by @CONDICION (10 = keep
            ' looking, 20 = done). Non-numeric input is checked once as typed: free means use it,
            ' taken means set '' and stop. Numeric input is incremented until unused; for example
            ' "15" with 15 and 16 taken stores "17". Casting also normalizes the text, so "007" is
            ' checked and stored as "7". An empty @NUMEROPROVEEDOR skips the INSERT and runs a
            ' SELECT on NOEXISTE instead; the caller gets 0 only if that statement raises an
            ' error.
            sql = "DECLARE @EXISTE INTEGER, " & vbCrLf & _
            "@CONDICION INTEGER, " & vbCrLf & _
            "@NUMEROPROVEEDOR CHAR(10), " & vbCrLf & _
            "@NUMERO NUMERIC(9) " & vbCrLf & _
            "SET  @CONDICION = 10 " & vbCrLf & _
            "SET @NUMERO = (CASE ISNUMERIC(@NUMPROV) " & vbCrLf & _
            "WHEN 1 THEN CAST(@NUMPROV AS NUMERIC(9)) " & vbCrLf & _
            "ELSE 0 END) " & vbCrLf & _
            "WHILE @CONDICION = 10 " & vbCrLf & _
            "	BEGIN " & vbCrLf & _
            "       IF @NUMERO = 0 " & vbCrLf & _
            "           BEGIN " & vbCrLf & _
            "		        SELECT @EXISTE= ISNULL(MAX(CODPROVEEDOR), 0) FROM PROVEEDOR WHERE NUMPROVEEDOR = @NUMPROV " & vbCrLf & _
            "           END" & vbCrLf & _
            "       ELSE " & vbCrLf & _
            "           BEGIN " & vbCrLf & _
            "		        SELECT @EXISTE= ISNULL(MAX(CODPROVEEDOR), 0) FROM PROVEEDOR WHERE NUMPROVEEDOR = CAST(@NUMERO AS CHAR(10)) " & vbCrLf & _
            "           END" & vbCrLf & _
            "		IF @EXISTE = 0 " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "               IF @NUMERO = 0 " & vbCrLf & _
            "                   BEGIN " & vbCrLf & _
            "                       SET @NUMEROPROVEEDOR = @NUMPROV " & vbCrLf & _
            "                       SET @CONDICION=20 " & vbCrLf & _
            "                   END " & vbCrLf & _
            "               ELSE " & vbCrLf & _
            "                   BEGIN " & vbCrLf & _
            "				        SET @NUMEROPROVEEDOR = @NUMERO " & vbCrLf & _
            "				        SET @CONDICION=20 " & vbCrLf & _
            "                   END " & vbCrLf & _
            "			END " & vbCrLf & _
            "		ELSE " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "               IF @NUMERO = 0 " & vbCrLf & _
            "                   BEGIN " & vbCrLf & _
            "                       SET @NUMEROPROVEEDOR = '' " & vbCrLf & _
            "                       SET @CONDICION=20 " & vbCrLf & _
            "                   END " & vbCrLf & _
            "               ELSE " & vbCrLf & _
            "                   BEGIN " & vbCrLf & _
            "				        SET @NUMERO=@NUMERO + 1 " & vbCrLf & _
            "                   END " & vbCrLf & _
            "			END " & vbCrLf & _
            "	END " & vbCrLf & _
            "IF @NUMEROPROVEEDOR = '' " & vbCrLf & _
            "   BEGIN " & vbCrLf & _
            "       SELECT * FROM NOEXISTE " & vbCrLf & _
            "   END " & vbCrLf & _
            "ELSE " & vbCrLf & _
            "   BEGIN " & vbCrLf & _
            "INSERT INTO PROVEEDOR(CODPROVEEDOR, " & _
                                 "CODUSUARIO, " & _
                                 "CODEMPRESA, " & _
                                 "NUMPROVEEDOR, " & _
                                 "NOMBRE, " & _
                                 "FECGRA, " & _
                                 "APELLIDO, " & _
                                 "NUMCEDULA, " & _
                                 "RUC, " & _
                                  "DIRECCION, " & _
                                  "TELEFONO, " & _
                                  "CELULAR, " & _
                                  "FAX, " & _
                                  "EMAIL, " & _
                                  "WEB, " & _
                                  "CODZONA, " & _
                                  "CODPLANCUENTA, " & _
                                  "OBSERVACION, " & _
                                  "TIMBRADO, " & _
                                  "VALIDEZ, " & _
                                  "EXENTO, " & _
                                  "CODIDENTIFICACION, " &
                                  "FACTURADORELECTRONICO) " & _
                         "VALUES(" & codProveedor & ", " & codUsuario & ", @CODEMPRESA, @NUMEROPROVEEDOR, " & _
                                     "@NOMBRE,'" & strFecha & "',@APELLIDO,@NUMCEDULA, @RUC, " & _
                                    "@DIRECCION, @TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, @CODZONA, " &
                                    "@CODCUENTA, @OBSERVACION, @TIMBRADO, @VALIDEZ, " & exento & ",@CODIDENTIFICACION," & facturadorelectronico & ") " & vbCrLf & _
            "   END"

            cmd = New SqlCommand(sql, cnn)
            ' Null strings are sent as empty text because AddWithValue with Nothing would leave
            ' the parameter without a value.
            cmd.Parameters.AddWithValue("@NUMPROV", If(numProveedor, ""))
            cmd.Parameters.AddWithValue("@CODEMPRESA", ValorONulo(codEmpresa))
            cmd.Parameters.AddWithValue("@NOMBRE", If(Nombre, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(Apellido, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(NumCedula, ""))
            cmd.Parameters.AddWithValue("@RUC", If(Ruc, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(Direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(Telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(Celular, ""))
            cmd.Parameters.AddWithValue("@FAX", If(Fax, ""))
            cmd.Parameters.AddWithValue("@EMAIL", If(Email, ""))
            cmd.Parameters.AddWithValue("@WEB", If(Web, ""))
            cmd.Parameters.AddWithValue("@CODZONA", ValorONulo(codZona))
            cmd.Parameters.AddWithValue("@CODCUENTA", ValorONulo(codCuenta))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@TIMBRADO", If(timbrado, ""))
            cmd.Parameters.AddWithValue("@VALIDEZ", If(validez, ""))
            cmd.Parameters.AddWithValue("@CODIDENTIFICACION", ValorONulo(tipoIdentificacion))
            ' ExecuteNonQuery's row count is not inspected; success here means only that no
            ' exception was raised.
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Return 0

        Finally

            cnn.Close()
        End Try

        Return codProveedor

    End Function

    ''' <summary>
    ''' Returns False on any exception and True otherwise, including when no row matched the trimmed
    ''' key.
    ''' </summary>
    Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean

        cnn = ser.Abrir
        sql = ""
        Try
            sql = "DELETE FROM PROVEEDOR WHERE CODPROVEEDOR = @CODPROVEEDOR"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODPROVEEDOR", valor_de_la_clave_primaria.Trim())
            cmd.ExecuteNonQuery()

        Catch e As Exception
            Return False
        Finally

            cnn.Close()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Applies the same normalizations as Insertar and overwrites every editable column of the row
    ''' whose CODPROVEEDOR matches. numProveedor and codEmpresa are accepted but not written.
    ''' </summary>
    Function Modificar(ByVal codProveedor As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numProveedor As String, ByVal Apellido As String, ByVal Nombre As String, ByVal NumCedula As String, ByVal Ruc As String, ByVal Direccion As String, ByVal Telefono As String, ByVal Celular As String, ByVal Fax As String, ByVal Email As String, ByVal Web As String, ByVal observacion As String, ByVal codZona As String, ByVal codCuenta As String, ByVal timbrado As String, ByVal validez As String, ByVal exento As Integer, ByVal tipoIdentificacion As String, ByVal facturadorElectronico As Integer) As Boolean

        cnn = New SqlConnection()
        cnn = ser.Abrir
        b = DateTime.Parse(Now.ToString(formato), formato)
        strFecha = b

        ' Same "NULL" marker convention as Insertar, resolved to DBNull by ValorONulo.
        If codCuenta = 0 Then
            codCuenta = "NULL"
        End If

        If Val(tipoIdentificacion) = 0 Then
            tipoIdentificacion = "NULL"
        End If

        If exento = -1 Then
            exento = 1
        End If

        If facturadorElectronico = -1 Then
            facturadorElectronico = 1
        Else
            facturadorElectronico = 0
        End If

        Try
            sql = ""

            ' CODUSUARIO, FECGRA, EXENTO, FACTURADORELECTRONICO and the key are inlined as text;
            ' the remaining values go through parameters.
            sql = "UPDATE PROVEEDOR SET CODUSUARIO = '" & codUsuario & "', " & _
                    "NOMBRE = @NOMBRE, " & _
                    "FECGRA = '" & strFecha & "', " & _
                    "APELLIDO = @APELLIDO, " & _
                    "NUMCEDULA = @NUMCEDULA, " & _
                    "RUC = @RUC, " & _
                    "DIRECCION = @DIRECCION, " & _
                    "TELEFONO = @TELEFONO, " & _
                    "CELULAR = @CELULAR, " & _
                    "FAX = @FAX, " & _
                    "EMAIL = @EMAIL, " & _
                    "WEB = @WEB, " & vbCrLf & _
                    "OBSERVACION = @OBSERVACION, " & _
                    "codzona = @CODZONA, " & _
                    "CODPLANCUENTA = @CODCUENTA, " & _
                    "TIMBRADO = @TIMBRADO, " & _
                    "VALIDEZ = @VALIDEZ, " & _
                    "EXENTO = " & exento & " , " &
                    "CODIDENTIFICACION = @CODIDENTIFICACION, " & _
                    "FACTURADORELECTRONICO = " & facturadorElectronico & " " & vbCrLf & _
             " WHERE CODPROVEEDOR = " & codProveedor & ""
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NOMBRE", If(Nombre, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(Apellido, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(NumCedula, ""))
            cmd.Parameters.AddWithValue("@RUC", If(Ruc, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(Direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(Telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(Celular, ""))
            cmd.Parameters.AddWithValue("@FAX", If(Fax, ""))
            cmd.Parameters.AddWithValue("@EMAIL", If(Email, ""))
            cmd.Parameters.AddWithValue("@WEB", If(Web, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@CODZONA", ValorONulo(codZona))
            cmd.Parameters.AddWithValue("@CODCUENTA", ValorONulo(codCuenta))
            cmd.Parameters.AddWithValue("@TIMBRADO", If(timbrado, ""))
            cmd.Parameters.AddWithValue("@VALIDEZ", If(validez, ""))
            cmd.Parameters.AddWithValue("@CODIDENTIFICACION", ValorONulo(tipoIdentificacion))
            ' True is returned below even when no row has that code, because the affected-row
            ' count is not checked.
            cmd.ExecuteNonQuery()

        Catch
            Return False
        Finally

            cnn.Close()
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Lists one company's supplier codes in ascending order for record navigation; it has no
    ''' Catch, so errors reach the caller after the connection is closed.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODPROVEEDOR FROM PROVEEDOR WHERE CODEMPRESA = " & cod_empresa & " ORDER BY CODPROVEEDOR", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Loads the full detail of one supplier of one company for display. The zone is joined through
    ''' the WHERE clause, so a supplier whose CODZONA has no matching ZONA row (or is NULL) yields
    ''' an empty result. The identification type is a LEFT JOIN, giving 0 and 'NO ASIGNADO' when
    ''' absent. Account number and description come from subqueries limited to the same company and
    ''' default to ''. VALIDEZ uses style 103 (dd/mm/yyyy).
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT P.CODUSUARIO, RTRIM(P.NOMBRE) AS NOMBRE, " & _
                                "RTRIM(P.APELLIDO) AS APELLIDO, " & _
                                "RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
                                "P.FECGRA, " & _
                                "RTRIM(P.NUMCEDULA) AS NUMCEDULA, " & _
                                "RTRIM(P.RUC) AS RUC, " & _
                                "RTRIM(P.DIRECCION) AS DIRECCION, " & _
                                "RTRIM(P.TELEFONO)AS TELEFONO, " & _
                                "RTRIM(P.CELULAR) AS CELULAR, " & _
                                "RTRIM(P.FAX) AS FAX, " & _
                                "RTRIM(P.EMAIL) AS EMAIL, " & _
                                "RTRIM(P.WEB) AS WEB, " & _
                                "RTRIM(P.OBSERVACION) AS OBSERVACION, " & _
                                "RTRIM(P.CODZONA) AS CODZONA, " & _
                                "RTRIM(Z.NUMZONA) AS NUMZONA, " & _
                                "RTRIM(Z.DESZONA) AS DESZONA," & _
                                "isnull(P.CODPLANCUENTA,0) as CODPLANCUENTA, " & vbCrLf & _
                                "isnull((Select rtrim(PLA.NUMPLANCUENTA) from PLANCUENTAS PLA where PLA.CODPLANCUENTA = P.CODPLANCUENTA and PLA.CODEMPRESA = " & cod_empresa & "), '') as NUMPLANCUENTA, " & vbCrLf & _
                                "isnull((Select rtrim(PLA.DESPLANCUENTA) from PLANCUENTAS PLA where PLA.CODPLANCUENTA = P.CODPLANCUENTA and PLA.CODEMPRESA = " & cod_empresa & "), '') as DESPLANCUENTA, " & _
                                "ISNULL(RTRIM(P.TIMBRADO),'') AS TIMBRADO, " & _
                                "ISNULL(CONVERT(VARCHAR(10), p.validez,103),'') AS VALIDEZ," & _
                                "ISNULL(P.EXENTO,0) AS EXENTO, " & _
                                "ISNULL(P.FACTURADORELECTRONICO,0) AS FACTURADORELECTRONICO  , " & _
                                "ISNULL((TID.CODIDENTIFICACION), 0) AS TIPOIDENTIFICACION, " & _
                                "RTRIM(isnull(TID.DESCRIPCION,'NO ASIGNADO')) AS DESCRIPCION " & vbCrLf & _
                                "FROM PROVEEDOR P  " & vbCrLf & _
                                " LEFT OUTER JOIN TIPOIDENTIFICACION TID ON p.CODIDENTIFICACION = TID.CODIDENTIFICACION " & vbCrLf & _
                                ", ZONA Z WHERE P.CODPROVEEDOR = " & codigo_de_busqueda & " AND P.CODEMPRESA = " & cod_empresa & " AND P.CODZONA = Z.CODZONA", cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns every supplier code of all companies in no set order; the local ds hides the shared
    ''' field.
    ''' </summary>
    Public Function Dsstock1() As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir
        da = New SqlDataAdapter
        da = New SqlDataAdapter("SELECT CODPROVEEDOR FROM PROVEEDOR", cnn)
        Dim ds As New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Builds a pick list of one company's zones with text "zone / country / department / city" and
    ''' CODIGO as the key. Because all joins are INNER, zones lacking a city, department or country
    ''' are left out. On error a message box shows the exception and the table, possibly empty, is
    ''' still returned.
    ''' </summary>
    Public Function dtZona(ByVal codEmpresa As Long) As DataTable

        dt = New DataTable("ZONA")
        cmd = New SqlCommand()
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT (RTRIM(Z.DESZONA)+' / '+RTRIM(P.DESPAIS)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(C.DESCIUDAD)) AS DESCRIPCION, " & _
        "Z.CODZONA AS CODIGO " & _
        "FROM ZONA Z " & _
        "INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD " & _
        "INNER JOIN DEPARTAMENTO D ON C.CODDEPARTAMENTO = D.CODDEPARTAMENTO  " & _
        "INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & _
        "WHERE Z.CODEMPRESA = " & codEmpresa & " " & _
        "ORDER BY Z.DESZONA"
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally

            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Gives the highest numeric NUMPROVEEDOR of the company as text, or "0" when there is none;
    ''' non-numeric numbers are excluded by ISNUMERIC. The Return inside the loop exits on the first
    ''' row, and Finally still closes the reader and connection. After an exception the function
    ''' ends without a Return and so yields Nothing.
    ''' </summary>
    Function UltimoNumero(ByVal codEmpresa As Long) As String
        cmd = New SqlCommand()
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMPROVEEDOR AS NUMERIC(10))),0) AS ULTIMO FROM PROVEEDOR WHERE ISNUMERIC(NUMPROVEEDOR) = 1 AND CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                Return CStr(dr("ULTIMO"))
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()

            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when no row matches; with several matches the last one read wins. A NULL EMAIL
    ''' makes CStr throw, which is reported in a message box, and "" is returned.
    ''' </summary>
    Function ObtenerEmail(ByVal Codigoproveedor As Long, ByVal Codempresa As Long) As String
        Dim email As String = ""
        cmd = New SqlCommand()
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT EMAIL FROM PROVEEDOR WHERE CODPROVEEDOR = " & Codigoproveedor & " AND CODEMPRESA = " & Codempresa
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                email = CStr(dr("EMAIL"))
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
        Return email
    End Function

    ''' <summary>
    ''' NOMBRE and APELLIDO are joined with no separator, e.g. "ABC" and "DEF" give "ABCDEF"; a
    ''' missing row gives "".
    ''' </summary>
    Function ObtenerNombre(ByVal Codigoproveedor As Long, ByVal Codempresa As Long) As String
        Dim nombre As String = ""
        cmd = New SqlCommand()
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(NOMBRE, '') + ISNULL(APELLIDO, '') AS NOMBRE  FROM PROVEEDOR WHERE CODPROVEEDOR = " & Codigoproveedor & " AND CODEMPRESA = " & Codempresa
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                nombre = CStr(dr("NOMBRE"))
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
        Return nombre
    End Function

    ''' <summary>
    ''' Parameter helper: Nothing becomes "", the "NULL" marker becomes DBNull.Value so the column
    ''' is written as SQL NULL, and any other text is passed unchanged.
    ''' </summary>
    Private Function ValorONulo(ByVal valor As String) As Object
        If valor Is Nothing Then Return ""
        If valor = "NULL" Then Return DBNull.Value
        Return valor
    End Function
#End Region

End Class
