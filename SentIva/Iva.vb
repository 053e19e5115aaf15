''' <summary>
''' Keeps the IVA rows of a company: adds, changes and deletes them, and reads them back either as a
''' list of codes or as one row with its debit and credit accounts looked up in PLANCUENTAS. Every
''' method takes its connection from ser.Abrir and passes it to ser.Cerrar when it is done. Insertar
''' and Modificar follow the same sequence: an optional priority step through sentFuncion, then
''' empty account codes mapped to NULL, then a mostly parameterised statement whose errors become a
''' 0 or False result. The command, adapter, connection, SQL text and result table are held in
''' fields that each call overwrites.
''' </summary>
Public Class Iva

    Private sql As String
    Private ReadOnly ser As BD.ABD = New BD.ABD
    Private ReadOnly sentFuncion As Funcion.Funcion = New Funcion.Funcion
    Private Sentfuncion2 As Funcion.Cadenas = New Funcion.Cadenas
    ''' <summary>
    ''' Every method reassigns cmd, da, cnn and the sql field, so two calls on the same instance
    ''' must not run at the same time.
    ''' </summary>
    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    ''' <summary>
    ''' DsRecorrerCodigo and DsRecorrerDescripcion both return this one object, so a table a caller
    ''' still holds is emptied and refilled by the next call. Only rows are cleared and columns from
    ''' an earlier fill stay, so after both methods have run the table holds the columns of both
    ''' queries.
    ''' </summary>
    Private ReadOnly dt As DataTable = New DataTable
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection

    Private strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture, used by Modificar when it reparses the current time.
    ''' </summary>
    Private ReadOnly formato As Globalization.CultureInfo = New Globalization.CultureInfo("es-PY", True)
    Private fecha As Date
    Private b As Date

    ''' <summary>
    ''' Adds one IVA row and returns its new CODIVA, or 0 when the INSERT fails. The code is raised
    ''' from 0 to 1 before use, so a successful call never returns 0 and callers can test the result
    ''' against 0.
    ''' </summary>
    Function Insertar(ByVal codUsuario As Integer, ByVal EmpCodigo As String, ByVal numIva As String, ByVal desIva As String, ByVal PorcentajeIVa As String, ByVal Coeficiente As String, ByVal Prioridad As String, ByVal Codigo_Cuenta_Debito As String, ByVal Codigo_Cuenta_Credito As String) As Integer
        Dim esPrioritario As Boolean = (Prioridad = 1)
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim BAMAXI As Long

        Dim PrioridadLabel As String
        PrioridadLabel = "IVA"

        ' The code for the new row is computed on the open connection from the CODIVA column of
        ' IVA. It is also placed in the INSERT text as a quoted literal.
        BAMAXI = sentFuncion.MaximoMas1("CODIVA", "IVA", cnn)
        If BAMAXI = 0 Then
            BAMAXI = 1
        End If

        ' Val reads only the leading number, so an empty string, "0" or non-numeric text all give
        ' 0 and switch the account to the "NULL" marker. The parameters below turn that marker
        ' into DBNull, while a value such as "15" is bound as it is.
        If Val(Codigo_Cuenta_Debito) = 0 Then
            Codigo_Cuenta_Debito = "NULL"
        End If
        If Val(Codigo_Cuenta_Credito) = 0 Then
            Codigo_Cuenta_Credito = "NULL"
        End If

        ' Prioridad is compared as a number before the connection is opened. Text that is not
        ' numeric raises there, so the exception reaches the caller instead of a 0 return.
        If esPrioritario Then
            ' When Prioridad is 1, ExistePrioridad is checked for the company and, if it returns
            ' True, EstablerPrioridad is called with 0 before the row is written. This runs
            ' outside the Try, so its errors propagate, and nothing in this method reverts it if
            ' the INSERT then fails.
            If sentFuncion.ExistePrioridad(PrioridadLabel, "CODIVA", EmpCodigo, "codempresa", "prioridad") Then
                sentFuncion.EstablerPrioridad(PrioridadLabel, codUsuario, EmpCodigo, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If
        Try
            sql = ""
            ' CODIVA and CODUSUARIO are concatenated in as quoted literals, and every other value
            ' goes through a parameter. FECGRA takes the server clock from GETDATE.
            sql = "INSERT INTO IVA(CODIVA, CODUSUARIO, CODEMPRESA," &
                " NUMIVA, DESIVA, FECGRA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, CUENTADEBE, CUENTAHABER) " &
                "VALUES( '" & BAMAXI & "', '" & codUsuario & "', @CODEMPRESA," &
                " @NUMIVA, @DESIVA, GETDATE(), " &
                " @PORCENTAJEIVA, @COHEFICIENTE, @PRIORIDAD, @CUENTADEBE, @CUENTAHABER )"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' If(x, "") binds an empty string wherever an argument is Nothing, so no parameter is
            ' left without a value.
            cmd.Parameters.AddWithValue("@CODEMPRESA", If(EmpCodigo, ""))
            cmd.Parameters.AddWithValue("@NUMIVA", If(numIva, ""))
            cmd.Parameters.AddWithValue("@DESIVA", If(desIva, ""))
            cmd.Parameters.AddWithValue("@PORCENTAJEIVA", If(Funcion.Cadenas.Reemplazar(PorcentajeIVa, ",", "."), ""))
            cmd.Parameters.AddWithValue("@COHEFICIENTE", If(Funcion.Cadenas.Reemplazar(Coeficiente, ",", "."), ""))
            cmd.Parameters.AddWithValue("@PRIORIDAD", If(Prioridad, ""))
            ' The "NULL" marker becomes DBNull.Value, so the column is stored as a real NULL. CObj
            ' makes both branches of If share the Object type.
            cmd.Parameters.AddWithValue("@CUENTADEBE", If(Codigo_Cuenta_Debito = "NULL", DBNull.Value, CObj(Codigo_Cuenta_Debito)))
            cmd.Parameters.AddWithValue("@CUENTAHABER", If(Codigo_Cuenta_Credito = "NULL", DBNull.Value, CObj(Codigo_Cuenta_Credito)))
            cmd.ExecuteNonQuery()

        Catch

            ' Any failure of the statement ends here with 0, and Finally still closes the
            ' connection.
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try

        Return BAMAXI
    End Function

    ''' <summary>
    ''' Deletes the IVA row whose CODIVA equals the trimmed key. It returns False only when the
    ''' DELETE raises. A key that matches no row still returns True, because the affected count is
    ''' not read.
    ''' </summary>
    Function Eliminar(ByVal valor_de_la_clave_primaria As String) As Boolean
        cnn = ser.Abrir
        sql = ""
        Try
            sql = "DELETE FROM IVA WHERE CODIVA = @CODIVA"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODIVA", valor_de_la_clave_primaria.Trim)
            cmd.ExecuteNonQuery()

        Catch e As Exception

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Rewrites the row chosen by codIva, with the same priority step and NULL mapping as Insertar.
    ''' NUMIVA and CODEMPRESA are not in the SET list, so they keep the values given at insert time.
    ''' </summary>
    Function Modificar(ByVal codIva As Integer, ByVal codUsuario As Integer, ByVal EmpCodigo As Long, ByVal numIva As String, ByVal desIva As String, ByVal PorcentajeIva As String, ByVal Coeficiente As String, ByVal Prioridad As String, ByVal Codigo_Cuenta_Debito As String, ByVal Codigo_Cuenta_Credito As String) As Boolean
        Dim esPrioritario As Boolean = (Prioridad = 1)
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        b = Date.Parse(Now, formato)
        strFecha = b

        Dim PrioridadLabel As String
        PrioridadLabel = "IVA"

        If esPrioritario Then
            If sentFuncion.ExistePrioridad(PrioridadLabel, "CODIVA", EmpCodigo, "codempresa", "prioridad") Then
                sentFuncion.EstablerPrioridad(PrioridadLabel, codUsuario, EmpCodigo, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        If Val(Codigo_Cuenta_Debito) = 0 Then
            Codigo_Cuenta_Debito = "NULL"
        End If
        If Val(Codigo_Cuenta_Credito) = 0 Then
            Codigo_Cuenta_Credito = "NULL"
        End If
        Try
            sql = ""
            ' codUsuario and codIva are Integers concatenated into the text, so only digits and a
            ' sign can appear. True is returned even when no row has that CODIVA.
            sql = "UPDATE IVA SET CODUSUARIO = '" & codUsuario & "', DESIVA = @DESIVA, FECGRA = GETDATE()," &
                  " PORCENTAJEIVA = @PORCENTAJEIVA, COHEFICIENTE = @COHEFICIENTE, PRIORIDAD = @PRIORIDAD, CUENTADEBE = @CUENTADEBE, CUENTAHABER = @CUENTAHABER " &
                  "WHERE CODIVA='" & codIva & "'"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@DESIVA", If(desIva, ""))
            cmd.Parameters.AddWithValue("@PORCENTAJEIVA", If(Funcion.Cadenas.Reemplazar(PorcentajeIva, ",", "."), ""))
            cmd.Parameters.AddWithValue("@COHEFICIENTE", If(Funcion.Cadenas.Reemplazar(Coeficiente, ",", "."), ""))
            cmd.Parameters.AddWithValue("@PRIORIDAD", If(Prioridad, ""))
            cmd.Parameters.AddWithValue("@CUENTADEBE", If(Codigo_Cuenta_Debito = "NULL", DBNull.Value, CObj(Codigo_Cuenta_Debito)))
            cmd.Parameters.AddWithValue("@CUENTAHABER", If(Codigo_Cuenta_Credito = "NULL", DBNull.Value, CObj(Codigo_Cuenta_Credito)))
            cmd.ExecuteNonQuery()

        Catch

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Fills the shared dt with the CODIVA of every row of one company, in no set order. The
    ''' company code is a Long, so concatenating it adds only digits and a sign.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataTable
        dt.Rows.Clear()
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT CODIVA FROM IVA WHERE CODEMPRESA = " & cod_empresa & "", cnn)
        da.Fill(dt)
        ser.Cerrar(cnn)
        Return dt
    End Function

    ''' <summary>
    ''' Loads the row for one code and company with both accounts resolved, and ISNULL makes a
    ''' missing account read as 0. For example, a NULL CUENTADEBE gives CODCUENTADEBE 0 and gives
    ''' '0' for NUMCUENTADEBE and DESCUENTADEBE, because ISNULL takes the text type of RTRIM. When
    ''' nothing matches, the table has no rows.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataTable
        dt.Rows.Clear()
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlClient.SqlDataAdapter

        sql = ""
        ' Each subquery finds the account by CODPLANCUENTA, and RTRIM drops trailing padding from
        ' its number and description.
        sql = " SELECT 
 I.CODUSUARIO, RTRIM(I.DESIVA) AS DESIVA, RTRIM(I.NUMIVA) AS NUMIVA,  
 I.FECGRA, ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTE, I.PRIORIDAD,  
 ISNULL(I.CUENTADEBE, 0) AS CODCUENTADEBE,  
 ISNULL(RTRIM((SELECT PLA.NUMPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTADEBE = PLA.CODPLANCUENTA)), 0) AS NUMCUENTADEBE, 
 ISNULL(RTRIM((SELECT PLA.DESPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTADEBE = PLA.CODPLANCUENTA)), 0) AS DESCUENTADEBE, 
 ISNULL(I.CUENTAHABER, 0) AS CODCUENTAHABER, 
 ISNULL(RTRIM((SELECT PLA.NUMPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTAHABER = PLA.CODPLANCUENTA)), 0) AS NUMCUENTAHABER, 
 ISNULL(RTRIM((SELECT PLA.DESPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTAHABER = PLA.CODPLANCUENTA)), 0) AS DESCUENTAHABER 
 FROM IVA I 
 WHERE I.CODIVA = " & codigo_de_busqueda & " AND I.CODEMPRESA = " & cod_empresa & " "
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        da.Fill(dt)
        ser.Cerrar(cnn)
        Return dt
    End Function

    ''' <summary>
    ''' Returns the same row as DsRecorrerDescripcion, but in a new DataSet on each call, so earlier
    ''' results are kept. The account number and description columns are not wrapped in ISNULL and
    ''' come back as DBNull when the account is missing.
    ''' </summary>
    Public Function DsRecorrerDescripcion2(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = " SELECT I.CODUSUARIO, RTRIM(I.DESIVA) AS DESIVA, RTRIM(I.NUMIVA) AS NUMIVA,  " &
            " I.FECGRA, ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTE, I.PRIORIDAD,  " &
            " ISNULL(I.CUENTADEBE, 0) AS CODCUENTADEBE, " &
            " RTRIM((SELECT PLA.NUMPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTADEBE = PLA.CODPLANCUENTA)) AS NUMCUENTADEBE," &
            " RTRIM((SELECT PLA.DESPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTADEBE = PLA.CODPLANCUENTA)) AS DESCUENTADEBE," &
            " ISNULL(I.CUENTAHABER, 0)AS CODCUENTAHABER, " &
            " RTRIM((SELECT PLA.NUMPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTAHABER = PLA.CODPLANCUENTA)) AS NUMCUENTAHABER, " &
            " RTRIM((SELECT PLA.DESPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTAHABER = PLA.CODPLANCUENTA)) AS DESCUENTAHABER " &
            " FROM IVA I " &
            " WHERE I.CODIVA = " & codigo_de_busqueda & " AND I.CODEMPRESA = " & cod_empresa & ""
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Me.da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Runs the same query as DsRecorrerDescripcion2 and returns a fresh DataSet of the same shape,
    ''' holding one table.
    ''' </summary>
    Public Function DsRecorrerDescripcionVenta(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir()
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = " SELECT I.CODUSUARIO, RTRIM(I.DESIVA) AS DESIVA, RTRIM(I.NUMIVA) AS NUMIVA,  " &
            " I.FECGRA, ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTE, I.PRIORIDAD,  " &
            " ISNULL(I.CUENTADEBE, 0) AS CODCUENTADEBE, " &
            " RTRIM((SELECT PLA.NUMPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTADEBE = PLA.CODPLANCUENTA)) AS NUMCUENTADEBE," &
            " RTRIM((SELECT PLA.DESPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTADEBE = PLA.CODPLANCUENTA)) AS DESCUENTADEBE," &
            " ISNULL(I.CUENTAHABER, 0)AS CODCUENTAHABER, " &
            " RTRIM((SELECT PLA.NUMPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTAHABER = PLA.CODPLANCUENTA)) AS NUMCUENTAHABER, " &
            " RTRIM((SELECT PLA.DESPLANCUENTA FROM PLANCUENTAS PLA WHERE I.CUENTAHABER = PLA.CODPLANCUENTA)) AS DESCUENTAHABER " &
            " FROM IVA I " &
            " WHERE I.CODIVA = " & codigo_de_busqueda & " AND I.CODEMPRESA = " & cod_empresa & ""
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Me.da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
End Class
