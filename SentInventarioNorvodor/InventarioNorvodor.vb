Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class InventarioNorvodor
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private cantidad As String
    Private costopromedio As String
    Private costo As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtDetalle As New DataTable("detInventario")
    Private dtProducto As New DataTable("PRODUCTO")
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    Public Function DsCargarDetalle(ByVal condicion As String) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = "SELECT P.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf &
              "P.CODIGOBARRA AS CODIGO_DE_BARRA, " & vbCrLf &
              "P.DESPRODUCTO AS DESCRIPCION, " & vbCrLf &
              "P.CODRUBRO AS CODRUBRO, " & vbCrLf &
              "P.CODFAMILIA AS CODFAMILIA, " & vbCrLf &
              "P.CODLINEA AS CODLINEA, " & vbCrLf &
              "1 AS BLOQUEADO " & vbCrLf &
              "FROM PRODUCTOS P " & vbCrLf &
              "INNER JOIN RUBRO R On R.CODRUBRO = P.CODRUBRO " & vbCrLf &
              "INNER Join FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " & vbCrLf &
              "INNER Join LINEA L ON L.CODLINEA = P.CODLINEA " & vbCrLf &
              "WHERE P.CODEMPRESA = 1 " & condicion
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    Public Function DsCargarDetalleCabecera(ByVal condicion As String) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = "SELECT P.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf &
              "P.CODIGOBARRA AS CODIGO_DE_BARRA, " & vbCrLf &
              "P.DESPRODUCTO AS DESCRIPCION, " & vbCrLf &
              "P.CODRUBRO AS CODRUBRO, " & vbCrLf &
              "P.CODFAMILIA AS CODFAMILIA, " & vbCrLf &
              "P.CODLINEA AS CODLINEA, " & vbCrLf &
              "1 AS BLOQUEADO " & vbCrLf &
              "FROM PRODUCTOS P " & vbCrLf &
              "INNER JOIN RUBRO R On R.CODRUBRO = P.CODRUBRO " & vbCrLf &
              "INNER Join FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " & vbCrLf &
              "INNER Join LINEA L ON L.CODLINEA = P.CODLINEA " & vbCrLf &
              "WHERE P.CODEMPRESA = 1 " & condicion
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CODINVENTARIOAPERTURA FROM APERTURACIERREINVENTARIOCAB WHERE CODEMPRESA = " & codigo_empresa & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CAB.CODINVENTARIOAPERTURA AS CODAPERTURA, " & vbCrLf &
                  "CAB.NUMAPERTURA AS NUMAPERTURA, " & vbCrLf &
                  "CONVERT(VARCHAR, CAB.FECHAINICIO, 103) AS FECINICIO, " & vbCrLf &
                  "CAB.CODSUCURSAL AS CODSUCURSAL, " & vbCrLf &
                  "SUC.NUMSUCURSAL AS NUMSUCURSAL, " & vbCrLf &
                  "SUC.DESSUCURSAL AS DESSUCURSAL, " & vbCrLf &
                  "CL.CODCONTROLADOR AS CODCONTROLADOR, " & vbCrLf &
                  "CL.NUMCONTROLADOR AS NUMCONTROLADOR, " & vbCrLf &
                  "CL.DESCONTROLADOR AS DESCONTROLADOR, " & vbCrLf &
                  "CONVERT(VARCHAR, CAB.FECHAFIN, 103) AS FECFIN" & vbCrLf &
                  "FROM APERTURACIERREINVENTARIOCAB CAB " & vbCrLf &
                  "INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = CAB.CODSUCURSAL " & vbCrLf &
                  "INNER JOIN CONTROLADOR CL ON CL.CODCONTROLADOR = CAB.CODCONTROLADOR " & vbCrLf &
                  "WHERE CAB.CODINVENTARIOAPERTURA = " & codigo_de_busqueda
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    Public Function DsRecorrerDetalle(ByVal codigoInventario As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = "SELECT D.CODINVENTARIOAPERTURA, " & vbCrLf &
              "isnull(D.CODPRODUCTODESDE, 0) As CODPRODUCTODESDE, " & vbCrLf &
              "rtrim(ltrim(isnull(PD.DESPRODUCTO, ''))) AS DESPRODUCTODESDE, " & vbCrLf &
              "rtrim(ltrim(isnull(PD.CODIGOBARRA, ''))) AS CODIGOBARRADESDE, " & vbCrLf &
              "isnull(D.CODPRODUCTOHASTA, 0) As CODPRODUCTOHASTA, " & vbCrLf &
              "rtrim(ltrim(isnull(PH.DESPRODUCTO, ''))) AS DESPRODUCTOHASTA, " & vbCrLf &
              "rtrim(ltrim(isnull(PH.CODIGOBARRA, ''))) AS CODIGOBARRAHASTA, " & vbCrLf &
              "isnull(D.CODFAMILIADESDE, 0) As CODFAMILIADESDE, " & vbCrLf &
              "rtrim(ltrim(isnull(FD.DESFAMILIA, ''))) AS DESFAMILIADESDE, " & vbCrLf &
              "rtrim(ltrim(isnull(FD.NUMFAMILIA, ''))) AS NUMFAMILIADESDE, " & vbCrLf &
              "isnull(D.CODFAMILIAHASTA, 0) As CODFAMILIAHASTA, " & vbCrLf &
              "rtrim(ltrim(isnull(FH.DESFAMILIA, ''))) AS DESFAMILIAHASTA, " & vbCrLf &
              "rtrim(ltrim(isnull(FH.NUMFAMILIA, ''))) AS NUMFAMILIAHASTA, " & vbCrLf &
              "isnull(D.CODLINEADESDE, 0) As CODLINEADESDE, " & vbCrLf &
              "rtrim(ltrim(isnull(LD.DESLINEA, ''))) AS DESLINEADESDE, " & vbCrLf &
              "rtrim(ltrim(isnull(LD.NUMLINEA, ''))) AS NUMLINEADESDE, " & vbCrLf &
              "isnull(D.CODLINEAHASTA, 0) As CODLINEAHASTA, " & vbCrLf &
              "rtrim(ltrim(isnull(LH.DESLINEA, ''))) AS DESLINEAHASTA, " & vbCrLf &
              "rtrim(ltrim(isnull(LH.NUMLINEA, ''))) AS NUMLINEAHASTA, " & vbCrLf &
              "isnull(D.CODRUBRODESDE, 0) As CODRUBRODESDE, " & vbCrLf &
              "rtrim(ltrim(isnull(RD.DESRUBRO, ''))) AS DESRUBRODESDE, " & vbCrLf &
              "rtrim(ltrim(isnull(RD.NUMRUBRO, ''))) AS NUMRUBRODESDE, " & vbCrLf &
              "isnull(D.CODRUBROHASTA, 0) As CODRUBROHASTA, " & vbCrLf &
              "rtrim(ltrim(isnull(RH.DESRUBRO, ''))) AS DESRUBROHASTA, " & vbCrLf &
              "rtrim(ltrim(isnull(RH.NUMRUBRO, ''))) AS NUMRUBROHASTA, " & vbCrLf &
              "D.BLOQUEADO " & vbCrLf &
              "FROM " & vbCrLf &
              "APERTURACIERREINVENTARIODET D " & vbCrLf &
              "Left Join PRODUCTOS PD ON D.CODPRODUCTODESDE = PD.CODPRODUCTO " & vbCrLf &
              "Left Join PRODUCTOS PH ON D.CODPRODUCTOHASTA = PH.CODPRODUCTO " & vbCrLf &
              "Left Join FAMILIA FD ON D.CODFAMILIADESDE = FD.CODFAMILIA " & vbCrLf &
              "Left Join FAMILIA FH ON D.CODFAMILIAHASTA = FH.CODFAMILIA " & vbCrLf &
              "Left Join LINEA LD ON D.CODLINEADESDE = LD.CODLINEA " & vbCrLf &
              "Left Join LINEA LH ON D.CODLINEAHASTA = LH.CODLINEA " & vbCrLf &
              "Left Join RUBRO RD ON D.CODRUBRODESDE = RD.CODRUBRO " & vbCrLf &
              "Left Join RUBRO RH ON D.CODRUBROHASTA = RH.CODRUBRO " & vbCrLf &
              "WHERE D.CODINVENTARIOAPERTURA = " & codigoInventario
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    Public Function eliminar(ByVal codInventario As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal codigoEmpresa As Long, ByVal codigoUsuario As Long, ByVal fechaInventario As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarAperturaInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM APERTURACIERREINVENTARIODET WHERE CODINVENTARIOAPERTURA = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "DELETE FROM APERTURACIERREINVENTARIOCAB WHERE CODINVENTARIOAPERTURA = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL",
                                                                             "SUCURSAL",
                                                                             "CODSUCURSAL",
                                                                             codigoSucursal,
                                                                             codigoEmpresa,
                                                                             True),
                                                       "",
                                                       "",
                                                       "",
                                                       "",
                                                       "",
                                                       fechaInventario,
                                                       Now.ToShortDateString,
                                                       "ELIMINAR INVENTARIO ",
                                                       "0",
                                                       detalles.Rows.Count,
                                                       0,
                                                       0,
                                                       1,
                                                       codigoUsuario,
                                                       codigoEmpresa,
                                                       cmd)

            myTrans.Commit()
            eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarAperturaInventario")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    eliminar = False
                End If
            End Try
            eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Insertar(ByVal codsucursaltext As String, ByVal fechaapertura As Date, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal detalles As DataTable, ByVal Ipmaquina As String, ByVal preparador As Long) As Long
        ser.Abrir(sqlc)
        Dim registro As Long
        Dim codigosucursal As Integer = funcion.ExecuteScalar("SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(codsucursaltext, "'", "''") & "'")
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim NumComprobante As String = ""
        Try
            sql = ""
            sql = "DECLARE @EXISTE AS INTEGER, " & vbCrLf &
                  "@CODINVENTARIO AS INTEGER, " & vbCrLf &
                  "@NUMAPERTURA AS VARCHAR(50) " & vbCrLf &
                  "SET @CODINVENTARIO = (SELECT MAX(ISNULL(CODINVENTARIOAPERTURA, 0)) + 1 FROM APERTURACIERREINVENTARIOCAB) " & vbCrLf &
                  "IF @CODINVENTARIO IS NULL " & vbCrLf &
                  "   SET @CODINVENTARIO = 1" & vbCrLf &
                  "BEGIN " & vbCrLf &
                  "SELECT @EXISTE = ISNULL(MAX(CODINVENTARIOAPERTURA),0) FROM APERTURACIERREINVENTARIOCAB WHERE CODINVENTARIOAPERTURA = (@CODINVENTARIO) " & vbCrLf &
                  "IF @EXISTE = 0 " & vbCrLf &
                  "BEGIN " & vbCrLf &
                  "SET @NUMAPERTURA = (SELECT MAX(ISNULL(CONVERT(NUMERIC, NUMAPERTURA, 0),0)) FROM APERTURACIERREINVENTARIOCAB) + 1 " & vbCrLf &
                  "IF @NUMAPERTURA IS NULL " & vbCrLf &
                  "   SET @NUMAPERTURA = '1'" & vbCrLf &
                  "END " & vbCrLf &
                  "END " & vbCrLf &
                  "INSERT INTO APERTURACIERREINVENTARIOCAB (CODINVENTARIOAPERTURA, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA, FECHAINICIO, NUMAPERTURA, CODCONTROLADOR) " & vbCrLf &
                  "VALUES (@CODINVENTARIO, " & codigosucursal & ", " & codigoUsuario & ", " & codigoEmpresa & ", GETDATE(), '" & fechaapertura & "', @NUMAPERTURA, " & preparador & ") " & vbCrLf &
                  "SELECT @CODINVENTARIO AS CODIGO"
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                registro = CLng(dr("CODIGO"))
                dr.Close()
            End If
            dr.Close()

            Dim pd As String
            Dim ph As String
            Dim rd As String
            Dim rh As String
            Dim fd As String
            Dim fh As String
            Dim ld As String
            Dim lh As String
            sql = ""
            For i As Long = 0 To detalles.Rows.Count - 1
                pd = detalles.Rows(i)("CODPRODUCTODESDE")
                If pd = "0" Then
                    pd = "null"
                End If
                ph = detalles.Rows(i)("CODPRODUCTOHASTA")
                If ph = "0" Then
                    ph = "null"
                End If
                rd = detalles.Rows(i)("CODRUBRODESDE")
                If rd = "0" Then
                    rd = "null"
                End If
                rh = detalles.Rows(i)("CODRUBROHASTA")
                If rh = "0" Then
                    rh = "null"
                End If
                fd = detalles.Rows(i)("CODFAMILIADESDE")
                If fd = "0" Then
                    fd = "null"
                End If
                fh = detalles.Rows(i)("CODFAMILIAHASTA")
                If fh = "0" Then
                    fh = "null"
                End If
                ld = detalles.Rows(i)("CODLINEADESDE")
                If ld = "0" Then
                    ld = "null"
                End If
                lh = detalles.Rows(i)("CODLINEAHASTA")
                If lh = "0" Then
                    lh = "null"
                End If

                sql = sql & "INSERT INTO APERTURACIERREINVENTARIODET(CODINVENTARIOAPERTURA, CODPRODUCTODESDE, CODPRODUCTOHASTA, " & vbCrLf &
                            "CODRUBRODESDE, CODRUBROHASTA, CODFAMILIADESDE, CODFAMILIAHASTA, " & vbCrLf &
                            "CODLINEADESDE, CODLINEAHASTA, BLOQUEADO) " & vbCrLf &
                            "VALUES (" & registro & " ," & pd & ", " & ph & ", " & vbCrLf &
                            rd & ", " & rh & ", " & fd & ", " & vbCrLf &
                            fh & ", " & ld & ", " & lh & " ," & detalles.Rows(i)("BLOQUEADO") & ")" & vbCrLf &
                            "" & vbCrLf
            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("InventarioNorvodor", funcion.Descripcion_Tabla("DESSUCURSAL",
                                                                             "SUCURSAL",
                                                                             "CODSUCURSAL",
                                                                             codigosucursal,
                                                                             codigoEmpresa,
                                                                             True),
                                                       "AperturaCierreInventario",
                                                       NumComprobante,
                                                       "",
                                                       "",
                                                       "",
                                                       fechaapertura,
                                                       Now.ToShortDateString,
                                                       "AperturaDelCierredeInventario",
                                                       "0",
                                                       detalles.Rows.Count,
                                                       1,
                                                       0,
                                                       0,
                                                       codigoUsuario,
                                                       codigoEmpresa,
                                                       cmd)
            myTrans.Commit()
            Insertar = registro
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarInventario")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Insertar = 0
                End If
            End Try
            Insertar = 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Modificar(ByVal codInventario As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal fechaInventario As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim pd As String
        Dim ph As String
        Dim rd As String
        Dim rh As String
        Dim fd As String
        Dim fh As String
        Dim ld As String
        Dim lh As String
        Try
            cmd.CommandText = "DECLARE @CODINVENTARIO1 AS INT
SET @CODINVENTARIO1 = " & codInventario & "
DELETE FROM APERTURACIERREINVENTARIODET WHERE CODINVENTARIOAPERTURA = @CODINVENTARIO1"
            cmd.ExecuteNonQuery()
            sql = "DECLARE @CODINVENTARIO AS INT,@CODPRODUCTODESDE AS INT,@CODPRODUCTOHASTA AS INT,@CODRUBRODESDE AS INT,
@CODRUBROHASTA AS INT,@CODFAMILIADESDE AS INT,@CODFAMILIAHASTA AS INT,@CODLINEADESDE AS INT,
@CODLINEAHASTA AS INT, @BLOQUEADO AS BIT
"
            For i As Long = 0 To detalles.Rows.Count - 1
                pd = detalles.Rows(i)("CODPRODUCTODESDE")
                If pd = "0" Then
                    pd = "null"
                End If
                ph = detalles.Rows(i)("CODPRODUCTOHASTA")
                If ph = "0" Then
                    ph = "null"
                End If
                rd = detalles.Rows(i)("CODRUBRODESDE")
                If rd = "0" Then
                    rd = "null"
                End If
                rh = detalles.Rows(i)("CODRUBROHASTA")
                If rh = "0" Then
                    rh = "null"
                End If
                fd = detalles.Rows(i)("CODFAMILIADESDE")
                If fd = "0" Then
                    fd = "null"
                End If
                fh = detalles.Rows(i)("CODFAMILIAHASTA")
                If fh = "0" Then
                    fh = "null"
                End If
                ld = detalles.Rows(i)("CODLINEADESDE")
                If ld = "0" Then
                    ld = "null"
                End If
                lh = detalles.Rows(i)("CODLINEAHASTA")
                If lh = "0" Then
                    lh = "null"
                End If

                sql = sql & "SET @CODINVENTARIO = " & codInventario & "
SET @CODPRODUCTODESDE = " & pd & "
SET @CODPRODUCTOHASTA = " & ph & "
SET @CODRUBRODESDE = " & rd & "
SET @CODRUBROHASTA = " & rh & "
SET @CODFAMILIADESDE = " & fd & "
SET @CODFAMILIAHASTA = " & fh & "
SET @CODLINEADESDE = " & ld & "
SET @CODLINEAHASTA = " & lh & "
SET @BLOQUEADO = " & detalles.Rows(i)("BLOQUEADO") & "
INSERT INTO APERTURACIERREINVENTARIODET 
(CODINVENTARIOAPERTURA,
CODPRODUCTODESDE,CODPRODUCTOHASTA ,CODRUBRODESDE,CODRUBROHASTA,
CODFAMILIADESDE ,CODFAMILIAHASTA, 
CODLINEADESDE , CODLINEAHASTA , 
BLOQUEADO) VALUES (@CODINVENTARIO,@CODPRODUCTODESDE,@CODPRODUCTOHASTA,
@CODRUBRODESDE,@CODRUBROHASTA,@CODFAMILIADESDE,@CODFAMILIAHASTA,
@CODLINEADESDE,@CODLINEAHASTA,@BLOQUEADO)
" & vbCrLf &
                "" & vbCrLf
            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("AperturaCierreInventario", funcion.Descripcion_Tabla("DESSUCURSAL",
                                                                             "SUCURSAL",
                                                                             "CODSUCURSAL",
                                                                             codigoSucursal,
                                                                             codigoEmpresa,
                                                                             True),
                                                       "APERTURACIERREINVENTARIO MODIF",
                                                       "",
                                                       "",
                                                       "",
                                                       "",
                                                       fechaInventario,
                                                       Now.ToShortDateString,
                                                       "Modificacion de detalle de cierre de inventario",
                                                       "0",
                                                       detalles.Rows.Count,
                                                       0,
                                                       1,
                                                       0,
                                                       codigoUsuario,
                                                       codigoEmpresa,
                                                       cmd)

            myTrans.Commit()
            Modificar = codInventario
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarInventario")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Modificar = 0
                End If
            End Try
            Modificar = 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function CierreInventario(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim codigoajuste As Integer = 0
            Dim codigoajuste2 As Integer = 0
            Dim listadetalle As New List(Of AjusteDetalle)
            Dim listadetalle2 As New List(Of AjusteDetalle)

            fecha = Replace(fecha, "'", "''")
            Dim conteo As Integer = funcion.ExecuteScalar("SELECT COUNT(*) FROM APERTURACIERREINVENTARIOCAB
WHERE FECHAINICIO <= ' " & fecha & " ' AND FECHAFIN IS NULL")

            'Si no existen Inventarios abiertos entonces solo retornamos 
            If conteo = 0 Then
                myTrans.Rollback()
                Return 0
            End If

            sql = "SELECT * FROM APERTURACIERREINVENTARIOCAB
WHERE FECHAINICIO <= ' " & fecha & " ' AND FECHAFIN IS NULL AND CODSUCURSAL = " & codigoSucursal
            cmd.CommandText = sql
            Dim da As New SqlDataAdapter(cmd)
            Dim dtApertura As New DataTable
            da.Fill(dtApertura)

            'Obtenemos la moneda principal de la empresa
            Dim moneda As Long = funcion.Validar_Tabla("MONEDA1", "CONFIGURACION", "CODEMPRESA", codigoEmpresa, codigoEmpresa, True)
            Dim dm As New DataTable
            dm = funcion.Moneda_Cotizacion(codigoEmpresa, moneda, Now.ToShortDateString).Tables("Table")
            Dim cotizacion1 As String = dm.Rows(0)("Cotizacion1venta")
            cotizacion1 = cotizacion1.Replace(".", "")
            cotizacion1 = cotizacion1.Replace(",", ".")

            Dim cotizacion2 As String = dm.Rows(0)("Cotizacion2venta")
            cotizacion2 = cotizacion2.Replace(".", "")
            cotizacion2 = cotizacion2.Replace(",", ".")

            Dim codAI_positivo As String = funcion.ExecuteScalar("SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'AI+' AND CODEMPRESA = " & codigoEmpresa)
            Dim codAI_negativo As String = funcion.ExecuteScalar("SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'AI-' AND CODEMPRESA = " & codigoEmpresa)

            For i As Integer = 0 To dtApertura.Rows.Count - 1
                Dim sqlDetalles As String =
"DECLARE @CODAPERTURA AS INT

SET @CODAPERTURA = " & dtApertura.Rows(i)("CODINVENTARIOAPERTURA") & ";" & vbCrLf &
vbCrLf &
"WITH TEMP" & vbCrLf &
"AS (" & vbCrLf &
vbTab & "SELECT DISTINCT APDET.CODINVENTARIOAPERTURA AS CODAPERTURA" & vbCrLf &
vbTab & vbTab & ",ID.CODINVENTARIO AS CODINVENTARIO" & vbCrLf &
vbTab & vbTab & ",ID.CODPRODUCTO AS CODPRODUCTO" & vbCrLf &
vbTab & vbTab & ",ID.CANTIDAD AS CANTIDAD" & vbCrLf &
vbTab & "FROM INVENTARIODETALLE ID" & vbCrLf &
vbTab & "INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO" & vbCrLf &
vbTab & "INNER JOIN APERTURACIERREINVENTARIODET APDET ON APDET.CODINVENTARIOAPERTURA = I.CODINVENTARIOAPERTURA" & vbCrLf &
vbTab & "WHERE APDET.CODINVENTARIOAPERTURA = @CODAPERTURA" & vbCrLf &
vbTab & ")" & vbCrLf &
"SELECT MAX(T.CODAPERTURA) AS CODAPERTURA" & vbCrLf &
vbTab & ",MAX(T.CODPRODUCTO) AS CODPRODUCTO" & vbCrLf &
vbTab & ",SUM(T.CANTIDAD) AS CANTIDAD" & vbCrLf &
"FROM TEMP T" & vbCrLf &
"GROUP BY T.CODPRODUCTO" & vbCrLf &
vbCrLf &
"/*UNION ALL" & vbCrLf &
"                                         " & vbCrLf &
"SELECT @CODAPERTURA" & vbCrLf &
vbTab & ",P.CODPRODUCTO" & vbCrLf &
vbTab & ",0" & vbCrLf &
"FROM V_LISTAINVENTARIOPORCONTROLADOR DET" & vbCrLf &
"JOIN PRODUCTOS P ON P.CODPRODUCTO = DET.CODPRODUCTO" & vbCrLf &
"WHERE DET.CODINVENTARIOAPERTURA = @CODAPERTURA" & vbCrLf &
vbTab & "AND NOT EXISTS (" & vbCrLf &
vbTab & vbTab & "SELECT 1" & vbCrLf &
vbTab & vbTab & "FROM TEMP T" & vbCrLf &
vbTab & vbTab & "WHERE T.CODPRODUCTO = P.CODPRODUCTO" & vbCrLf &
vbTab & vbTab & ")*/"

                'Traemos las cantidades contadas por producto de la apertura
                Dim dtdet As New DataTable
                Dim codigoproducto As Integer
                Dim cantidadcierre As Integer
                Dim cantstock As Integer

                cmd.Connection = sqlc
                cmd.CommandText = sqlDetalles

                Dim daDet As New SqlDataAdapter(cmd)
                daDet.Fill(dtdet)

                Dim numAjuste As String = ""
                Dim numAjuste2 As String = ""
                Dim sqlnumAjuste As String =
"DECLARE @EXISTE NUMERIC, 
        @CONDITION NUMERIC, 
        @NUMEROCOMPROBANTE VARCHAR(100), 
        @NUMORDEN INTEGER;

-- Inicializamos las variables
SET @CONDITION = 10;
SET @NUMORDEN = ISNULL((SELECT MAX(NUMAJUSTE) FROM AJUSTE), 0);

-- Bucle para determinar el nuevo número de ajuste
WHILE @CONDITION = 10
BEGIN
    -- Verificar si el número de ajuste actual existe en la tabla
    SET @EXISTE = (SELECT COUNT(*) FROM AJUSTE WHERE NUMAJUSTE = @NUMORDEN);

    IF @EXISTE > 0
    BEGIN
        -- Incrementar el número de orden si ya existe
        SET @NUMORDEN = @NUMORDEN + 1;
    END
    ELSE
    BEGIN
        -- Asignar el número de comprobante y salir del bucle
        SET @NUMEROCOMPROBANTE = @NUMORDEN 
        SET @CONDITION = 20;
    END
END
SELECT @NUMEROCOMPROBANTE"

                For j As Integer = 0 To dtdet.Rows.Count - 1

                    codigoproducto = dtdet.Rows(j)("CODPRODUCTO")
                    Dim stock As String = EscalarEnTransaccion("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigoSucursal & " AND CODPRODUCTO = " & codigoproducto)
                    cantstock = If(stock = "", 0, stock)
                    cantidadcierre = dtdet.Rows(j)("CANTIDAD")

                    'Primero verificamos si existe el producto en la tabla PRODUCTOSUCURSAL, si es asi actualizamos la cantidad
                    'Si no existe, entonces tambien hay que crearlo en la tabla PRODUCTOSUCURSAL con la cantidad de inventario
                    Dim existe As Boolean = EscalarEnTransaccion("SELECT CASE WHEN (SELECT COUNT(*) FROM PRODUCTOSUCURSAL 
WHERE CODPRODUCTO = " & codigoproducto & " AND CODSUCURSAL = " & codigoSucursal & ") > 0 THEN 1 ELSE 0 END")

                    'Obtenemos el costo del producto
                    Dim costo As String = funcion.ExecuteScalar("SELECT ISNULL(COSTOPP,0) FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoproducto)

                    'Obtenemos el Costo último
                    Dim costoultimo As String = funcion.ExecuteScalar("SELECT MAX(COSTOULTIMO) FROM INVENTARIODETALLE WHERE CODPRODUCTO = " & codigoproducto)

                    'Obtenemos el Costo Promedio
                    Dim costoPromedio As String = funcion.ExecuteScalar("SELECT MAX(COSTOPP) FROM INVENTARIODETALLE WHERE CODPRODUCTO = " & codigoproducto)

                    costo = If(costo.Trim = "", "0", costo)
                    costoultimo = If(costoultimo.Trim = "", "0", costoultimo)

                    If existe = True Then

                        'Actualizamos la cantidad en el stock

                        Dim sql As String = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & cantidadcierre &
",COSTOPPALCIERRE = " & costo.Replace(",", ".") & " WHERE CODPRODUCTO = " & codigoproducto & " AND CODSUCURSAL = " & codigoSucursal
                        EjecutarEnTransaccion(sql)
                    Else
                        'Creamos el producto en el stock, actualizamos la cantidad y el stock inicial
                        'con la cantidad se actualizo consultando los productos que se encuentran en 
                        'CONTROLADORDETALLE, le cargo la ultima fecha de invebtarios, y
                        'actualizamos el costo ppal al cierre
                        Dim sql As String =
"DECLARE @CODPRODUCTO AS INT,@CODSUCURSAL AS INT,@CANTIDAD AS INT,@STOCKINICIAL AS INT,
@ULTIMOINVENTARIO AS DATETIME,@UBICACION AS VARCHAR(50),@FECGRA AS DATETIME,
@COSTOPPALCIERRE AS NUMERIC,@CANTIDADLIMITE AS INT
SET @CODPRODUCTO = " & codigoproducto & "
SET @CODSUCURSAL = " & codigoSucursal & "
SET @CANTIDAD = " & cantidadcierre & "
SET @STOCKINICIAL = " & cantstock & "
SET @ULTIMOINVENTARIO = GETDATE()
SET @UBICACION = NULL
SET @FECGRA = GETDATE()
SET @COSTOPPALCIERRE = " & costo.Replace(",", ".") & "
SET @CANTIDADLIMITE = NULL
INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL,
ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) 
VALUES (@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,@STOCKINICIAL,
@ULTIMOINVENTARIO,@UBICACION,@FECGRA,@COSTOPPALCIERRE,@CANTIDADLIMITE)"
                        EjecutarEnTransaccion(sql)
                    End If

                    'Informamos el Cierre de inventario en un nuevo movimiento en INVENTARIODIFERENCIA
                    Dim coddif As Integer = EscalarEnTransaccion("SELECT MAX(CODDIFERENCIA) + 1 FROM INVENTARIODIFERENCIA")
                    Dim sqlins As String =
"INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, 
CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, COSTOULTIMO, ESTADO) 
VALUES(" & coddif & ", " & codigoSucursal & ", " & codigoproducto & ", CAST(CONVERT(DATE, GETDATE()) AS DATETIME) , 
" & cantidadcierre & ", " & cantstock & ", " & costo.Replace(",", ".") & ", " & codigoajuste2 & ", " & codigoUsuario & ", " & codigoEmpresa & ", GETDATE(), " & costoultimo.Replace(",", ".") & ",1) "

                    EjecutarEnTransaccion(sqlins)
                    ' Aqui actualizamos estadoinventariocab en 1 de tal manera que estos inventarios ya no me salgan, porque ya se cerraron

                    Try
                        'Con esta subrutina estamos actualizando para que sean cerradas
                        'todas aquellas aperturas de cierres de inventarios la cual, asu vez
                        'agrupemos en el PIVOTEO
                        'Y sean cerradas, ya que en el pivoteo tambien lista los cierres que pueden
                        'ser abiertos con fecha menor es decir que tienen backlog

                        Dim strsql As String = "SELECT CODINVENTARIO FROM INVENTARIO WHERE CODINVENTARIOAPERTURA = " & dtApertura.Rows(i)("CODINVENTARIOAPERTURA")
                        Dim dtinv As New DataTable
                        Dim cmd2 As New SqlCommand
                        cmd2.Transaction = myTrans
                        cmd2.Connection = sqlc
                        cmd2.CommandText = strsql
                        Dim da2 As New SqlDataAdapter(cmd2)
                        da2.Fill(dtinv)

                        ' Aqui le actualizamos estadoinventariocab en 1 de tal manera que estos inventarios
                        'ya no me salgan, porque ya se cerraron
                        For k As Integer = 0 To dtinv.Rows.Count - 1
                            Dim sqlupdateInv As String = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & dtinv.Rows(k)("CODINVENTARIO")
                            EjecutarEnTransaccion(sqlupdateInv)
                        Next
                    Catch ex As Exception
                        Throw
                    End Try

                    'En caso de que la cantidad contada al Cierre de inventario sea igual a la almacenada en la tabla PRODUCTOSUCURSAL
                    'NO SE CREA NINGUN AJUSTE, SINO EXISTE DIFERENCIA
                    If cantidadcierre = cantstock Then Continue For 'Si no había discrepancia pasa al siguiente producto.


                    If cantstock > cantidadcierre Then
                        listadetalle2.Add(New AjusteDetalle(codigoproducto, cantstock - cantidadcierre, costoPromedio, costoultimo))
                    Else
                        listadetalle.Add(New AjusteDetalle(codigoproducto, cantidadcierre - cantstock, costoPromedio, costoultimo))
                    End If
                Next

                Dim sqlAjuste As String = ""
                Dim sqlDetalle As String = ""

                Dim codigoAjuste_POSITIVO As Integer = 0
                Dim codigoAjuste_NEGATIVO As Integer = 0

                'Ahora Hacemos el Ajuste si se encontraron diferencias
                If listadetalle.Count > 0 Then
                    codigoAjuste_POSITIVO = EscalarEnTransaccion("SELECT MAX(CODAJUSTE) + 1 FROM AJUSTE")
                    numAjuste = EscalarEnTransaccion(sqlnumAjuste)
                    sqlAjuste = "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, " &
                                "TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " &
                            " VALUES (" & codigoAjuste_POSITIVO & "," & moneda & ", " & codigoUsuario & ", " & codigoEmpresa & ", " &
                        codigoSucursal & ", " & codAI_positivo & ",  '" & numAjuste & "', '" & fecha & "', 2, 1, " &
                        cotizacion1 & ", " & cotizacion2 & ", 0, GETDATE())"
                    EjecutarEnTransaccion(sqlAjuste)
                End If
                If listadetalle2.Count > 0 Then
                    codigoAjuste_NEGATIVO = EscalarEnTransaccion("SELECT MAX(CODAJUSTE) + 1 FROM AJUSTE")
                    numAjuste2 = EscalarEnTransaccion(sqlnumAjuste)
                    sqlAjuste = "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, " &
                                "TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " &
                            " VALUES (" & codigoAjuste_NEGATIVO & "," & moneda & ", " & codigoUsuario & ", " & codigoEmpresa & ", " &
                        codigoSucursal & ", " & codAI_negativo & ",  '" & numAjuste2 & "', '" & fecha & "', 2, 0, " &
                        cotizacion1 & ", " & cotizacion2 & ", 0, GETDATE())"
                    EjecutarEnTransaccion(sqlAjuste)
                End If

                Dim CabeceraAjustePos As New Ajuste(codigoSucursal, cotizacion1, cotizacion2, numAjuste, 0, listadetalle)
                Dim CabeceraAjusteNeg As New Ajuste(codigoSucursal, cotizacion1, cotizacion2, numAjuste2, 0, listadetalle2)

                Dim item As Integer = 0
                For Each d As AjusteDetalle In CabeceraAjustePos.Detalle
                    item += 1
                    sqlDetalle = "INSERT INTO AJUSTEDETALLE (CODAJUSTE,CODPRODUCTO,CANTIDADAJUSTE,
COSTOPROMEDIO,COSTOULTIMO,COTIZACION1,COTIZACION2,LINEANUMERO) 
VALUES (" & codigoAjuste_POSITIVO & "," & d.codproducto & "," & d.cantidadajuste & ",
" & d.costopromedio.ToString.Replace(",", ".") & "," & d.costoultimo.ToString.Replace(",", ".") & ",null,null," & item & ")"

                    EjecutarEnTransaccion(sqlDetalle)
                Next

                Dim item2 As Integer = 0
                For Each d2 As AjusteDetalle In CabeceraAjusteNeg.Detalle
                    item2 += 1
                    sqlDetalle = "INSERT INTO AJUSTEDETALLE (CODAJUSTE,CODPRODUCTO,CANTIDADAJUSTE,
COSTOPROMEDIO,COSTOULTIMO,COTIZACION1,COTIZACION2,LINEANUMERO) 
VALUES (" & codigoAjuste_NEGATIVO & "," & d2.codproducto & "," & d2.cantidadajuste & ",
" & d2.costopromedio.ToString.Replace(",", ".") & "," & d2.costoultimo.ToString.Replace(",", ".") & ",null,null," & item2 & ")"

                    EjecutarEnTransaccion(sqlDetalle)
                Next

                Dim sqlUpdate As String = "UPDATE APERTURACIERREINVENTARIOCAB SET FECHAFIN = GETDATE() WHERE CODINVENTARIOAPERTURA = " & dtApertura.Rows(i)("CODINVENTARIOAPERTURA")
                EjecutarEnTransaccion(sqlUpdate)

                'Reseteamos las listas
                listadetalle2.Clear()
                listadetalle.Clear()
            Next
            myTrans.Commit()
            Return 1

        Catch ex As Exception
            Dim dres As DialogResult = MessageBox.Show("Error!!" & vbCrLf &
                                                    "Descripcion del error: " & ex.Message, "Error al Cerrar Aperturas", MessageBoxButtons.OK, MessageBoxIcon.Error)
            myTrans.Rollback()
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Private Function EscalarEnTransaccion(ByVal consulta As String) As Object
        cmd.CommandText = consulta
        Dim valor As Object = cmd.ExecuteScalar()
        Return If(IsDBNull(valor), Nothing, valor)
    End Function
    Private Sub EjecutarEnTransaccion(ByVal consulta As String)
        cmd.CommandText = consulta
        cmd.ExecuteNonQuery()
    End Sub
End Class
