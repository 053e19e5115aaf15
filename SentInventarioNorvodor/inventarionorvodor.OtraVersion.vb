Imports BD.ABD
Imports System.Data.SqlClient
Imports System.Windows.Forms
Public Class InventarioNorvodor
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("detInventario")
    Dim dtProducto As New DataTable("PRODUCTO")

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    'SEARCH
    Public Function DsCargarDetalle(ByVal condicion As String) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = "SELECT P.CODPRODUCTO AS CODPRODUCTO, 
P.CODIGOBARRA AS CODIGO_DE_BARRA, 
P.DESPRODUCTO AS DESCRIPCION, 
P.CODRUBRO AS CODRUBRO, 
P.CODFAMILIA AS CODFAMILIA, 
P.CODLINEA AS CODLINEA, 
1 AS BLOQUEADO 
FROM PRODUCTOS P 
INNER JOIN RUBRO R On R.CODRUBRO = P.CODRUBRO 
INNER Join FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA 
INNER Join LINEA L ON L.CODLINEA = P.CODLINEA 
WHERE P.CODEMPRESA = 1 " & condicion

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function

    Public Function DsCargarDetalleCabecera(ByVal condicion As String) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = "SELECT P.CODPRODUCTO AS CODPRODUCTO, 
P.CODIGOBARRA AS CODIGO_DE_BARRA, 
P.DESPRODUCTO AS DESCRIPCION, 
P.CODRUBRO AS CODRUBRO, 
P.CODFAMILIA AS CODFAMILIA, 
P.CODLINEA AS CODLINEA, 
1 AS BLOQUEADO 
FROM PRODUCTOS P 
INNER JOIN RUBRO R On R.CODRUBRO = P.CODRUBRO 
INNER Join FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA 
INNER Join LINEA L ON L.CODLINEA = P.CODLINEA 
WHERE P.CODEMPRESA = 1 " & condicion

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function

    Public Function DsRecorrerCodigo(codigo_empresa As Long) As DataTable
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

    Public Function DsRecorrerDescripcion(codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CAB.CODINVENTARIOAPERTURA AS CODAPERTURA, 
CAB.NUMAPERTURA AS NUMAPERTURA, 
CONVERT(VARCHAR, CAB.FECHAINICIO, 103) AS FECINICIO, 
CAB.CODSUCURSAL AS CODSUCURSAL, 
SUC.NUMSUCURSAL AS NUMSUCURSAL, 
SUC.DESSUCURSAL AS DESSUCURSAL, 
CL.CODCONTROLADOR AS CODCONTROLADOR, 
CL.NUMCONTROLADOR AS NUMCONTROLADOR, 
CL.DESCONTROLADOR AS DESCONTROLADOR, 
CONVERT(VARCHAR, CAB.FECHAFIN, 103) AS FECFIN
FROM APERTURACIERREINVENTARIOCAB CAB 
INNER JOIN SUCURSAL SUC ON SUC.CODSUCURSAL = CAB.CODSUCURSAL 
INNER JOIN CONTROLADOR CL ON CL.CODCONTROLADOR = CAB.CODCONTROLADOR 
WHERE CAB.CODINVENTARIOAPERTURA = " & codigo_de_busqueda

            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    Public Function DsRecorrerDetalle(codigoInventario As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = "SELECT D.CODINVENTARIOAPERTURA, 
isnull(D.CODPRODUCTODESDE, 0) As CODPRODUCTODESDE, 
rtrim(ltrim(isnull(PD.DESPRODUCTO, ''))) AS DESPRODUCTODESDE, 
rtrim(ltrim(isnull(PD.CODIGOBARRA, ''))) AS CODIGOBARRADESDE, 
isnull(D.CODPRODUCTOHASTA, 0) As CODPRODUCTOHASTA, 
rtrim(ltrim(isnull(PH.DESPRODUCTO, ''))) AS DESPRODUCTOHASTA, 
rtrim(ltrim(isnull(PH.CODIGOBARRA, ''))) AS CODIGOBARRAHASTA, 
isnull(D.CODFAMILIADESDE, 0) As CODFAMILIADESDE, 
rtrim(ltrim(isnull(FD.DESFAMILIA, ''))) AS DESFAMILIADESDE, 
rtrim(ltrim(isnull(FD.NUMFAMILIA, ''))) AS NUMFAMILIADESDE, 
isnull(D.CODFAMILIAHASTA, 0) As CODFAMILIAHASTA, 
rtrim(ltrim(isnull(FH.DESFAMILIA, ''))) AS DESFAMILIAHASTA, 
rtrim(ltrim(isnull(FH.NUMFAMILIA, ''))) AS NUMFAMILIAHASTA, 
isnull(D.CODLINEADESDE, 0) As CODLINEADESDE, 
rtrim(ltrim(isnull(LD.DESLINEA, ''))) AS DESLINEADESDE, 
rtrim(ltrim(isnull(LD.NUMLINEA, ''))) AS NUMLINEADESDE, 
isnull(D.CODLINEAHASTA, 0) As CODLINEAHASTA, 
rtrim(ltrim(isnull(LH.DESLINEA, ''))) AS DESLINEAHASTA, 
rtrim(ltrim(isnull(LH.NUMLINEA, ''))) AS NUMLINEAHASTA, 
isnull(D.CODRUBRODESDE, 0) As CODRUBRODESDE, 
rtrim(ltrim(isnull(RD.DESRUBRO, ''))) AS DESRUBRODESDE, 
rtrim(ltrim(isnull(RD.NUMRUBRO, ''))) AS NUMRUBRODESDE, 
isnull(D.CODRUBROHASTA, 0) As CODRUBROHASTA, 
rtrim(ltrim(isnull(RH.DESRUBRO, ''))) AS DESRUBROHASTA, 
rtrim(ltrim(isnull(RH.NUMRUBRO, ''))) AS NUMRUBROHASTA, 
D.BLOQUEADO 
FROM 
APERTURACIERREINVENTARIODET D 
Left Join PRODUCTOS PD ON D.CODPRODUCTODESDE = PD.CODPRODUCTO 
Left Join PRODUCTOS PH ON D.CODPRODUCTOHASTA = PH.CODPRODUCTO 
Left Join FAMILIA FD ON D.CODFAMILIADESDE = FD.CODFAMILIA 
Left Join FAMILIA FH ON D.CODFAMILIAHASTA = FH.CODFAMILIA 
Left Join LINEA LD ON D.CODLINEADESDE = LD.CODLINEA 
Left Join LINEA LH ON D.CODLINEAHASTA = LH.CODLINEA 
Left Join RUBRO RD ON D.CODRUBRODESDE = RD.CODRUBRO 
Left Join RUBRO RH ON D.CODRUBROHASTA = RH.CODRUBRO 
WHERE D.CODINVENTARIOAPERTURA = " & codigoInventario

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function

    'DELETE
    Public Function eliminar(codInventario As Long, codigoSucursal As Long, detalles As DataTable, codigoEmpresa As Long, codigoUsuario As Long, fechaInventario As String) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarAperturaInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            'APERTURACION DETALLE
            sql = "DELETE FROM APERTURACIERREINVENTARIODET WHERE CODINVENTARIOAPERTURA = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'APERTURACION CABECERA
            sql = "DELETE FROM APERTURACIERREINVENTARIOCAB WHERE CODINVENTARIOAPERTURA = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa, True), "", "", "", "", "",
                           fechaInventario, Now.ToShortDateString(), "ELIMINAR INVENTARIO ", "0", detalles.Rows.Count, 0, 0, 1, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarAperturaInventario")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    'INSERT
    Public Function Insertar(codsucursaltext As String, fechaapertura As Date, codigoUsuario As Long, codigoEmpresa As Long, detalles As DataTable, Ipmaquina As String, preparador As Long) As Long
        ser.Abrir(sqlc)
        Dim codinventarioApertura As Long
        Dim desde_prod As String
        Dim hasta_prod As String
        Dim desde_rubro As String
        Dim hasta_rubro As String
        Dim desde_familia As String
        Dim hasta_familia As String
        Dim desde_linea As String
        Dim hasta_linea As String
        Dim codigoSucursal As Integer
        codigoSucursal = funcion.ExecuteScalar("SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(codsucursaltext, "'", "''") & "'")
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim descripcion As String = ""
        Try
            sql = ""


            sql = "DECLARE @EXISTE AS INTEGER, 
@CODINVENTARIO AS INTEGER, 
@NUMAPERTURA AS VARCHAR(50) 
SET @CODINVENTARIO = (SELECT MAX(ISNULL(CODINVENTARIOAPERTURA, 0)) + 1 FROM APERTURACIERREINVENTARIOCAB) 
IF @CODINVENTARIO IS NULL 
   SET @CODINVENTARIO = 1
BEGIN 
SELECT @EXISTE = ISNULL(MAX(CODINVENTARIOAPERTURA),0) FROM APERTURACIERREINVENTARIOCAB WHERE CODINVENTARIOAPERTURA = (@CODINVENTARIO) 
IF @EXISTE = 0 
BEGIN 
SET @NUMAPERTURA = (SELECT MAX(ISNULL(CONVERT(NUMERIC, NUMAPERTURA, 0),0)) FROM APERTURACIERREINVENTARIOCAB) + 1 
IF @NUMAPERTURA IS NULL 
   SET @NUMAPERTURA = '1'
END 
END 
INSERT INTO APERTURACIERREINVENTARIOCAB (CODINVENTARIOAPERTURA, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA, FECHAINICIO, NUMAPERTURA, CODCONTROLADOR) 
VALUES (@CODINVENTARIO, " & codigoSucursal & ", " & codigoUsuario & ", " & codigoEmpresa & ", GETDATE(), '" & fechaapertura & "', @NUMAPERTURA, " & preparador & ") 
SELECT @CODINVENTARIO AS CODIGO"
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codinventarioApertura = dr("CODIGO")
                dr.Close()
            End If
            dr.Close()

            'INSERT INTO DETALLE

            sql = ""
            For capturarDatos As Long = 0 To detalles.Rows.Count - 1
                desde_prod = detalles.Rows(capturarDatos).Item("CODPRODUCTODESDE")
                If desde_prod = "0" Then
                    desde_prod = "null"
                End If

                hasta_prod = detalles.Rows(capturarDatos).Item("CODPRODUCTOHASTA")
                If hasta_prod = "0" Then
                    hasta_prod = "null"
                End If

                desde_rubro = detalles.Rows(capturarDatos).Item("CODRUBRODESDE")
                If desde_rubro = "0" Then
                    desde_rubro = "null"
                End If

                hasta_rubro = detalles.Rows(capturarDatos).Item("CODRUBROHASTA")
                If hasta_rubro = "0" Then
                    hasta_rubro = "null"
                End If

                desde_familia = detalles.Rows(capturarDatos).Item("CODFAMILIADESDE")
                If desde_familia = "0" Then
                    desde_familia = "null"
                End If

                hasta_familia = detalles.Rows(capturarDatos).Item("CODFAMILIAHASTA")
                If hasta_familia = "0" Then
                    hasta_familia = "null"
                End If

                desde_linea = detalles.Rows(capturarDatos).Item("CODLINEADESDE")
                If desde_linea = "0" Then
                    desde_linea = "null"
                End If

                hasta_linea = detalles.Rows(capturarDatos).Item("CODLINEAHASTA")
                If hasta_linea = "0" Then
                    hasta_linea = "null"
                End If

                sql = sql & "INSERT INTO APERTURACIERREINVENTARIODET(CODINVENTARIOAPERTURA, CODPRODUCTODESDE, CODPRODUCTOHASTA, 
CODRUBRODESDE, CODRUBROHASTA, CODFAMILIADESDE, CODFAMILIAHASTA, 
CODLINEADESDE, CODLINEAHASTA, BLOQUEADO) 
VALUES (" & codinventarioApertura & " ," & desde_prod & ", " & hasta_prod & ", 
" & desde_rubro & ", " & hasta_rubro & ", " & desde_familia & ", " & hasta_familia & ", 
" & desde_linea & ", " & hasta_linea & " ," & detalles.Rows(capturarDatos).Item("BLOQUEADO") & ")
" & ""
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarMovimiento("InventarioNorvodor", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa, True), "AperturaCierreInventario", descripcion, "", "", "", CStr(fechaapertura), Now.ToShortDateString(), "AperturaDelCierredeInventario", "0", detalles.Rows.Count, 1, 0, 0, codigoUsuario, codigoEmpresa, cmd)
            myTrans.Commit()
            Return codinventarioApertura
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("InsertarInventario")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    'UPDATE
    Public Function Modificar(ByVal codInventario As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, fechaInventario As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim desde_prod As String
        Dim hasta_prod As String
        Dim desde_rubro As String
        Dim hasta_rubro As String
        Dim desde_familia As String
        Dim hasta_familia As String
        Dim desde_linea As String
        Dim hasta_linea As String
        Dim bloqueado As Integer
        Try
            cmd.CommandText = "DECLARE @CODINVENTARIO1 AS INT
SET @CODINVENTARIO1 = " & codInventario & "
DELETE FROM APERTURACIERREINVENTARIODET WHERE CODINVENTARIOAPERTURA = @CODINVENTARIO1"
            cmd.ExecuteNonQuery()

            sql = "DECLARE @CODINVENTARIO AS INT,@CODPRODUCTODESDE AS INT,@CODPRODUCTOHASTA AS INT,@CODRUBRODESDE AS INT,
@CODRUBROHASTA AS INT,@CODFAMILIADESDE AS INT,@CODFAMILIAHASTA AS INT,@CODLINEADESDE AS INT,
@CODLINEAHASTA AS INT, @BLOQUEADO AS BIT
"

            For barrido As Long = 0 To detalles.Rows.Count - 1
                desde_prod = detalles.Rows(barrido)("CODPRODUCTODESDE")
                If desde_prod = "0" Then
                    desde_prod = "null"
                End If
                hasta_prod = detalles.Rows(barrido)("CODPRODUCTOHASTA")
                If hasta_prod = "0" Then
                    hasta_prod = "null"
                End If
                desde_rubro = detalles.Rows(barrido)("CODRUBRODESDE")
                If desde_rubro = "0" Then
                    desde_rubro = "null"
                End If
                hasta_rubro = detalles.Rows(barrido)("CODRUBROHASTA")
                If hasta_rubro = "0" Then
                    hasta_rubro = "null"
                End If
                desde_familia = detalles.Rows(barrido)("CODFAMILIADESDE")
                If desde_familia = "0" Then
                    desde_familia = "null"
                End If
                hasta_familia = detalles.Rows(barrido)("CODFAMILIAHASTA")
                If hasta_familia = "0" Then
                    hasta_familia = "null"
                End If
                desde_linea = detalles.Rows(barrido)("CODLINEADESDE")
                If desde_linea = "0" Then
                    desde_linea = "null"
                End If
                hasta_linea = detalles.Rows(barrido)("CODLINEAHASTA")
                If hasta_linea = "0" Then
                    hasta_linea = "null"
                End If
                bloqueado = If(CBool(detalles.Rows(barrido)("BLOQUEADO")), 1, 0)
                sql = sql & "SET @CODINVENTARIO = " & codInventario & "
SET @CODPRODUCTODESDE = " & desde_prod & "
SET @CODPRODUCTOHASTA = " & hasta_prod & "
SET @CODRUBRODESDE = " & desde_rubro & "
SET @CODRUBROHASTA = " & hasta_rubro & "
SET @CODFAMILIADESDE = " & desde_familia & "
SET @CODFAMILIAHASTA = " & hasta_familia & "
SET @CODLINEADESDE = " & desde_linea & "
SET @CODLINEAHASTA = " & hasta_linea & "
SET @BLOQUEADO = " & bloqueado & "
INSERT INTO APERTURACIERREINVENTARIODET 
(CODINVENTARIOAPERTURA,
CODPRODUCTODESDE,CODPRODUCTOHASTA ,CODRUBRODESDE,CODRUBROHASTA,
CODFAMILIADESDE ,CODFAMILIAHASTA, 
CODLINEADESDE , CODLINEAHASTA , 
BLOQUEADO) VALUES (@CODINVENTARIO,@CODPRODUCTODESDE,@CODPRODUCTOHASTA,
@CODRUBRODESDE,@CODRUBROHASTA,@CODFAMILIADESDE,@CODFAMILIAHASTA,
@CODLINEADESDE,@CODLINEAHASTA,@BLOQUEADO)
" & vbCrLf & ""
            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("AperturaCierreInventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codigoSucursal), codigoEmpresa, True), "APERTURACIERREINVENTARIO MODIF", "", "", "", "", CStr(fechaInventario), CStr(Now.ToShortDateString()), "Modificacion de detalle de cierre de inventario", "0", detalles.Rows.Count, 0, 1, 0, codigoUsuario, codigoEmpresa, cmd)
            myTrans.Commit()
            Return codInventario

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarInventario")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try

            Return 0
        Finally
            ser.Cerrar(sqlc)

        End Try
    End Function

    Public Function CierreInventario(codigoUsuario As Long, codigoEmpresa As Long, codigoSucursal As Integer, fecha As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            Dim correlativoAjusteneg As Integer = 0
            Dim correlativoAjusteposit As Integer = 0
            Dim detallesAjustePosit As New List(Of AjusteDetalle)
            Dim detallesAjusteNeg As New List(Of AjusteDetalle)

            fecha = Replace(fecha, "'", "''")

            Dim existenNoCerradas As Integer
            existenNoCerradas = funcion.ExecuteScalar("SELECT COUNT(*) FROM APERTURACIERREINVENTARIOCAB
WHERE FECHAINICIO <= ' " & fecha & " ' AND FECHAFIN IS NULL")

            If existenNoCerradas = 0 Then
                Return 0
            End If
            sql = "SELECT * FROM APERTURACIERREINVENTARIOCAB
WHERE FECHAINICIO <= ' " & fecha & " ' AND FECHAFIN IS NULL AND CODSUCURSAL = " & codigoSucursal

            cmd.CommandText = sql
            Dim danoCerradas As SqlDataAdapter = New SqlDataAdapter(cmd)
            Dim dtnoCerradas As DataTable = New DataTable()
            danoCerradas.Fill(dtnoCerradas)

            Dim codmoneda1 As Long
            codmoneda1 = funcion.Validar_Tabla("MONEDA1", "CONFIGURACION", "CODEMPRESA", CStr(codigoEmpresa), CStr(codigoEmpresa), True)

            Dim cotizacion1 As String
            Dim cotizacion2 As String

            Dim dtMoneda As New DataTable
            dtMoneda = funcion.Moneda_Cotizacion(codigoEmpresa, codmoneda1, Date.Now.ToShortDateString).Tables("Table")

            cotizacion1 = dtMoneda.Rows(0).Item("Cotizacion1venta")
            cotizacion1 = cotizacion1.Replace(".", "")
            cotizacion1 = cotizacion1.Replace(",", ".")

            cotizacion2 = dtMoneda.Rows(0).Item("Cotizacion2venta")
            cotizacion2 = cotizacion2.Replace(".", "")
            cotizacion2 = cotizacion2.Replace(",", ".")

            Dim codcomprobanteAjusteP As String = funcion.ExecuteScalar("SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'AI+' AND CODEMPRESA = " & codigoEmpresa)
            Dim codcomprobanteAjusteN As String = funcion.ExecuteScalar("SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'AI-' AND CODEMPRESA = " & codigoEmpresa)

            '--------------------------------------------------------------------------------------------------
            For barridoInventario As Integer = 0 To dtnoCerradas.Rows.Count - 1
                Dim sqlObtener As String
                sqlObtener = "DECLARE @CODAPERTURA AS INT

SET @CODAPERTURA = " & dtnoCerradas.Rows(barridoInventario)("CODINVENTARIOAPERTURA") & ";" & vbCrLf & vbCrLf &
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
                    "GROUP BY T.CODPRODUCTO" & vbCrLf & vbCrLf &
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

                Dim dtObtener As New DataTable
                cmd.Connection = sqlc
                cmd.CommandText = sqlObtener
                Dim daObtener As SqlDataAdapter = New SqlDataAdapter(cmd)

                daObtener.Fill(dtObtener)

                Dim codProd As Integer
                Dim stockActual As Integer
                Dim stockInicial As Integer
                Dim existeProd As Boolean
                Dim costopp As String

                For barridoObtener As Integer = 0 To dtObtener.Rows.Count - 1
                    codProd = CInt(dtObtener.Rows(barridoObtener).Item("CODPRODUCTO"))

                    Dim stocksucursal As String
                    stocksucursal = EscalarEnTransaccion("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigoSucursal &
                    " AND CODPRODUCTO = " & codProd)

                    If stocksucursal = "" Then
                        stockActual = 0
                    Else
                        stockActual = stocksucursal
                    End If

                    stockInicial = CInt(dtObtener.Rows(barridoObtener).Item("CANTIDAD"))

                    existeProd = EscalarEnTransaccion("SELECT CASE WHEN (SELECT COUNT(*) FROM PRODUCTOSUCURSAL 
WHERE CODPRODUCTO = " & codProd & " AND CODSUCURSAL = " & codigoSucursal & ") > 0 THEN 1 ELSE 0 END")

                    costopp = funcion.ExecuteScalar("SELECT ISNULL(COSTOPP,0) FROM PRODUCTOS WHERE CODPRODUCTO = " & codProd)

                    Dim costoultimo As String
                    costoultimo = funcion.ExecuteScalar("SELECT MAX(COSTOULTIMO) FROM INVENTARIODETALLE WHERE CODPRODUCTO = " & codProd)

                    Dim costopromedio As String
                    costopromedio = funcion.ExecuteScalar("SELECT MAX(COSTOPP) FROM INVENTARIODETALLE WHERE CODPRODUCTO = " & codProd)

                    If costopp.Trim = "" Then
                        costopp = "0"
                    End If

                    If costoultimo.Trim = "" Then
                        costoultimo = "0"
                    End If

                    If existeProd = True Then

                        Dim sqlUPDATEINSERTPRODUCTOSUCURSAL As String
                        sqlUPDATEINSERTPRODUCTOSUCURSAL = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & stockInicial & ",COSTOPPALCIERRE = " & costopp.Replace(",", ".") & " WHERE CODPRODUCTO = " & codProd & " AND CODSUCURSAL = " & codigoSucursal

                        EjecutarEnTransaccion(sqlUPDATEINSERTPRODUCTOSUCURSAL)

                    Else

                        Dim sqlINSERTPROUDCTOSUCURSAL As String
                        sqlINSERTPROUDCTOSUCURSAL = "DECLARE @CODPRODUCTO AS INT,@CODSUCURSAL AS INT,@CANTIDAD AS INT,@STOCKINICIAL AS INT,
@ULTIMOINVENTARIO AS DATETIME,@UBICACION AS VARCHAR(50),@FECGRA AS DATETIME,
@COSTOPPALCIERRE AS NUMERIC,@CANTIDADLIMITE AS INT
SET @CODPRODUCTO = " & codProd & "
SET @CODSUCURSAL = " & codigoSucursal & "
SET @CANTIDAD = " & stockInicial & "
SET @STOCKINICIAL = " & stockActual & "
SET @ULTIMOINVENTARIO = GETDATE()
SET @UBICACION = NULL
SET @FECGRA = GETDATE()
SET @COSTOPPALCIERRE = " & costopp.Replace(",", ".") & "
SET @CANTIDADLIMITE = NULL
INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL,
ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) 
VALUES (@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,@STOCKINICIAL,
@ULTIMOINVENTARIO,@UBICACION,@FECGRA,@COSTOPPALCIERRE,@CANTIDADLIMITE)"

                        EjecutarEnTransaccion(sqlINSERTPROUDCTOSUCURSAL)

                    End If

                    Dim codDiferencia As Integer
                    codDiferencia = EscalarEnTransaccion("SELECT MAX(CODDIFERENCIA) + 1 FROM INVENTARIODIFERENCIA")

                    Dim sqlInsertDiferencia As String
                    sqlInsertDiferencia = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, 
CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, COSTOULTIMO, ESTADO) 
VALUES(" & codDiferencia & ", " & codigoSucursal & ", " & codProd & ", CAST(CONVERT(DATE, GETDATE()) AS DATETIME) , 
" & stockInicial & ", " & stockActual & ", " & costopp.Replace(",", ".") & ", " & correlativoAjusteposit & ", " & codigoUsuario & ", " & codigoEmpresa & ", GETDATE(), " & costoultimo.Replace(",", ".") & ",1) "

                    EjecutarEnTransaccion(sqlInsertDiferencia)

                    Try
                        Dim sqlCantInventariosPorControlador As String
                        sqlCantInventariosPorControlador = "SELECT CODINVENTARIO FROM INVENTARIO WHERE CODINVENTARIOAPERTURA = " & dtnoCerradas.Rows(barridoInventario)("CODINVENTARIOAPERTURA")

                        Dim dtInventariosControlador As New DataTable
                        Dim cmd As New SqlCommand
                        cmd.Transaction = myTrans
                        cmd.Connection = sqlc
                        cmd.CommandText = sqlCantInventariosPorControlador

                        Dim da As SqlDataAdapter = New SqlDataAdapter(cmd)
                        da.Fill(dtInventariosControlador)

                        For barridoCodInventariosControlador As Integer = 0 To dtInventariosControlador.Rows.Count - 1

                            Dim sqlEstado As String
                            sqlEstado = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & dtInventariosControlador.Rows(barridoCodInventariosControlador)("CODINVENTARIO")
                            EjecutarEnTransaccion(sqlEstado)

                        Next

                    Catch ex As Exception
                        Throw
                    End Try

                    If stockInicial <> stockActual Then

                        If stockActual > stockInicial Then
                            detallesAjusteNeg.Add(New AjusteDetalle(codProd, stockActual - stockInicial, CDbl(costopromedio), CDbl(costoultimo)))
                        Else
                            detallesAjustePosit.Add(New AjusteDetalle(codProd, stockInicial - stockActual, CDbl(costopromedio), CDbl(costoultimo)))
                        End If

                    End If

                Next

                '--------------------------------------------------------------------------------------------------
                Dim sqlAjuste As String
                sqlAjuste = ""

                Dim numcomprobanteAjustePosit As String
                numcomprobanteAjustePosit = ""

                Dim numcomprobanteAjusteNeg As String
                numcomprobanteAjusteNeg = ""

                Dim codajustePosit As Integer
                codajustePosit = 0

                Dim codajusteNeg As Integer
                codajusteNeg = 0

                Dim sql As String
                sql = "DECLARE @EXISTE NUMERIC, 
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

                If detallesAjustePosit.Count > 0 Then
                    codajustePosit = EscalarEnTransaccion("SELECT MAX(CODAJUSTE) + 1 FROM AJUSTE")

                    numcomprobanteAjustePosit = EscalarEnTransaccion(sql)

                    sqlAjuste = "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " &
                    " VALUES (" & codajustePosit &
                            "," & codmoneda1 &
                            ", " & codigoUsuario &
                            ", " & codigoEmpresa & ", " & codigoSucursal &
                            ", " & codcomprobanteAjusteP &
                            ",  '" & numcomprobanteAjustePosit &
                            "', '" & fecha & "', 2, 1, " &
                            cotizacion1 &
                            ", " & cotizacion2 &
                            ", 0, GETDATE())"

                    EjecutarEnTransaccion(sqlAjuste)
                End If

                If detallesAjusteNeg.Count > 0 Then
                    codajusteNeg = EscalarEnTransaccion("SELECT MAX(CODAJUSTE) + 1 FROM AJUSTE")

                    numcomprobanteAjusteNeg = EscalarEnTransaccion(sql)

                    sqlAjuste = "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " &
                    " VALUES (" & codajusteNeg &
                            "," & codmoneda1 &
                            ", " & codigoUsuario &
                            ", " & codigoEmpresa & ", " & codigoSucursal &
                            ", " & codcomprobanteAjusteN &
                            ",  '" & numcomprobanteAjusteNeg &
                            "', '" & fecha & "', 2, 0, " &
                            cotizacion1 &
                            ", " & cotizacion2 &
                            ", 0, GETDATE())"

                    EjecutarEnTransaccion(sqlAjuste)
                End If

                Dim ajustePositivo As Ajuste
                Dim ajusteNegativo As Ajuste

                ajustePositivo = New Ajuste(codigoSucursal, CDbl(cotizacion1), CDbl(cotizacion2), numcomprobanteAjustePosit, 0, detallesAjustePosit)
                ajusteNegativo = New Ajuste(codigoSucursal, CDbl(cotizacion1), CDbl(cotizacion2), numcomprobanteAjusteNeg, 0, detallesAjusteNeg)

                Dim linea As Integer
                linea = 0

                For Each det As AjusteDetalle In ajustePositivo.Detalle
                    linea += 1
                    Dim sqlDetalleAjuste As String
                    sqlDetalleAjuste = "INSERT INTO AJUSTEDETALLE (CODAJUSTE,CODPRODUCTO,CANTIDADAJUSTE,
COSTOPROMEDIO,COSTOULTIMO,COTIZACION1,COTIZACION2,LINEANUMERO) 
VALUES (" & codajustePosit & "," & det.codproducto & "," & det.cantidadajuste & ",
" & det.costopromedio.ToString.Replace(",", ".") & "," & det.costoultimo.ToString.Replace(",", ".") & ",null,null," & linea & ")"
                    EjecutarEnTransaccion(sqlDetalleAjuste)
                Next
                Dim linea2 As Integer
                linea2 = 0

                For Each det As AjusteDetalle In ajusteNegativo.Detalle
                    linea2 += 1
                    Dim sqlDetalleAjuste As String
                    sqlDetalleAjuste = "INSERT INTO AJUSTEDETALLE (CODAJUSTE,CODPRODUCTO,CANTIDADAJUSTE,
COSTOPROMEDIO,COSTOULTIMO,COTIZACION1,COTIZACION2,LINEANUMERO) 
VALUES (" & codajusteNeg & "," & det.codproducto & "," & det.cantidadajuste & ",
" & det.costopromedio.ToString.Replace(",", ".") & "," & det.costoultimo.ToString.Replace(",", ".") & ",null,null," & linea2 & ")"
                    EjecutarEnTransaccion(sqlDetalleAjuste)
                Next

                Dim sqlfechaFin As String
                sqlfechaFin = "UPDATE APERTURACIERREINVENTARIOCAB SET FECHAFIN = GETDATE() WHERE CODINVENTARIOAPERTURA = " & dtnoCerradas.Rows(barridoInventario)("CODINVENTARIOAPERTURA")

                EjecutarEnTransaccion(sqlfechaFin)

                detallesAjusteNeg.Clear()
                detallesAjustePosit.Clear()

                '--------------------------------------------------------------------------------------------------
            Next
            myTrans.Commit()
            Return 1

        Catch ex As Exception
            Dim result As DialogResult = MessageBox.Show("Error!!" & vbNewLine & "Descripcion del error: " & ex.Message, "Error al Cerrar Aperturas", MessageBoxButtons.OK, MessageBoxIcon.Error)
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
