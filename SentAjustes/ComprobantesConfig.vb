' Stores and reads each company's setup rows for account processes, production vouchers and
' card-payment processing in SQL Server tables. Every method uses one connection, command,
' transaction and SQL string held in fields, so an instance serves one call at a time. Each method
' opens the connection through ser at the start and closes it in Finally. The insert methods
' replace a company's whole setup inside one transaction: they delete its rows, then run all new
' rows as one batch of INSERT statements whose parameter names carry the row index. The load
' methods clear and refill two shared DataTables and return those same instances, so each load
' overwrites what an earlier call returned.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Public Class ComprobantesConfig

    Dim ser As BD.ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim sentAuditoria As New SentAuditoria.Auditoria
    Dim cmd As SqlClient.SqlCommand
    Dim sqlc As SqlClient.SqlConnection
    ''' <summary>
    ''' Transaction of the current write call. Each write method begins it under its own name and
    ''' passes that same name to Rollback.
    ''' </summary>
    Dim myTrans As SqlClient.SqlTransaction
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim sql As String
    ''' <summary>
    ''' Shared result tables. The loads clear only their rows, so columns added by one query stay
    ''' when another query fills the same table. For example, dtCodigo can end up with both a
    ''' CODCONFIG and a CODPROCESO column.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtCargarCiudad As DataTable

#Region "METODOS"
#Region "INSERTAR"

    Dim CodVentasConfig As String

    ''' <summary>
    ''' Creates the helper, the command and a connection that is not yet open. Abrir must leave sqlc
    ''' open, because BeginTransaction is called right after it and needs an open connection.
    ''' </summary>
    Public Sub New()
        ser = New BD.ABD()
        cmd = New SqlCommand()
        sqlc = New SqlConnection()
    End Sub

    ' INSERTAR COMPROBANTES
    Public Function Insertar(ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal dtDetalle As DataTable) As Boolean

        ' Opening the connection and starting the transaction happen before the Try. A failure
        ' here reaches the caller directly, with no message and no rollback.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVentasConfig")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Clears the company's rows before reinserting. An empty dtDetalle therefore
            ' commits an empty setup.
            sql = "DELETE FROM CONFIGURARCTAPROCESO WHERE CODEMPRESA = " & CodEmpresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' cont is never incremented, so every inserted row gets CODCONFIG 1. Rows of a company
            ' are told apart only by LINEANUMERO.
            Dim cont As Long = 1

            If dtDetalle.Rows.Count > 0 Then
                sql = ""
                ' Builds one batch: each row adds an INSERT and three parameters suffixed with the
                ' row index. For example, two rows give @Lin0, @CodCuenta0, @CodComprobante0,
                ' @Lin1, @CodCuenta1 and @CodComprobante1, and both INSERT statements run in a
                ' single ExecuteNonQuery.
                For Fila = 0 To dtDetalle.Rows.Count - 1 Step 1
                    ' CodUsuario, CodEmpresa and cont are Long values written straight into the
                    ' text; only the per-row values travel as parameters.
                    sql = sql + " INSERT INTO CONFIGURARCTAPROCESO(CODCONFIG, CODUSUARIO, CODEMPRESA, LINEANUMERO, " & _
                          "  CODCUENTA, CODCOMPROBANTE,  FECGRA) " & _
                          " VALUES (" & cont & ", " & CodUsuario & ", " & CodEmpresa & ", " & _
                          "@Lin" & Fila & ", " & " " & "@CodCuenta" & Fila & ", " & _
                          "@CodComprobante" & Fila & ", GETDATE() ) " & vbCrLf
                    ' Each row needs Lin, CodCuenta and CodComprobante columns. A missing column
                    ' throws, and the catch rolls back the DELETE as well.
                    cmd.Parameters.AddWithValue("@Lin" & Fila, dtDetalle.Rows(Fila).Item("Lin"))
                    cmd.Parameters.AddWithValue("@CodCuenta" & Fila, dtDetalle.Rows(Fila).Item("CodCuenta"))
                    cmd.Parameters.AddWithValue("@CodComprobante" & Fila, dtDetalle.Rows(Fila).Item("CodComprobante"))
                Next
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If

            ' One commit covers both the DELETE and the batch, so the company is never left with
            ' its old rows removed but the new ones absent.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If the rollback itself raises a SqlException while the transaction still has a
            ' connection, the call returns False without showing the message. Otherwise the
            ' original error is shown and False is returned.
            Try
                myTrans.Rollback("InsertarVentasConfig")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Runs on success and failure alike, so this call's parameter names never remain on
            ' the shared command.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    'FUINCION PARA INSERTAR LA CONFIGURACION DE COMPROBANTE DE PRODUCCION
    Public Function InsertarProd(ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal dtDetalle As DataTable) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarVentasConfigProd")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Replaces the whole production setup of the company. An empty dtDetalle leaves the
            ' company without rows.
            sql = "DELETE FROM CONFIGURARCOMPPRODUCCION WHERE CODEMPRESA = " & CodEmpresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' As in Insertar, cont stays 1, so every production row gets CODCONFIG 1.
            Dim cont As Long = 1

            If dtDetalle.Rows.Count > 0 Then
                sql = ""
                For Fila = 0 To dtDetalle.Rows.Count - 1
                    ' Each row adds one INSERT and five parameters suffixed with its index. Row 0,
                    ' for example, uses @Lin0, @CodComprobanteOrden0, @CodComprobanteIngreso0,
                    ' @CodSucursalOrden0 and @CodSucursalIngreso0.
                    sql = sql + " INSERT INTO CONFIGURARCOMPPRODUCCION(CODCONFIG, CODUSUARIO, CODEMPRESA, LINEANUMERO, " & _
                          "  CODCOMPROBANTEORDEN,  CODCOMPROBANTEINGRESO, " & _
                          "FECGRA, CODSUCURSALORDEN, CODSUCURSALINGRESO) " & _
                          " VALUES (" & cont & ", " & CodUsuario & ", " & CodEmpresa & ", " & _
                          "@Lin" & Fila & ", " & " " & "@CodComprobanteOrden" & Fila & ", " & _
                          "@CodComprobanteIngreso" & Fila & ", GETDATE()" & ", " & " " & "@CodSucursalOrden" & Fila & ", " & "@CodSucursalIngreso" & Fila & ") " & vbCrLf
                    cmd.Parameters.AddWithValue("@Lin" & Fila, dtDetalle.Rows(Fila).Item("Lin"))
                    ' The source columns pair up crosswise. CodComprobante1 feeds the order
                    ' voucher and CodComprobante the entry voucher, while CodSucursal feeds the
                    ' order branch and CodSucursal1 the entry branch.
                    cmd.Parameters.AddWithValue("@CodComprobanteOrden" & Fila, dtDetalle.Rows(Fila).Item("CodComprobante1"))
                    cmd.Parameters.AddWithValue("@CodComprobanteIngreso" & Fila, dtDetalle.Rows(Fila).Item("CodComprobante"))
                    cmd.Parameters.AddWithValue("@CodSucursalOrden" & Fila, dtDetalle.Rows(Fila).Item("CodSucursal"))
                    cmd.Parameters.AddWithValue("@CodSucursalIngreso" & Fila, dtDetalle.Rows(Fila).Item("CodSucursal1"))
                Next
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' The commit covers the DELETE and the batch together. A failure at any point restores
            ' the company's previous production rows.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarVentasConfigProd")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

#End Region

#Region "MODIFICAR"
    
    ''' <summary>
    ''' Updates one setup row, found by CODCONFIG and CODEMPRESA. It writes the numbered CUENTA1 to
    ''' CUENTA10 and COMPROBANTE1 to COMPROBANTE10 columns and refreshes FECGRA. It returns True
    ''' after the commit and False after a failure.
    ''' </summary>
    Public Function Modificar(ByVal Codigo_de_VentasConfig As Long, ByVal comprobante1 As String, ByVal comprobante2 As String, ByVal comprobante3 As String, _
                   ByVal comprobante4 As String, ByVal comprobante5 As String, ByVal comprobante6 As String, _
                   ByVal comprobante7 As String, ByVal comprobante8 As String, ByVal comprobante9 As String, _
                   ByVal comprobante10 As String, ByVal cuenta1 As String, ByVal cuenta2 As String, ByVal cuenta3 As String, ByVal cuenta4 As String, ByVal cuenta5 As String, _
                   ByVal cuenta6 As String, ByVal cuenta7 As String, ByVal cuenta8 As String, _
                   ByVal cuenta9 As String, ByVal cuenta10 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long) As Boolean
        ' The connection and transaction start outside the Try, so errors here reach the caller
        ' without a message.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarVentasConfig")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' A code of "0" means no selection. It becomes the marker "NULL", and the parameters below
        ' send that marker as DBNull. A caller passing the text "NULL" gets the same result:
        ' cuenta3 = "0" or "NULL" stores NULL in CUENTA3, while "15" is sent as the string "15".
        If cuenta1 = "0" Then
            cuenta1 = "NULL"
        End If
        If cuenta2 = "0" Then
            cuenta2 = "NULL"
        End If
        If cuenta3 = "0" Then
            cuenta3 = "NULL"
        End If
        If cuenta4 = "0" Then
            cuenta4 = "NULL"
        End If
        If cuenta5 = "0" Then
            cuenta5 = "NULL"
        End If
        If cuenta6 = "0" Then
            cuenta6 = "NULL"
        End If
        If cuenta7 = "0" Then
            cuenta7 = "NULL"
        End If
        If cuenta8 = "0" Then
            cuenta8 = "NULL"
        End If
        If cuenta9 = "0" Then
            cuenta9 = "NULL"
        End If
        If cuenta10 = "0" Then
            cuenta10 = "NULL"
        End If
        'COMPROBANTES
        If comprobante1 = "0" Then
            comprobante1 = "NULL"
        End If
        If comprobante2 = "0" Then
            comprobante2 = "NULL"
        End If
        If comprobante3 = "0" Then
            comprobante3 = "NULL"
        End If
        If comprobante4 = "0" Then
            comprobante4 = "NULL"
        End If
        If comprobante5 = "0" Then
            comprobante5 = "NULL"
        End If
        If comprobante6 = "0" Then
            comprobante6 = "NULL"
        End If
        If comprobante7 = "0" Then
            comprobante7 = "NULL"
        End If
        If comprobante8 = "0" Then
            comprobante8 = "NULL"
        End If
        If comprobante9 = "0" Then
            comprobante9 = "NULL"
        End If
        If comprobante10 = "0" Then
            comprobante10 = "NULL"
        End If
        ' Only the two key values are written into the text; all twenty column values travel as
        ' parameters.
        Try
            sql = ""
            sql = " UPDATE CONFIGURARCTAPROCESO " & _
                  " SET CUENTA1 = @Cuenta1, CUENTA2 = @Cuenta2, CUENTA3 = @Cuenta3, " & _
                  " CUENTA4 = @Cuenta4, " & _
                  " CUENTA5 = @Cuenta5 , CUENTA6 = @Cuenta6, CUENTA7 = @Cuenta7, CUENTA8 = @Cuenta8, " & _
                  " CUENTA9 = @Cuenta9, " & _
                  " CUENTA10 = @Cuenta10 , COMPROBANTE1 = @Comprobante1," & _
                  "COMPROBANTE2 = @Comprobante2," & "COMPROBANTE3 = @Comprobante3, " & _
                  "COMPROBANTE4 = @Comprobante4, COMPROBANTE5 = @Comprobante5, " & _
                  " COMPROBANTE6 = @Comprobante6," & _
                  "COMPROBANTE7 = @Comprobante7," & "COMPROBANTE8 = @Comprobante8, " & _
                  "COMPROBANTE9 = @Comprobante9, COMPROBANTE10 = @Comprobante10, " & _
                  " FECGRA = GETDATE()" & _
                  " WHERE CODCONFIG = " & Codigo_de_VentasConfig & " AND CODEMPRESA = " & CodEmpresa & " "
            ' AddWithValue sends the strings as text parameters, and SQL Server converts them to
            ' each column's type. A value it cannot convert makes the update fail and roll back.
            cmd.Parameters.AddWithValue("@Cuenta1", If(cuenta1 = "NULL", CObj(DBNull.Value), cuenta1))
            cmd.Parameters.AddWithValue("@Cuenta2", If(cuenta2 = "NULL", CObj(DBNull.Value), cuenta2))
            cmd.Parameters.AddWithValue("@Cuenta3", If(cuenta3 = "NULL", CObj(DBNull.Value), cuenta3))
            cmd.Parameters.AddWithValue("@Cuenta4", If(cuenta4 = "NULL", CObj(DBNull.Value), cuenta4))
            cmd.Parameters.AddWithValue("@Cuenta5", If(cuenta5 = "NULL", CObj(DBNull.Value), cuenta5))
            cmd.Parameters.AddWithValue("@Cuenta6", If(cuenta6 = "NULL", CObj(DBNull.Value), cuenta6))
            cmd.Parameters.AddWithValue("@Cuenta7", If(cuenta7 = "NULL", CObj(DBNull.Value), cuenta7))
            cmd.Parameters.AddWithValue("@Cuenta8", If(cuenta8 = "NULL", CObj(DBNull.Value), cuenta8))
            cmd.Parameters.AddWithValue("@Cuenta9", If(cuenta9 = "NULL", CObj(DBNull.Value), cuenta9))
            cmd.Parameters.AddWithValue("@Cuenta10", If(cuenta10 = "NULL", CObj(DBNull.Value), cuenta10))
            cmd.Parameters.AddWithValue("@Comprobante1", If(comprobante1 = "NULL", CObj(DBNull.Value), comprobante1))
            cmd.Parameters.AddWithValue("@Comprobante2", If(comprobante2 = "NULL", CObj(DBNull.Value), comprobante2))
            cmd.Parameters.AddWithValue("@Comprobante3", If(comprobante3 = "NULL", CObj(DBNull.Value), comprobante3))
            cmd.Parameters.AddWithValue("@Comprobante4", If(comprobante4 = "NULL", CObj(DBNull.Value), comprobante4))
            cmd.Parameters.AddWithValue("@Comprobante5", If(comprobante5 = "NULL", CObj(DBNull.Value), comprobante5))
            cmd.Parameters.AddWithValue("@Comprobante6", If(comprobante6 = "NULL", CObj(DBNull.Value), comprobante6))
            cmd.Parameters.AddWithValue("@Comprobante7", If(comprobante7 = "NULL", CObj(DBNull.Value), comprobante7))
            cmd.Parameters.AddWithValue("@Comprobante8", If(comprobante8 = "NULL", CObj(DBNull.Value), comprobante8))
            cmd.Parameters.AddWithValue("@Comprobante9", If(comprobante9 = "NULL", CObj(DBNull.Value), comprobante9))
            cmd.Parameters.AddWithValue("@Comprobante10", If(comprobante10 = "NULL", CObj(DBNull.Value), comprobante10))
            cmd.CommandText = sql
            ' An update that matches no row still commits and returns True, because the row count
            ' from ExecuteNonQuery is not checked.
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return (True)
        Catch ex As Exception
            ' Unlike in the insert methods, the message is shown before the rollback is attempted.
            ' It is therefore shown even when the rollback later fails.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarVentasConfig")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return (False)
                End If
            End Try

            Return (False)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

#End Region

#Region "ELIMINAR"

    ''' <summary>
    ''' Deletes setup rows by CODCONFIG alone, with no company filter. Rows of every company that
    ''' carry that code are removed; since Insertar stores every row with CODCONFIG 1, passing "1"
    ''' reaches all of them.
    ''' </summary>
    Public Function Eliminar(ByVal Codigo_De_VentasConfig As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarVentasConfig")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM CONFIGURARCTAPROCESO WHERE CODCONFIG = @CodConfig "
            ' The code arrives as a String and is passed as a parameter, so SQL Server converts it
            ' when comparing it with CODCONFIG.
            cmd.Parameters.AddWithValue("@CodConfig", Codigo_De_VentasConfig)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return (True)
        Catch ex As Exception
            ' Errors here show no message; the caller only sees False.
            Try
                myTrans.Rollback("EliminarVentasConfig")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return (False)
                End If
            End Try
            Return (False)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

#End Region
#End Region

#Region "CARGAR"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''CARGAR'''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' On any error the exception is shown, and the cleared table comes back empty.
        dtCodigo.Rows.Clear()
        ' Opened outside the Try, so a failure to open reaches the caller instead of being shown.
        ser.Abrir(sqlc)
        sql = ""
        ' The company code is a Long written into the text. Rows come back in LINEANUMERO order,
        ' one per line of the company's setup.
        sql = "SELECT CODCONFIG FROM CONFIGURARCTAPROCESO " & _
              " WHERE CODEMPRESA = " & codigo & _
              " ORDER BY LINEANUMERO"
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fill appends rows to dtCodigo. The Rows.Clear above keeps earlier results out.
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCodigo)
    End Function

    ''' <summary>
    ''' Works like DsRecorrerCodigo, but on the production table, and errors are swallowed without a
    ''' message. A failed query therefore hands back the cleared table.
    ''' </summary>
    Public Function DsRecorrerCodigoProd(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' ISNULL turns a NULL CODCONFIG into 0, so callers always read a number.
        sql = "SELECT ISNULL(CODCONFIG,0) AS CODCONFIG FROM CONFIGURARCOMPPRODUCCION " & _
              " WHERE CODEMPRESA = " & codigo & _
              " ORDER BY LINEANUMERO"
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCodigo)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigoVentasConfig As Long, ByVal codEmpresa As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The inner joins leave out any row whose account or voucher code has no match in
        ' PLANCUENTAS or TIPOCOMPROBANTE, including rows where that code is NULL. Style 103
        ' formats FECGRA as day/month/year with slashes.
        sql = " SELECT CP.CODCONFIG, CP.LINEANUMERO, " & _
              " /* CUENTA CONTABLE */ " & _
              " ISNULL(CP.CODCUENTA,0) AS CODCUENTA, " & _
              " ISNULL(PL1.NUMPLANCUENTA,0) AS NUMCUENTA , " & _
              " ISNULL(PL1.DESPLANCUENTA,'') AS DESCUENTA, " & _
              " /* COMPROBANTE */ " & _
              " ISNULL(CP.CODCOMPROBANTE,0) AS CODCOMPROBANTE, " & _
              " ISNULL(LTRIM(RTRIM(TC1.NUMTIPOCOMPRO)),'') AS NUMCOMPROBANTE, " & _
              " ISNULL(LTRIM(RTRIM(TC1.DESCOMPROBANTE)),'') AS DESCOMPROBANTE, " & _
              " CONVERT(VARCHAR(10), CP.FECGRA , 103) FECHAGRABACION " & _
              " FROM CONFIGURARCTAPROCESO CP " & _
              " INNER JOIN PLANCUENTAS PL1 ON PL1.CODPLANCUENTA = CP.CODCUENTA " & _
              " INNER JOIN TIPOCOMPROBANTE TC1 ON TC1.CODCOMPROBANTE = CP.CODCOMPROBANTE " & _
              " WHERE CP.CODCONFIG = " & codigoVentasConfig & " " & _
              " AND CP.CODEMPRESA = " & codEmpresa & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fills the shared dtDescripcion. The detail loads below fill the same table, so its
            ' columns add up across different queries.
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtDescripcion)
    End Function

    Public Function DsRecorrerDescripcionProd(ByVal codigoVentasConfig As Long, ByVal codEmpresa As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Both vouchers are inner joined, so a row whose order or entry voucher has no
        ' TIPOCOMPROBANTE match is left out. Branches are left joined: a missing branch keeps the
        ' row, with an empty number and description.
        sql = " SELECT CP.CODCONFIG, CP.LINEANUMERO, " & _
              " /* COMPROBANTE */ " & _
              " ISNULL(CP.CODCOMPROBANTEORDEN,0) AS CODCOMPROBANTEORDEN, " & _
              " ISNULL(LTRIM(RTRIM(TC1.NUMTIPOCOMPRO)),'') AS NUMCOMPROBANTEORDEN, " & _
              " ISNULL(LTRIM(RTRIM(TC1.DESCOMPROBANTE)),'') AS DESCOMPROBANTEORDEN, " & _
              " ISNULL(CP.CODCOMPROBANTEINGRESO,0) AS CODCOMPROBANTEINGRESO, " & _
              " ISNULL(LTRIM(RTRIM(TC2.NUMTIPOCOMPRO)),'') AS NUMCOMPROBANTEINGRESO, " & _
              " ISNULL(LTRIM(RTRIM(TC2.DESCOMPROBANTE)),'') AS DESCOMPROBANTEINGRESO, " & _
              " ISNULL(CP.CODSUCURSALORDEN,0) AS CODSUCURSALORDEN,  " & _
              " ISNULL(LTRIM(RTRIM(S1.NUMSUCURSAL)),'') AS NUMSUCURSALORDEN, " & _
              " ISNULL(LTRIM(RTRIM(S1.DESSUCURSAL)),'') AS DESSUCURSAlORDEN, " & _
              " ISNULL(CP.CODSUCURSALINGRESO,0) AS CODSUCURSALINGRESO, " & _
              " ISNULL(LTRIM(RTRIM(S2.NUMSUCURSAL)),'') AS NUMSUCURSALINGRESO, " & _
              " ISNULL(LTRIM(RTRIM(S2.DESSUCURSAL)),'') AS DESSUCURSALINGRESO, " & _
              " CONVERT(VARCHAR(10), CP.FECGRA , 103) FECHAGRABACION " & _
              " FROM CONFIGURARCOMPPRODUCCION CP " & _
              " INNER JOIN TIPOCOMPROBANTE TC1 ON TC1.CODCOMPROBANTE = CP.CODCOMPROBANTEORDEN " & _
              " INNER JOIN TIPOCOMPROBANTE TC2 ON TC2.CODCOMPROBANTE = CP.CODCOMPROBANTEINGRESO " & _
              " LEFT OUTER JOIN SUCURSAL S1 ON S1.CODSUCURSAL = CP.CODSUCURSALORDEN  " & _
              " LEFT OUTER JOIN SUCURSAL S2 ON S2.CODSUCURSAL = CP.CODSUCURSALINGRESO " & _
              " WHERE CP.CODCONFIG = " & codigoVentasConfig & " " & _
              " AND CP.CODEMPRESA = " & codEmpresa & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Errors show a message, and the table comes back with the rows filled so far, or
            ' empty.
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtDescripcion)
    End Function

#End Region

#Region "PROCESO TARJETAS PARA COBROS"

    ''' <summary>
    ''' Lists the process codes of the company's card setup in line order. Errors are swallowed, and
    ''' the cleared table comes back.
    ''' </summary>
    Public Function DsRecorrerCodigoProcesoTarjetasConfig(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT " & vbCrLf & _
                " ISNULL(CODPROCESO,0) AS CODPROCESO " & vbCrLf & _
                " FROM PROCESOTARJETASCONFIG " & vbCrLf & _
                " WHERE CODEMPRESA = " & codigo & " " & vbCrLf & _
                " ORDER BY LINEANUMERO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fills the same dtCodigo as the other code loads. After one of them has run, the
            ' table holds a CODPROCESO column beside the earlier CODCONFIG column.
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return (dtCodigo)
    End Function

    Public Function DsRecorrerDescripcionProcesoTarjetasConfig(ByVal codigoProcesoTarjetasConfig As Long, ByVal codEmpresa As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Each SQL piece ends with vbCrLf, so a "--" comment inside the text stops at the end of
        ' its own line. Only the commented columns and join are skipped; dropping one of those
        ' vbCrLf would comment out the rest of the statement.
        sql = " SELECT " & vbCrLf & _
                " PTC.CODPROCESO AS CODPROCESO, PTC.LINEANUMERO AS LINEANUMERO, " & vbCrLf & _
                " ISNULL(PTC.CODPROCESADORA,0) AS CODPROCESADORA, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(PT.NUMPROCESADORA)),'') AS NUMPROCESADORA, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(PT.DESPROCESADORA)),'') AS DESPROCESADORA, " & vbCrLf & _
                " ISNULL(PTC.CUENTABANCARIA,'') AS CODCUENTABANCARIA, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(CB.NUMCUENTA)),'') AS NUMCUENTABANCARIA, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(CB.DESCRIPCION)),'') AS DESCUENTABANCARIA, " & vbCrLf & _
                " ISNULL(PTC.CODBANCO, 0) As CODBANCO, " & vbCrLf & _
                " ISNULL(LTrim(RTrim(B.NUMBANCO)),'') AS NUMBANCO, " & vbCrLf & _
                " ISNULL(LTrim(RTrim(B.DESBANCO)),'') AS DESBANCO, " & vbCrLf & _
                " ISNULL(PTC.TIPOTARJETA,0) AS TIPOTARJETA, " & vbCrLf & _
                " --ISNULL(LTRIM(RTRIM(TT.NUMTIPOTARJE)),'') AS NUMTIPOTARJETA, " & vbCrLf & _
                " --ISNULL(LTRIM(RTRIM(TT.DESTARJETA)),'') AS DESTIPOTARJETA, " & vbCrLf & _
                " CASE ISNULL(PTC.TIPOTARJETA,0) WHEN 1 THEN 'DÉBITO' ELSE 'CRÉDITO' END AS TIPOTARJETADES, " & vbCrLf & _
                " ISNULL(PTC.CODTIPOCREDITO, 0) AS CODTIPOCREDITO, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(TC.NUMTIPOCREDITO)),'') AS NUMTIPOCREDITO, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(TC.DESTIPOCREDITO)),'') AS DESTIPOCREDITO, " & vbCrLf & _
                " ISNULL(PTC.NUMCAJA,0) AS NUMCAJA, " & vbCrLf & _
                " ISNULL(CA.NUMEROCAJA,0) AS NUMEROCAJA, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(CO.DESCOBRADOR)),'') AS DESCOBRADOR, " & vbCrLf & _
                " CONVERT(VARCHAR(10), PTC.FECGRA , 103) FECHAGRABACION, " & vbCrLf & _
                " ISNULL(PTC.CODTIPOEGRESO, 0) AS CODTIPOEGRESO, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(TE.NUMTIPOEGRESO)),'') AS NUMTIPOEGRESO, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(TE.DESTIPOEGRESO)),'') AS DESTIPOEGRESO, " & vbCrLf & _
                " ISNULL(PTC.CODPOS, 0) AS CODPOS, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(POS.NUMPOS)),'') AS NUMPOS, " & vbCrLf & _
                " ISNULL(LTRIM(RTRIM(POS.DESPOS)),'') AS DESPOS, " & vbCrLf & _
                " ISNULL(PTC.PORCENTAJECOMISION, 0) AS PORCENTAJECOMISION, " & vbCrLf & _
                " ISNULL(PTC.CODIVA, 0) AS PORIVA, ISNULL(RTRIM(IVA.NUMIVA),'') AS NUMIVA, ISNULL(RTRIM(IVA.DESIVA),'') AS DESIVA, " & vbCrLf & _
                " ISNULL(PTC.CODTIPORETEN, 0) AS PORRENTA, ISNULL(RTRIM(TR.NUMTIPORETEN),'') AS NUMTIPORETEN, " & vbCrLf & _
                " ISNULL(RTRIM(TR.DESTIPORETEN),'') AS DESTIPORETEN, " & vbCrLf & _
                " ISNULL(PTC.PORCENTAJECOMISIONDEB, 0) AS PORCENTAJECOMISIONDEB, " & vbCrLf & _
                " ISNULL(PTC.CODIVADEB, 0) AS PORIVADEB, ISNULL(RTRIM(IVA2.NUMIVA),'') AS NUMIVADEB, ISNULL(RTRIM(IVA2.DESIVA),'') AS DESIVADEB, " & vbCrLf & _
                " ISNULL(PTC.CODTIPORETENDEB, 0) AS PORRENTADEB, ISNULL(RTRIM(TR2.NUMTIPORETEN),'') AS NUMTIPORETENDEB, " & vbCrLf & _
                " ISNULL(RTRIM(TR2.DESTIPORETEN),'') AS DESTIPORETENDEB " & vbCrLf & _
                " FROM PROCESOTARJETASCONFIG PTC " & vbCrLf & _
                " INNER JOIN PROCESADORATARJETA PT ON PT.CODPROCESADORA = PTC.CODPROCESADORA " & vbCrLf & _
                " INNER JOIN CUENTABANCARIA CB ON CB.NUMCUENTA = PTC.CUENTABANCARIA " & vbCrLf & _
                " INNER JOIN BANCO B ON B.CODBANCO = CB.CODBANCO " & vbCrLf & _
                " --LEFT OUTER JOIN TIPOTARJETA TT ON TT.TIPO = PTC.TIPOTARJETA " & vbCrLf & _
                " INNER JOIN TIPOCREDITO TC ON TC.CODTIPOCREDITO = PTC.CODTIPOCREDITO " & vbCrLf & _
                " INNER JOIN TIPOEGRESO TE ON TE.CODTIPOEGRESO = PTC.CODTIPOEGRESO " & vbCrLf & _
                " INNER JOIN CAJA CA ON CA.NUMCAJA = PTC.NUMCAJA " & vbCrLf & _
                " INNER JOIN COBRADOR CO ON CO.CODCOBRADOR = CA.CODCOBRADOR " & vbCrLf & _
                " INNER JOIN POS POS ON POS.CODPOS = PTC.CODPOS " & vbCrLf & _
                " LEFT OUTER JOIN IVA IVA ON IVA.CODIVA = PTC.CODIVA " & vbCrLf & _
                " LEFT OUTER JOIN TIPORETENCION TR ON TR.CODTIPORETEN = PTC.CODTIPORETEN " & vbCrLf & _
                " LEFT OUTER JOIN IVA IVA2 ON IVA2.CODIVA = PTC.CODIVADEB " & vbCrLf & _
                " LEFT OUTER JOIN TIPORETENCION TR2 ON TR2.CODTIPORETEN = PTC.CODTIPORETENDEB " & vbCrLf & _
                " WHERE PTC.CODPROCESO = " & codigoProcesoTarjetasConfig & " " & vbCrLf & _
                " AND PTC.CODEMPRESA = " & codEmpresa & " "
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
        Return (dtDescripcion)
    End Function

    Public Function InsertarProcesoTarjetas(ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal dtDetalle As DataTable, ByVal tipoTarjeta As Long) As Boolean

        ' The connection and transaction start before the Try, so failures here skip the rollback
        ' and the message.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProcesoTarjetasConfig")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Deletes every row of the company. The rows of dtDetalle then
            ' become the company's whole card setup. With an empty dtDetalle the commit still runs and
            ' leaves the company without rows.
            sql = " DELETE FROM PROCESOTARJETASCONFIG WHERE CODEMPRESA = " & CodEmpresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim lineaNumero As Long
            Dim numNumCuenta, numPos, desPos, porcentajeComision As String
            Dim numIva, desIva, numTipoReten, desTipoReten, porcentajeComisionDeb As String
            Dim numIvaDeb, desIvaDeb, numTipoRetenDeb, desTipoRetenDeb As String
            Dim parametros As New List(Of SqlParameter)

            ' cont stays 1, so every card-setup row gets CODPROCESO 1, and the audit text reports
            ' that same code on each row.
            Dim cont As Long = 1

            If dtDetalle.Rows.Count > 0 Then
                sql = ""
                For Fila = 0 To dtDetalle.Rows.Count - 1

                    ' The tipoTarjeta argument is overwritten here by each row's TipoTarjeta
                    ' before any use. The value is then written into the SQL text rather than sent
                    ' as a parameter.
                    tipoTarjeta = dtDetalle.Rows(Fila).Item("TipoTarjeta")
                    ' These values are assigned to Long and String variables, so a DBNull in any
                    ' of these columns throws. That fails the whole call and rolls back the
                    ' DELETE.
                    lineaNumero = dtDetalle.Rows(Fila).Item("Lin")
                    numNumCuenta = dtDetalle.Rows(Fila).Item("NumNumCuenta")
                    numPos = dtDetalle.Rows(Fila).Item("NumPos")
                    desPos = dtDetalle.Rows(Fila).Item("DesPos")
                    porcentajeComision = dtDetalle.Rows(Fila).Item("PorcentajeComision")
                    ' Turns comma-decimal text into dot-decimal. For example, "1.234,5" becomes
                    ' "1234,5" and then "1234.5". Dot-decimal input loses its point: "2.5" becomes
                    ' "25".
                    porcentajeComision = porcentajeComision.Replace(".", "")
                    porcentajeComision = porcentajeComision.Replace(",", ".")
                    numIva = dtDetalle.Rows(Fila).Item("NumIva")
                    desIva = dtDetalle.Rows(Fila).Item("DesIva")
                    numTipoReten = dtDetalle.Rows(Fila).Item("NumTipoReten")
                    desTipoReten = dtDetalle.Rows(Fila).Item("DesTipoReten")
                    porcentajeComisionDeb = dtDetalle.Rows(Fila).Item("PorcentajeComisionDeb")
                    porcentajeComisionDeb = porcentajeComisionDeb.Replace(".", "")
                    porcentajeComisionDeb = porcentajeComisionDeb.Replace(",", ".")
                    numIvaDeb = dtDetalle.Rows(Fila).Item("NumIvaDeb")
                    desIvaDeb = dtDetalle.Rows(Fila).Item("DesIvaDeb")
                    numTipoRetenDeb = dtDetalle.Rows(Fila).Item("NumTipoRetenDeb")
                    desTipoRetenDeb = dtDetalle.Rows(Fila).Item("DesTipoRetenDeb")

                    ' Each row adds one INSERT. Only CodUsuario, CodEmpresa, cont and tipoTarjeta
                    ' are written into the text; the other values are index-suffixed parameters
                    ' such as @CodPos0.
                    sql = sql + " INSERT INTO PROCESOTARJETASCONFIG(CODPROCESO, CODUSUARIO, " & vbCrLf & _
                          "                                   CODEMPRESA, LINEANUMERO, " & vbCrLf & _
                          "                                   CODPROCESADORA, CUENTABANCARIA, " & vbCrLf & _
                          "                                   TIPOTARJETA, CODTIPOCREDITO, " & vbCrLf & _
                          "                                   NUMCAJA, FECGRA, " & vbCrLf & _
                          "                                   CODBANCO, CODTIPOEGRESO, " & vbCrLf & _
                          "                                   CODPOS, PORCENTAJECOMISION, " & vbCrLf & _
                          "                                   CODIVA, CODTIPORETEN, " & vbCrLf & _
                          "                                   PORCENTAJECOMISIONDEB, CODIVADEB, " & vbCrLf & _
                          "                                   CODTIPORETENDEB) " & vbCrLf & _
                          " VALUES (" & cont & ", " & CodUsuario & ", " & vbCrLf & _
                          "         " & CodEmpresa & ", @Lin" & Fila & ", " & vbCrLf & _
                          "         @CodProcesadora" & Fila & ", @NumNumCuenta" & Fila & ",  " & vbCrLf & _
                          "         " & tipoTarjeta & ", @CodTipoCredito" & Fila & ",  " & vbCrLf & _
                          "         @NumCaja" & Fila & ", GETDATE(), " & vbCrLf & _
                          "         @CodBanco" & Fila & ", @CodTipoEgreso" & Fila & ", " & vbCrLf & _
                          "         @CodPos" & Fila & ", @PorcentajeComision" & Fila & ", " & vbCrLf & _
                          "         @CodIva" & Fila & ", @CodTipoReten" & Fila & ", " & vbCrLf & _
                          "         @PorcentajeComisionDeb" & Fila & ", @CodIvaDeb" & Fila & ", " & vbCrLf & _
                          "         @CodTipoRetenDeb" & Fila & " ) " & vbCrLf

                    ' Parameters collect in a list and reach cmd only after the loop, because cmd
                    ' is handed to the audit call on every row.
                    parametros.Add(New SqlParameter("@Lin" & Fila, dtDetalle.Rows(Fila).Item("Lin")))
                    parametros.Add(New SqlParameter("@CodProcesadora" & Fila, dtDetalle.Rows(Fila).Item("CodProcesadora")))
                    parametros.Add(New SqlParameter("@NumNumCuenta" & Fila, dtDetalle.Rows(Fila).Item("NumNumCuenta")))
                    parametros.Add(New SqlParameter("@CodTipoCredito" & Fila, dtDetalle.Rows(Fila).Item("CodTipoCredito")))
                    parametros.Add(New SqlParameter("@NumCaja" & Fila, dtDetalle.Rows(Fila).Item("NumCaja")))
                    parametros.Add(New SqlParameter("@CodBanco" & Fila, dtDetalle.Rows(Fila).Item("CodBanco")))
                    parametros.Add(New SqlParameter("@CodTipoEgreso" & Fila, dtDetalle.Rows(Fila).Item("CodTipoEgreso")))
                    parametros.Add(New SqlParameter("@CodPos" & Fila, dtDetalle.Rows(Fila).Item("CodPos")))
                    ' The normalized percentage is sent as a string, and SQL Server converts it to
                    ' the column's type when the batch runs.
                    parametros.Add(New SqlParameter("@PorcentajeComision" & Fila, CObj(porcentajeComision)))
                    parametros.Add(New SqlParameter("@CodIva" & Fila, dtDetalle.Rows(Fila).Item("CodIva")))
                    parametros.Add(New SqlParameter("@CodTipoReten" & Fila, dtDetalle.Rows(Fila).Item("CodTipoReten")))
                    parametros.Add(New SqlParameter("@PorcentajeComisionDeb" & Fila, CObj(porcentajeComisionDeb)))
                    parametros.Add(New SqlParameter("@CodIvaDeb" & Fila, dtDetalle.Rows(Fila).Item("CodIvaDeb")))
                    parametros.Add(New SqlParameter("@CodTipoRetenDeb" & Fila, dtDetalle.Rows(Fila).Item("CodTipoRetenDeb")))

                    ' Writes one audit record per row through the shared command, before the batch
                    ' INSERT runs. The record describes the row with the number and description
                    ' texts read above.
                    sentAuditoria.InsertarTabla("Configuracion Proceso Tarjetas", "Cod. Proceso: " & cont & ", Linea Numero: " & lineaNumero, "Cuenta Bancaria: " & numNumCuenta & _
                                                                             ", Tipo Tarjeta: " & tipoTarjeta & ", POS: " & numPos & " - " & desPos & _
                                                                             ", %Comision Créd.: " & porcentajeComision & ", IVA Créd.: " & numIva & " - " & desIva & _
                                                                             ", Retencion Créd.: " & numTipoReten & " - " & desTipoReten & _
                                                                             ", %Comision Déb.: " & porcentajeComisionDeb & ", IVA Déb.: " & numIvaDeb & " - " & desIvaDeb & _
                                                                             ", Retencion Déb.: " & numTipoRetenDeb & " - " & desTipoRetenDeb & " ", 1, 0, 0, CodUsuario, CodEmpresa, cmd)
                Next
                ' Clear drops any parameters on cmd at this point. AddRange then attaches fourteen
                ' per row, for example twenty-eight for two rows, all matching the names in the
                ' batch text.
                cmd.Parameters.Clear()
                cmd.Parameters.AddRange(parametros.ToArray())
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' One commit covers the DELETE and the batch. A failure at any point restores the
            ' company's previous card setup.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarProcesoTarjetasConfig")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Runs on success and failure alike, so the batch's parameters do not carry over to
            ' the next call on the shared command.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

#End Region

End Class
