Imports System.Data.SqlClient

Namespace SentHabitacion
''' <summary>
''' The rooms of the motel (HABITACION) and their stays (ESTADIA). A room is in one state
''' (ESTADOHABITACION): LIB free, OCU occupied, PEL waiting for cleaning, LIM being cleaned (the
''' mobile app starts and ends the cleaning) or MAN in maintenance. A stay starts when a free room
''' is occupied, with the room's rate for the day and hour (TARIFAHABITACION and its lines); it is
''' active until it has a departure (FECHASALIDA), and its cleaning ends with FECHAFINLIMPIEZA. While
''' it is active it keeps what was consumed (ESTADIADETALLE) and the payments entered for it
''' (ESTADIACOBRO), which the sale of the stay bills.
''' </summary>
Partial Public Class Habitacion
    Private Const NOMBRE As String = "Habitaciones"
    Private ReadOnly tabla As New SentTablas.Catalogo("HABITACION", "HABITACION", NOMBRE)

    ''' <summary>
    ''' The columns of a stay as the stay screens read them.
    ''' </summary>
    Private Const COLUMNAS_ESTADIA As String = "E.CODESTADIA, E.CODTARIFAHABITACION, E.CODDIA, E.LINEATARIFA, E.FECHAINGRESO, E.CANTIDADPERSONAS, " &
        "E.CODVEHICULOCAJA, RTRIM(VC.DESVEHICULOCAJA) AS VEHICULO, E.PRECIOBASE, E.PRECIOAPLICADO, E.TIEMPOBASE, E.TIEMPOADICIONAL, E.TIEMPOGRACIA, " &
        "E.PRECIOADICIONAL, E.PRECIODORMIDA, E.DORMIDA, E.FECHAINICIODORMIDA, E.FECHAFINDORMIDA, E.PRECIODORMIDAAPLICADO, E.IMPORTEPREVIODORMIDA " &
        "FROM ESTADIA E LEFT JOIN VEHICULOCAJA VC ON VC.CODVEHICULOCAJA = E.CODVEHICULOCAJA "

#Region "Mantenimiento de habitaciones"

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return tabla.Codigos(codEmpresa)
    End Function

    ''' <summary>
    ''' The room with its type, its minibar branch (CODSUCURSALFRIGOBAR, where its minibar's stock
    ''' is) and the product that bills the room (CODPRODUCTO).
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(H.NUMHABITACION) AS NUMHABITACION, RTRIM(H.DESHABITACION) AS DESHABITACION, H.CODTIPOHABITACION, " &
            "RTRIM(T.NUMTIPOHABITACION) AS NUMTIPOHABITACION, RTRIM(T.DESTIPOHABITACION) AS DESTIPOHABITACION, H.ACTIVO, " &
            "H.CODSUCURSALFRIGOBAR, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "H.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO " &
            "FROM HABITACION H LEFT JOIN TIPOHABITACION T ON T.CODTIPOHABITACION = H.CODTIPOHABITACION " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = H.CODSUCURSALFRIGOBAR LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = H.CODPRODUCTO " &
            "WHERE H.CODHABITACION = @CODIGO", "@CODIGO", codigo)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codTipoHabitacion As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                             ByVal activo As Long, ByVal codEstadoHabitacion As Long, ByVal codSucursal As Long, ByVal codSucursalFrigobar As Long, ByVal codProducto As Long) As Boolean
        Return tabla.Insertar(numero, descripcion, codUsuario, codEmpresa, "CODTIPOHABITACION", codTipoHabitacion, "ACTIVO", activo,
                              "CODESTADOHABITACION", codEstadoHabitacion, "CODSUCURSAL", codSucursal, "CODSUCURSALFRIGOBAR", codSucursalFrigobar, "CODPRODUCTO", codProducto)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codTipoHabitacion As Long, ByVal codSucursal As Long,
                              ByVal activo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codProducto As Long) As Boolean
        Return tabla.Modificar(codigo, numero, descripcion, codUsuario, codEmpresa, "CODTIPOHABITACION", codTipoHabitacion, "CODSUCURSAL", codSucursal,
                               "ACTIVO", activo, "CODPRODUCTO", codProducto)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function

#End Region

#Region "Habitaciones y estadías"

    ''' <summary>
    ''' The branch's active rooms with their type and state, and the active stay of an occupied
    ''' room (its columns are NULL for the others).
    ''' </summary>
    Public Function ObtenerHabitaciones(ByVal codEmpresa As Long, ByVal codSucursal As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT H.CODHABITACION, RTRIM(H.NUMHABITACION) AS NUMHABITACION, H.CODSUCURSALFRIGOBAR, H.CODTIPOHABITACION, " &
            "RTRIM(T.NUMTIPOHABITACION) AS NUMTIPOHABITACION, RTRIM(T.DESTIPOHABITACION) AS DESTIPOHABITACION, H.CODESTADOHABITACION, " &
            "RTRIM(EH.NUMESTADOHABITACION) AS NUMESTADOHABITACION, RTRIM(EH.DESESTADOHABITACION) AS DESESTADOHABITACION, " &
            "E.CODESTADIA, E.FECHAINGRESO, E.FECHASALIDA, E.CODTARIFAHABITACION, E.CODDIA AS CODDIATARIFA, E.LINEATARIFA, E.CANTIDADPERSONAS, " &
            "E.PRECIOBASE AS PRECIOBASETARIFA, E.PRECIOAPLICADO, E.TIEMPOBASE AS ESTADIATIEMPOBASE, E.TIEMPOADICIONAL AS ESTADIATIEMPOADICIONAL, " &
            "E.TIEMPOGRACIA AS ESTADIATIEMPOGRACIA, E.PRECIOADICIONAL AS ESTADIAPRECIOADICIONAL, E.PRECIODORMIDA AS ESTADIAPRECIODORMIDA, " &
            "E.DORMIDA, E.FECHAINICIODORMIDA, E.FECHAFINDORMIDA, E.PRECIODORMIDAAPLICADO " &
            "FROM HABITACION H INNER JOIN TIPOHABITACION T ON T.CODTIPOHABITACION = H.CODTIPOHABITACION " &
            "INNER JOIN ESTADOHABITACION EH ON EH.CODESTADOHABITACION = H.CODESTADOHABITACION " &
            "LEFT JOIN ESTADIA E ON E.CODHABITACION = H.CODHABITACION AND E.FECHASALIDA IS NULL " &
            "WHERE H.CODEMPRESA = @EMPRESA AND H.CODSUCURSAL = @SUCURSAL AND H.ACTIVO = 1 ORDER BY H.NUMHABITACION",
            "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal)
    End Function

    ''' <summary>
    ''' The room's active stay, or no row.
    ''' </summary>
    Public Function ObtenerEstadiaActiva(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codHabitacion As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT " & COLUMNAS_ESTADIA & "WHERE E.CODHABITACION = @HABITACION AND E.CODEMPRESA = @EMPRESA " &
            "AND E.CODSUCURSAL = @SUCURSAL AND E.FECHASALIDA IS NULL", "@HABITACION", codHabitacion, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal)
    End Function

    ''' <summary>
    ''' Occupies a free room: the stay starts now, for two guests, at the base price and times of
    ''' the line of the room type's rate for this day of the week (DIAS.NUMDIA, Sunday 1) whose hours
    ''' hold the present time; its grace minutes are the company's (CONFIGURACION.TIEMPOGRACIA).
    ''' Returns the new stay as ObtenerEstadiaActiva does. Throws when the room is not free or has
    ''' no rate for now.
    ''' </summary>
    Public Function IniciarEstadia(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codHabitacion As Long, ByVal codUsuario As Long) As DataTable
        Dim dtHabitacion As DataTable = SentTablas.Consulta.Tabla("SELECT H.CODTIPOHABITACION, RTRIM(EH.NUMESTADOHABITACION) AS ESTADO FROM HABITACION H " &
            "INNER JOIN ESTADOHABITACION EH ON EH.CODESTADOHABITACION = H.CODESTADOHABITACION WHERE H.CODHABITACION = @HABITACION", "@HABITACION", codHabitacion)
        If dtHabitacion.Rows.Count = 0 OrElse dtHabitacion.Rows(0)("ESTADO").ToString() <> "LIB" Then
            Throw New InvalidOperationException("La habitación no se encuentra libre.")
        End If

        Dim ahora As DateTime = DateTime.Now
        Dim linea As DataRow = LineaTarifa(codEmpresa, codSucursal, CLng(dtHabitacion.Rows(0)("CODTIPOHABITACION")), ahora)
        If linea Is Nothing Then
            Throw New InvalidOperationException("La habitación no posee una tarifa para este día y horario.")
        End If

        Dim codEstadia As Long
        SentTablas.Consulta.EnTransaccion(
            Function(cmd)
                cmd.CommandText = "SELECT ISNULL(MAX(CODESTADIA), 0) + 1 FROM ESTADIA"
                codEstadia = CLng(cmd.ExecuteScalar())
                cmd.CommandText = "INSERT INTO ESTADIA (CODESTADIA, CODHABITACION, CODTARIFAHABITACION, CODDIA, LINEATARIFA, FECHAINGRESO, CANTIDADPERSONAS, " &
                    "PRECIOBASE, PRECIOAPLICADO, TIEMPOBASE, TIEMPOADICIONAL, TIEMPOGRACIA, PRECIOADICIONAL, PRECIODORMIDA, DORMIDA, PRECIODORMIDAAPLICADO, " &
                    "IMPORTEPREVIODORMIDA, CODSUCURSAL, CODEMPRESA, CODUSUARIO, FECGRA) " &
                    "VALUES (@ESTADIA, @HABITACION, @TARIFA, @DIA, @LINEA, @INGRESO, 2, @PRECIO, @PRECIO, @TIEMPOBASE, @TIEMPOADICIONAL, " &
                    "ISNULL((SELECT MAX(TIEMPOGRACIA) FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA), 0), @PRECIOADICIONAL, @PRECIODORMIDA, 0, 0, 0, " &
                    "@SUCURSAL, @EMPRESA, @USUARIO, GETDATE())"
                SentTablas.Consulta.Agregar(cmd, {"@ESTADIA", codEstadia, "@HABITACION", codHabitacion, "@TARIFA", linea("CODTARIFAHABITACION"), "@DIA", linea("CODDIA"),
                    "@LINEA", linea("LINEA"), "@INGRESO", ahora, "@PRECIO", linea("PRECIOBASE"), "@TIEMPOBASE", linea("TIEMPOBASE"),
                    "@TIEMPOADICIONAL", linea("TIEMPOADICIONAL"), "@PRECIOADICIONAL", linea("PRECIOADICIONAL"), "@PRECIODORMIDA", linea("PRECIODORMIDA"),
                    "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario})
                cmd.ExecuteNonQuery()
                CambiarEstado(cmd, codHabitacion, "OCU")
                Return True
            End Function)
        Return SentTablas.Consulta.Tabla("SELECT " & COLUMNAS_ESTADIA & "WHERE E.CODESTADIA = @ESTADIA", "@ESTADIA", codEstadia)
    End Function

    ''' <summary>
    ''' The line of the room type's rate in the branch whose day is the day of the week of cuando
    ''' and whose hours (HORADESDE to HORAHASTA, a range that may pass midnight) hold its time.
    ''' </summary>
    Private Shared Function LineaTarifa(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codTipoHabitacion As Long, ByVal cuando As DateTime) As DataRow
        Dim dt As DataTable = SentTablas.Consulta.Tabla("SELECT TD.CODTARIFAHABITACION, TD.LINEA, TD.CODDIA, RTRIM(D.NUMDIA) AS NUMDIA, RTRIM(TD.HORADESDE) AS HORADESDE, " &
            "RTRIM(TD.HORAHASTA) AS HORAHASTA, ISNULL(TD.PRECIOBASE, 0) AS PRECIOBASE, ISNULL(TD.PRECIOADICIONAL, 0) AS PRECIOADICIONAL, " &
            "ISNULL(TD.PRECIODORMIDA, 0) AS PRECIODORMIDA, ISNULL(TA.TIEMPOBASE, 0) AS TIEMPOBASE, ISNULL(TA.TIEMPOADICIONAL, 0) AS TIEMPOADICIONAL " &
            "FROM TARIFAHABITACION TA INNER JOIN TARIFAHABITACIONDETALLE TD ON TD.CODTARIFAHABITACION = TA.CODTARIFAHABITACION " &
            "INNER JOIN DIAS D ON D.CODDIA = TD.CODDIA " &
            "WHERE TA.CODTIPOHABITACION = @TIPO AND TA.CODEMPRESA = @EMPRESA AND TA.CODSUCURSAL = @SUCURSAL ORDER BY TD.CODTARIFAHABITACION, TD.LINEA",
            "@TIPO", codTipoHabitacion, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal)
        Return dt.Rows.Cast(Of DataRow).FirstOrDefault(Function(fila) EnHorario(fila("NUMDIA"), fila("HORADESDE"), fila("HORAHASTA"), cuando))
    End Function

    ''' <summary>
    ''' Saves the guests, the vehicle (0 for none) and the price that applies to them on the active
    ''' stay.
    ''' </summary>
    Public Sub ActualizarDatosEstadia(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long, ByVal cantidadPersonas As Integer,
                                      ByVal codVehiculoCaja As Long, ByVal precioAplicado As Decimal)
        SentTablas.Consulta.Ejecutar("UPDATE ESTADIA SET CANTIDADPERSONAS = @PERSONAS, CODVEHICULOCAJA = @VEHICULO, PRECIOAPLICADO = @PRECIO " &
            "WHERE CODESTADIA = @ESTADIA AND CODEMPRESA = @EMPRESA AND FECHASALIDA IS NULL",
            "@PERSONAS", cantidadPersonas, "@VEHICULO", If(codVehiculoCaja > 0, CObj(codVehiculoCaja), Nothing), "@PRECIO", precioAplicado,
            "@ESTADIA", codEstadia, "@EMPRESA", codEmpresa)
    End Sub

    ''' <summary>
    ''' Ends the active stay free of charge while it is still within its first minutosGracia minutes:
    ''' the room waits for cleaning. Returns False, changing nothing, when the grace has run out or the
    ''' stay has already ended.
    ''' </summary>
    Public Function DesocuparEstadiaEnGracia(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long, ByVal codHabitacion As Long,
                                             ByVal minutosGracia As Integer, ByVal codUsuario As Long) As Boolean
        Return Salida(codEstadia, codHabitacion, codUsuario, "PRECIOAPLICADO = 0, OBSERVACION = 'DESOCUPADA EN PERIODO DE GRACIA', ",
                      " AND DATEDIFF(SECOND, FECHAINGRESO, GETDATE()) <= @GRACIA", "@GRACIA", minutosGracia * 60)
    End Function

    ''' <summary>
    ''' Ends the active stay: the room waits for cleaning. False when the stay had already ended.
    ''' </summary>
    Public Function FinalizarEstadiaYLimpieza(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long, ByVal codHabitacion As Long, ByVal codUsuario As Long) As Boolean
        Return Salida(codEstadia, codHabitacion, codUsuario, "", "")
    End Function

    Private Shared Function Salida(ByVal codEstadia As Long, ByVal codHabitacion As Long, ByVal codUsuario As Long, ByVal cambios As String, ByVal condicion As String,
                                   ByVal ParamArray parametros() As Object) As Boolean
        Return SentTablas.Consulta.EnTransaccion(
            Function(cmd)
                cmd.CommandText = "UPDATE ESTADIA SET " & cambios & "FECHASALIDA = GETDATE(), CODUSUARIOSALIDA = @USUARIO " &
                    "WHERE CODESTADIA = @ESTADIA AND CODHABITACION = @HABITACION AND FECHASALIDA IS NULL" & condicion
                SentTablas.Consulta.Agregar(cmd, {"@USUARIO", codUsuario, "@ESTADIA", codEstadia, "@HABITACION", codHabitacion})
                SentTablas.Consulta.Agregar(cmd, parametros)
                If cmd.ExecuteNonQuery() = 0 Then Return False
                CambiarEstado(cmd, codHabitacion, "PEL")
                Return True
            End Function)
    End Function

    ''' <summary>
    ''' The rooms waiting for cleaning or being cleaned, with the stay whose cleaning is open and
    ''' when the cleaning began (NULL when it has not).
    ''' </summary>
    Public Function ObtenerHabitacionesParaLiberar(ByVal codEmpresa As Long, ByVal codSucursal As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT H.CODHABITACION, RTRIM(H.NUMHABITACION) AS NUMHABITACION, RTRIM(T.DESTIPOHABITACION) AS DESTIPOHABITACION, " &
            "E.CODESTADIA, E.FECHAINICIOLIMPIEZA FROM HABITACION H INNER JOIN TIPOHABITACION T ON T.CODTIPOHABITACION = H.CODTIPOHABITACION " &
            "INNER JOIN ESTADOHABITACION EH ON EH.CODESTADOHABITACION = H.CODESTADOHABITACION " &
            "INNER JOIN ESTADIA E ON E.CODHABITACION = H.CODHABITACION AND E.FECHASALIDA IS NOT NULL AND E.FECHAFINLIMPIEZA IS NULL " &
            "WHERE H.CODEMPRESA = @EMPRESA AND H.CODSUCURSAL = @SUCURSAL AND RTRIM(EH.NUMESTADOHABITACION) IN ('PEL', 'LIM') ORDER BY H.NUMHABITACION",
            "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal)
    End Function

    ''' <summary>
    ''' Ends the cleaning of the stay from the desk, starting it now if it had not started, and frees
    ''' the room. False when the room is not waiting for cleaning or being cleaned.
    ''' </summary>
    Public Function LiberarHabitacionManual(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long, ByVal codHabitacion As Long,
                                            ByVal codUsuario As Long, ByVal observacion As String) As Boolean
        Return SentTablas.Consulta.EnTransaccion(
            Function(cmd)
                cmd.CommandText = "UPDATE HABITACION SET CODESTADOHABITACION = (SELECT CODESTADOHABITACION FROM ESTADOHABITACION WHERE NUMESTADOHABITACION = 'LIB') " &
                    "WHERE CODHABITACION = @HABITACION AND CODESTADOHABITACION IN (SELECT CODESTADOHABITACION FROM ESTADOHABITACION WHERE NUMESTADOHABITACION IN ('PEL', 'LIM'))"
                cmd.Parameters.AddWithValue("@HABITACION", codHabitacion)
                If cmd.ExecuteNonQuery() = 0 Then Return False
                cmd.CommandText = "UPDATE ESTADIA SET FECHAINICIOLIMPIEZA = ISNULL(FECHAINICIOLIMPIEZA, GETDATE()), FECHAFINLIMPIEZA = GETDATE(), " &
                    "OBSERVACION = @OBSERVACION, CODUSUARIOLIMPIEZA = @USUARIO WHERE CODESTADIA = @ESTADIA AND CODHABITACION = @HABITACION"
                SentTablas.Consulta.Agregar(cmd, {"@OBSERVACION", If(observacion, ""), "@USUARIO", codUsuario, "@ESTADIA", codEstadia})
                cmd.ExecuteNonQuery()
                Return True
            End Function)
    End Function

    Private Shared Sub CambiarEstado(ByVal cmd As SqlCommand, ByVal codHabitacion As Long, ByVal estado As String)
        cmd.CommandText = "UPDATE HABITACION SET CODESTADOHABITACION = (SELECT CODESTADOHABITACION FROM ESTADOHABITACION WHERE NUMESTADOHABITACION = @ESTADO) " &
            "WHERE CODHABITACION = @HABITACION"
        cmd.Parameters.Clear()
        SentTablas.Consulta.Agregar(cmd, {"@ESTADO", estado, "@HABITACION", codHabitacion})
        cmd.ExecuteNonQuery()
    End Sub

#End Region

#Region "Consumo"

    Public Function ObtenerVehiculosCaja(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODVEHICULOCAJA, RTRIM(NUMVEHICULOCAJA) AS NUMVEHICULOCAJA, RTRIM(DESVEHICULOCAJA) AS DESVEHICULOCAJA " &
            "FROM VEHICULOCAJA WHERE CODEMPRESA = @EMPRESA ORDER BY DESVEHICULOCAJA", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The product families sold in the rooms, by where their stock is (FAMILIA.TIPOMOTEL: 2
    ''' minibar, 3 kitchen, 4 shop); DAÑADOS, the damaged goods charged after a stay, is left out.
    ''' </summary>
    Public Function ObtenerCategorias(ByVal codEmpresa As Long) As DataTable
        Return Categorias(codEmpresa, "TIPOMOTEL IN (2, 3, 4) AND UPPER(RTRIM(DESFAMILIA)) <> 'DAÑADOS'")
    End Function

    ''' <summary>
    ''' The families that can be charged after a stay: every motel family, DAÑADOS included.
    ''' </summary>
    Public Function ObtenerCategoriasPostEstadia(ByVal codEmpresa As Long) As DataTable
        Return Categorias(codEmpresa, "TIPOMOTEL > 0")
    End Function

    Private Shared Function Categorias(ByVal codEmpresa As Long, ByVal condicion As String) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODFAMILIA, RTRIM(DESFAMILIA) AS DESFAMILIA, RTRIM(DESFAMILIA) AS DESFAMILIAMOSTRAR, TIPOMOTEL FROM FAMILIA " &
            "WHERE CODEMPRESA = @EMPRESA AND " & condicion & " ORDER BY TIPOMOTEL, DESFAMILIA", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The company's branch that keeps the stock of a kind of motel family (SUCURSAL.TIPOMOTEL), or 0.
    ''' </summary>
    Public Function ObtenerSucursalMotelPorTipo(ByVal codEmpresa As Long, ByVal tipoMotel As Integer) As Long
        Return CLng(SentTablas.Consulta.Valor("SELECT ISNULL(MIN(CODSUCURSAL), 0) FROM SUCURSAL WHERE CODEMPRESA = @EMPRESA AND TIPOMOTEL = @TIPO",
                                              "@EMPRESA", codEmpresa, "@TIPO", tipoMotel))
    End Function

    ''' <summary>
    ''' The family's active products with their stock in the branch that supplies them and their
    ''' sale price in the selling branch (the highest of its price lists, 0 when it has none).
    ''' </summary>
    Public Function ObtenerProductosPorFamilia(ByVal codFamilia As Long, ByVal codSucursal As Long, ByVal codSucursalStock As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(PS.CANTIDAD, 0) AS STOCK, " &
            "ISNULL((SELECT MAX(PR.PRECIOVENTA) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND PR.CODSUCURSAL = @SUCURSAL), 0) AS PRECIOVENTA " &
            "FROM PRODUCTOS P LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = @STOCK " &
            "WHERE P.CODFAMILIA = @FAMILIA AND ISNULL(P.PRODUCTOACTIVO, 1) = 1 ORDER BY P.DESPRODUCTO",
            "@SUCURSAL", codSucursal, "@STOCK", codSucursalStock, "@FAMILIA", codFamilia)
    End Function

    ''' <summary>
    ''' Sets how many of the product, taken from codSucursalStock, the stay has consumed (the new
    ''' total, not a difference) at the price given; 0 removes it from the stay.
    ''' </summary>
    Public Sub GuardarProductoConsumoEstadia(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long, ByVal codHabitacion As Long,
                                             ByVal codSucursalStock As Long, ByVal codProducto As Long, ByVal cantidad As Integer, ByVal precio As Decimal, ByVal codUsuario As Long)
        SentTablas.Consulta.Ejecutar("IF @CANTIDAD <= 0 " &
            "DELETE FROM ESTADIADETALLE WHERE CODESTADIA = @ESTADIA AND CODPRODUCTO = @PRODUCTO AND CODSUCURSALSTOCK = @STOCK " &
            "ELSE IF EXISTS (SELECT 1 FROM ESTADIADETALLE WHERE CODESTADIA = @ESTADIA AND CODPRODUCTO = @PRODUCTO AND CODSUCURSALSTOCK = @STOCK) " &
            "UPDATE ESTADIADETALLE SET CANTIDAD = @CANTIDAD, PRECIO = @PRECIO, IMPORTE = @CANTIDAD * @PRECIO, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            "WHERE CODESTADIA = @ESTADIA AND CODPRODUCTO = @PRODUCTO AND CODSUCURSALSTOCK = @STOCK " &
            "ELSE INSERT INTO ESTADIADETALLE (CODESTADIA, LINEA, CODPRODUCTO, CODSUCURSALSTOCK, CANTIDAD, PRECIO, IMPORTE, CODUSUARIO, FECGRA) " &
            "VALUES (@ESTADIA, (SELECT ISNULL(MAX(LINEA), 0) + 1 FROM ESTADIADETALLE WHERE CODESTADIA = @ESTADIA), @PRODUCTO, @STOCK, @CANTIDAD, @PRECIO, " &
            "@CANTIDAD * @PRECIO, @USUARIO, GETDATE())",
            "@CANTIDAD", cantidad, "@ESTADIA", codEstadia, "@PRODUCTO", codProducto, "@STOCK", codSucursalStock, "@PRECIO", precio, "@USUARIO", codUsuario)
    End Sub

    Public Function ObtenerDetalleConsumoEstadia(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT D.LINEA AS Linea, D.CODPRODUCTO AS CodProducto, RTRIM(P.CODIGOBARRA) AS CodigoBarra, RTRIM(P.DESPRODUCTO) AS Descripcion, " &
            "D.CANTIDAD AS Cantidad, D.PRECIO AS Precio, D.IMPORTE AS Importe, D.CODSUCURSALSTOCK AS CodSucursalStock " &
            "FROM ESTADIADETALLE D LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODESTADIA = @ESTADIA ORDER BY D.LINEA", "@ESTADIA", codEstadia)
    End Function

#End Region

#Region "Cobro"

    ''' <summary>
    ''' The kinds of payment (TIPOFORMACOBRO).
    ''' </summary>
    Public Function ObtenerFormasCobro() As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODFORCOBRO, RTRIM(DESFORCOBRO) AS DESFORCOBRO FROM TIPOFORMACOBRO ORDER BY DESFORCOBRO")
    End Function

    ''' <summary>
    ''' Adds a payment to the stay, as its next line.
    ''' </summary>
    Public Sub AgregarFormaCobroPendiente(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long, ByVal codForCobro As Long, ByVal codMoneda As Long,
                                          ByVal cotizacion1 As Decimal, ByVal cotizacion2 As Decimal, ByVal importe As Decimal, ByVal codUsuario As Long)
        SentTablas.Consulta.Ejecutar("INSERT INTO ESTADIACOBRO (CODESTADIA, LINEA, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, CODUSUARIO, FECGRA) " &
            "VALUES (@ESTADIA, (SELECT ISNULL(MAX(LINEA), 0) + 1 FROM ESTADIACOBRO WHERE CODESTADIA = @ESTADIA), @FORMA, @MONEDA, @COTIZACION1, @COTIZACION2, @IMPORTE, " &
            "@USUARIO, GETDATE())", "@ESTADIA", codEstadia, "@FORMA", codForCobro, "@MONEDA", codMoneda, "@COTIZACION1", cotizacion1, "@COTIZACION2", cotizacion2,
            "@IMPORTE", importe, "@USUARIO", codUsuario)
    End Sub

    ''' <summary>
    ''' False when the stay has no such line.
    ''' </summary>
    Public Function EliminarFormaCobroPendiente(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long, ByVal linea As Long) As Boolean
        Return SentTablas.Consulta.Ejecutar("DELETE FROM ESTADIACOBRO WHERE CODESTADIA = @ESTADIA AND LINEA = @LINEA", "@ESTADIA", codEstadia, "@LINEA", linea) > 0
    End Function

    Public Function ObtenerFormasCobroPendientes(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codEstadia As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT C.LINEA, C.CODFORCOBRO AS CodFormaCobro, RTRIM(T.DESFORCOBRO) AS FormaCobro, C.IMPORTE AS Importe " &
            "FROM ESTADIACOBRO C LEFT JOIN TIPOFORMACOBRO T ON T.CODFORCOBRO = C.CODFORCOBRO WHERE C.CODESTADIA = @ESTADIA ORDER BY C.LINEA", "@ESTADIA", codEstadia)
    End Function

    ''' <summary>
    ''' The branch's sales paid in part by card (TIPOFORMACOBRO.NUMFORCOBRO 'TAR') whose card data
    ''' (CAJATARJETAS) is still missing, with the customer and the room of the stay they bill.
    ''' </summary>
    Public Function ObtenerVentasTarjetaPendientes(ByVal codEmpresa As Long, ByVal codSucursal As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT V.CODVENTA, RTRIM(V.NUMVENTA) AS NUMVENTA, V.FECHAVENTA, FC.CODINGRESO, FC.CODFORMACOBRO, FC.CODFORCOBRO, " &
            "LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, " &
            "RTRIM(TF.DESFORCOBRO) AS DESFORCOBRO, FC.IMPORTE, FC.CODMONEDA, FC.COTIZACION1, FC.COTIZACION2, RTRIM(H.NUMHABITACION) AS DESHABITACION " &
            "FROM VENTAS V INNER JOIN CAJAFACTURASCOBRADAS CFC ON CFC.CODVENTA = V.CODVENTA INNER JOIN CAJAFORMACOBRO FC ON FC.CODINGRESO = CFC.CODINGRESO " &
            "INNER JOIN TIPOFORMACOBRO TF ON TF.CODFORCOBRO = FC.CODFORCOBRO LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN HABITACION H ON H.CODHABITACION = V.CODHABITACION " &
            "WHERE V.CODEMPRESA = @EMPRESA AND V.CODSUCURSAL = @SUCURSAL AND RTRIM(TF.NUMFORCOBRO) = 'TAR' " &
            "AND NOT EXISTS (SELECT 1 FROM CAJATARJETAS CT WHERE CT.CODINGRESO = FC.CODINGRESO AND CT.CODFORMACOBRO = FC.CODFORMACOBRO) " &
            "ORDER BY V.FECHAVENTA, V.NUMVENTA", "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal)
    End Function

    Public Function ObtenerTiposTarjeta(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODTARJETA, RTRIM(DESTARJETA) AS DESTARJETA FROM TIPOTARJETA WHERE CODEMPRESA = @EMPRESA ORDER BY DESTARJETA",
                                         "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' Records the card of a card payment (its type and voucher) with the payment's amount, currency
    ''' and rates. False when the payment has no such line or its card is already recorded.
    ''' </summary>
    Public Function InsertarDatosTarjetaPendiente(ByVal codIngreso As Long, ByVal codFormaCobro As Long, ByVal codTarjeta As Long, ByVal numVoucher As String) As Boolean
        Return SentTablas.Consulta.Ejecutar("INSERT INTO CAJATARJETAS (CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
            "SELECT FC.CODFORMACOBRO, FC.CODINGRESO, @TARJETA, @VOUCHER, FC.IMPORTE, 0, FC.CODMONEDA, FC.COTIZACION1, FC.COTIZACION2 FROM CAJAFORMACOBRO FC " &
            "WHERE FC.CODINGRESO = @INGRESO AND FC.CODFORMACOBRO = @FORMA AND NOT EXISTS " &
            "(SELECT 1 FROM CAJATARJETAS CT WHERE CT.CODINGRESO = FC.CODINGRESO AND CT.CODFORMACOBRO = FC.CODFORMACOBRO)",
            "@TARJETA", codTarjeta, "@VOUCHER", If(numVoucher, ""), "@INGRESO", codIngreso, "@FORMA", codFormaCobro) > 0
    End Function

#End Region

End Class
End Namespace
