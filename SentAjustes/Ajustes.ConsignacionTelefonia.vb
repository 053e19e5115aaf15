Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' The consignment adjustments (Ajuste de Consignación): adjustments with the consignor supplier and an
''' observation; the telephone goods' adjustments (AjustesNuevo): their expiry date and the
''' serialised units they move (equipment, SIM and TPY cards).
''' </summary>
Partial Public Class Ajustes

    ''' <summary>Insertar's adjustment, then its observation and consignor (CODPROVEEDOR) on it. Its code, 0 when it was not saved.</summary>
    Public Function Insertar(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer,
                             ByVal codigoComprobante As Integer, ByVal numeroAjuste As String, ByVal fechaAjuste As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal codConcepto As Integer, ByVal tipoAjuste As Integer, ByVal totalCosto As String, ByVal detalles As DataTable, ByVal codigo_ip As String,
                             ByVal observacion As String, ByVal codProveedor As Object) As Long
        Dim codigo As Long = Insertar(codSucursalPertenece, codigoMoneda, codigoUsuario, codigoEmpresa, codigoSucursal, codigoComprobante, numeroAjuste, fechaAjuste,
                                      cotizacion1, cotizacion2, codConcepto, tipoAjuste, totalCosto, detalles, codigo_ip)
        If codigo = 0 Then Return 0
        GrabarObservacion(codigo, observacion)
        Consulta("UPDATE AJUSTE SET CODPROVEEDOR = @PROVEEDOR WHERE CODAJUSTE = @CODIGO", "@PROVEEDOR", CLng(Val(codProveedor & "")), "@CODIGO", codigo)
        Return codigo
    End Function

    ''' <summary>The codes of the company's consignment adjustments (those with a consignor).</summary>
    Public Function DsRecorrerCodigoCons(ByVal codigo_empresa As Long) As DataTable
        Return Consulta("SELECT CODAJUSTE FROM AJUSTE WHERE CODEMPRESA = @EMPRESA AND ISNULL(CODPROVEEDOR, 0) <> 0 ORDER BY CODAJUSTE", "@EMPRESA", codigo_empresa).Tables(0)
    End Function

    ''' <summary>A consignment adjustment's header: DsRecorrerDescripcion's, with its consignor and observation.</summary>
    Public Function DsRecorrerDescripcionCons(ByVal codigoAjuste As Long) As DataTable
        Return Consulta("SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, TC.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
            "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, C.CODCONCEPTO, RTRIM(C.NUMCONCEPTO) AS NUMCONCEPTO, " &
            "RTRIM(C.DESCONCEPTO) AS DESCONCEPTO, A.TIPOAJUSTE, A.COTIZACION1, A.COTIZACION2, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
            "RTRIM(U.DESUSUARIO) AS USUARIO, A.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, LTRIM(RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS DESPROVEEDOR, " &
            "ISNULL(A.OBSERVACION, '') AS OBSERVACION FROM AJUSTE A INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
            "INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO INNER JOIN MONEDA M ON A.CODMONEDA = M.CODMONEDA INNER JOIN USUARIO U ON A.CODUSUARIO = U.CODUSUARIO " &
            "LEFT JOIN PROVEEDOR P ON P.CODPROVEEDOR = A.CODPROVEEDOR WHERE A.CODAJUSTE = @CODIGO", "@CODIGO", codigoAjuste).Tables(0)
    End Function


    ''' <summary>
    ''' The telephone goods' adjustment (AjustesNuevo): Insertar's adjustment, numbered by its own
    ''' branch, with its expiry date (dd/MM/yyyy) and observation, and the serialised units it moves
    ''' (equipment by ESN, SIM cards, the ranges of TPY cards; see GuardarSeries). Its code, or 0.
    ''' </summary>
    Public Function Insertar(ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer,
                             ByVal numeroAjuste As String, ByVal fechaAjuste As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codConcepto As Integer,
                             ByVal tipoAjuste As Integer, ByVal totalCosto As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal equipos As DataTable,
                             ByVal simcards As DataTable, ByVal tarjetas As DataTable, ByVal fechaVencimiento As String, ByVal observacion As String) As Long
        Dim codigo As Long = Insertar(codigoSucursal, codigoMoneda, codigoUsuario, codigoEmpresa, codigoSucursal, codigoComprobante, numeroAjuste, fechaAjuste,
                                      cotizacion1, cotizacion2, codConcepto, tipoAjuste, totalCosto, detalles, codigo_ip)
        If codigo = 0 Then Return 0
        Vencimiento(codigo, fechaVencimiento, observacion)
        GuardarSeries(codigo, codigoSucursal, codigoEmpresa, tipoAjuste, equipos, simcards, tarjetas)
        Return codigo
    End Function

    ''' <summary>Modificar of the telephone goods' adjustment, with its expiry date and observation.</summary>
    Public Function Modificar(ByVal cod_Ajuste As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long,
                              ByVal codigo_comprobante As Long, ByVal numero_AJUSTE As String, ByVal fecha_AJUSTE As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal codconcepto As Long, ByVal tipoAJUSTE As Integer, ByVal totalcosto As String, ByVal detalles As DataTable, ByVal fechaVencimiento As String,
                              ByVal observacion As String) As Boolean
        If Not Modificar(cod_Ajuste, codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_comprobante, numero_AJUSTE, fecha_AJUSTE, cotizacion1, cotizacion2,
                         codconcepto, tipoAJUSTE, totalcosto, detalles) Then Return False
        Vencimiento(cod_Ajuste, fechaVencimiento, observacion)
        Return True
    End Function

    Private Sub Vencimiento(ByVal codigo As Long, ByVal fecha As String, ByVal observacion As String)
        GrabarObservacion(codigo, observacion)
        Dim valor As Date
        Dim vence As Object = If(Date.TryParseExact(If(fecha, "").Trim, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, valor), CObj(valor), DBNull.Value)
        Consulta("UPDATE AJUSTE SET FECHAVENCIMIENTO = @FECHA WHERE CODAJUSTE = @CODIGO", "@FECHA", vence, "@CODIGO", codigo)
    End Sub

    ''' <summary>
    ''' The serialised units an adjustment moves, tied to it (CODAJUSTE): an adjustment up (tipo 1)
    ''' puts the equipment and SIM cards of the screen in stock (ESTADO 0) in its branch, a new unit
    ''' when its number is not held yet, and every TPY card of its ranges; one down takes the units
    ''' out of stock (ESTADO 1), the TPY cards of its ranges that the branch holds.
    ''' </summary>
    Private Sub GuardarSeries(ByVal codigo As Long, ByVal sucursal As Long, ByVal empresa As Long, ByVal tipo As Integer, ByVal equipos As DataTable,
                              ByVal simcards As DataTable, ByVal tarjetas As DataTable)
        Dim estado As Integer = If(tipo = 1, 0, 1)
        For Each serie In {Tuple.Create(equipos, "EQUIPOSSTOCK", "CODEQUIPO", "ESN", "CodDsn", "ESN"), Tuple.Create(simcards, "SIMCCARDSTOCK", "CODSIMCARD", "NUMSINCARD", "CodSimcard", "NUMSIMCARD")}
            If serie.Item1 Is Nothing Then Continue For
            For Each fila As DataRow In serie.Item1.Rows
                If fila.RowState = DataRowState.Deleted Then Continue For
                Unidad(serie.Item2, serie.Item3, serie.Item4, codigo, CLng(Val(fila(serie.Item5).ToString)), fila(serie.Item6).ToString.Trim, CLng(Val(fila("CodProducto").ToString)),
                       sucursal, empresa, estado)
            Next
        Next
        If tarjetas Is Nothing Then Exit Sub
        For Each rango As DataRow In tarjetas.Rows
            If rango.RowState = DataRowState.Deleted Then Continue For
            Dim desde As String = rango("DesdeCodigo").ToString.Trim, hasta As String = rango("HastaCodigo").ToString.Trim
            Dim producto As Long = CLng(Val(rango("CodProducto").ToString))
            If tipo = 1 Then
                For numero As Long = CLng(Val(desde)) To CLng(Val(hasta))
                    Unidad("TPYSTOCK", "CODTPY", "NUMPTY", codigo, 0, numero.ToString.PadLeft(desde.Length, "0"c), producto, sucursal, empresa, estado)
                Next
            Else
                Consulta("UPDATE TPYSTOCK SET ESTADO = 1, CODAJUSTE = @AJUSTE WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND ISNULL(ESTADO, 0) = 0 " &
                         "AND LEN(RTRIM(NUMPTY)) = LEN(@DESDE) AND RTRIM(NUMPTY) BETWEEN @DESDE AND @HASTA",
                         "@AJUSTE", codigo, "@PRODUCTO", producto, "@SUCURSAL", sucursal, "@DESDE", desde, "@HASTA", hasta)
            End If
        Next
    End Sub

    ''' <summary>One unit (by its code, else by its number and product) moved to the branch in the state given; a new unit when none is held.</summary>
    Private Sub Unidad(ByVal tabla As String, ByVal campoCodigo As String, ByVal campoNumero As String, ByVal ajuste As Long, ByVal codigoUnidad As Long, ByVal numero As String,
                       ByVal producto As Long, ByVal sucursal As Long, ByVal empresa As Long, ByVal estado As Integer)
        If codigoUnidad = 0 Then
            Dim hallada As DataTable = Consulta("SELECT ISNULL(MAX(" & campoCodigo & "), 0) FROM " & tabla & " WHERE RTRIM(" & campoNumero & ") = @NUMERO AND CODPRODUCTO = @PRODUCTO",
                                                "@NUMERO", numero, "@PRODUCTO", producto).Tables(0)
            codigoUnidad = CLng(hallada.Rows(0)(0))
        End If
        If codigoUnidad = 0 Then
            Consulta("INSERT INTO " & tabla & " (" & campoCodigo & ", " & campoNumero & ", CODPRODUCTO, CODSUCURSAL, ESTADO, CODAJUSTE, CODEMPRESA) " &
                     "SELECT ISNULL(MAX(" & campoCodigo & "), 0) + 1, @NUMERO, @PRODUCTO, @SUCURSAL, @ESTADO, @AJUSTE, @EMPRESA FROM " & tabla,
                     "@NUMERO", numero, "@PRODUCTO", producto, "@SUCURSAL", sucursal, "@ESTADO", estado, "@AJUSTE", ajuste, "@EMPRESA", empresa)
        Else
            Consulta("UPDATE " & tabla & " SET CODSUCURSAL = @SUCURSAL, ESTADO = @ESTADO, CODAJUSTE = @AJUSTE WHERE " & campoCodigo & " = @UNIDAD",
                     "@SUCURSAL", sucursal, "@ESTADO", estado, "@AJUSTE", ajuste, "@UNIDAD", codigoUnidad)
        End If
    End Sub

    ''' <summary>The equipment an adjustment moved (its table named detEsn, as the screen's grid style).</summary>
    Public Function CargarDsn(ByVal codigoAjuste As Long) As DataTable
        Return Unidades("detEsn", "S.CODEQUIPO AS CodDsn, S.CODPRODUCTO AS CodProducto, RTRIM(P.DESPRODUCTO) AS Descripcion, RTRIM(S.ESN) AS ESN, 1 AS Cantidad FROM EQUIPOSSTOCK S", codigoAjuste)
    End Function

    ''' <summary>The SIM cards an adjustment moved (SimCard).</summary>
    Public Function CargarSimCard(ByVal codigoAjuste As Long) As DataTable
        Return Unidades("SimCard", "S.CODSIMCARD AS CodSimcard, S.CODPRODUCTO AS CodProducto, RTRIM(P.DESPRODUCTO) AS Descripcion, RTRIM(S.NUMSINCARD) AS NUMSIMCARD, 1 AS Cantidad, " &
                        "'' AS NumTelefono FROM SIMCCARDSTOCK S", codigoAjuste)
    End Function

    ''' <summary>The TPY cards an adjustment moved, a range a product (Tarjetas): the first and last number and their count.</summary>
    Public Function CargarTpy(ByVal codigoAjuste As Long) As DataTable
        Return Unidades("Tarjetas", "S.CODPRODUCTO AS CodProducto, MAX(RTRIM(P.DESPRODUCTO)) AS Descripcion, MIN(RTRIM(S.NUMPTY)) AS NumTpy, MIN(RTRIM(S.NUMPTY)) AS DesdeCodigo, " &
                        "MAX(RTRIM(S.NUMPTY)) AS HastaCodigo, COUNT(*) AS Cantidad, COUNT(*) AS CantidadTotal FROM TPYSTOCK S", codigoAjuste, " GROUP BY S.CODPRODUCTO")
    End Function

    ''' <summary>The ranges of TPY cards an adjustment generated (Rangos): its number, the product's barcode, the first and last number and their count.</summary>
    Public Function CargarRangosGenerados(ByVal codigoAjuste As Long) As DataTable
        Dim rangos As DataTable = Consulta("SELECT RTRIM(A.NUMAJUSTE) AS NUMAJUSTE, RTRIM(P.CODIGOBARRA) AS CodigoBarra, MIN(RTRIM(S.NUMPTY)) AS Rango1, MAX(RTRIM(S.NUMPTY)) AS Rango2, " &
                                           "COUNT(*) AS Cantidad FROM TPYSTOCK S INNER JOIN AJUSTE A ON A.CODAJUSTE = S.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO " &
                                           "WHERE S.CODAJUSTE = @AJUSTE GROUP BY A.NUMAJUSTE, P.CODIGOBARRA", "@AJUSTE", codigoAjuste).Tables(0)
        rangos.TableName = "Rangos"
        Return rangos
    End Function

    ''' <summary>The count (CANTIDAD) of a product's TPY cards in stock in the branch between the two numbers, as Transferencias.CargarTarjetas counts them.</summary>
    Public Function CargarTarjetasValidadas(ByVal codProducto As Long, ByVal desde As String, ByVal hasta As String, ByVal codSucursal As Long) As SqlDataReader
        Return New SentTransferencias.Transferencias().CargarTarjetas(codProducto, desde, hasta, codSucursal, 1)
    End Function

    ''' <summary>The units of an adjustment, numbered (Lin) as the screen numbers its lines.</summary>
    Private Function Unidades(ByVal nombre As String, ByVal columnas As String, ByVal codigoAjuste As Long, Optional ByVal agrupar As String = "") As DataTable
        Dim tabla As DataTable = Consulta("SELECT " & columnas & " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODAJUSTE = @AJUSTE" & agrupar,
                                          "@AJUSTE", codigoAjuste).Tables(0)
        tabla.TableName = nombre
        tabla.Columns.Add("Lin", GetType(Long)).SetOrdinal(0)
        For i As Integer = 0 To tabla.Rows.Count - 1
            tabla.Rows(i)("Lin") = i + 1
        Next
        Return tabla
    End Function

End Class
