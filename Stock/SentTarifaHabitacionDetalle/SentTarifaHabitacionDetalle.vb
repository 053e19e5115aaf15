Namespace SentTarifaHabitacionDetalle
''' <summary>
''' The lines of a room rate (TARIFAHABITACIONDETALLE) of the TarifadeHabitaciones screen: per day
''' (DIAS) and range of hours, the base price of the stay, the price of each extra period, of an
''' overnight stay (PRECIODORMIDA) and of a morning stay (PRECIOMATINAL). A rate's lines are
''' numbered (LINEA) from 1. The hours are kept as the screen writes them (its long time format);
''' the amounts come as the screen's invariant texts.
''' </summary>
Public Class SentTarifaHabitacionDetalle
    Private Const NOMBRE As String = "Tarifa de Habitaciones Detalle"

    ''' <summary>
    ''' The rate's lines in the order of the screen's grid columns, in table "Resultado" (the grid's
    ''' style maps that name).
    ''' </summary>
    Public Function CargarDetTarifaHabitacion(ByVal codEmpresa As Long, ByVal codTarifa As String, ByVal codSucursal As Long) As DataTable
        Dim dt As DataTable = SentTablas.Consulta.Tabla("SELECT RTRIM(D.NUMDIA) AS NUMDIA, RTRIM(D.DESDIA) AS DESDIA, RTRIM(T.HORADESDE) AS HORADESDE, " &
            "RTRIM(T.HORAHASTA) AS HORAHASTA, T.PRECIOBASE, T.PRECIOADICIONAL, T.CODDIA, T.PRECIODORMIDA, T.PRECIOMATINAL, T.LINEA " &
            "FROM TARIFAHABITACIONDETALLE T INNER JOIN DIAS D ON D.CODDIA = T.CODDIA " &
            "WHERE T.CODTARIFAHABITACION = @TARIFA AND T.CODEMPRESA = @EMPRESA ORDER BY T.LINEA", "@TARIFA", CLng(Val(codTarifa)), "@EMPRESA", codEmpresa)
        dt.TableName = "Resultado"
        Return dt
    End Function

    Public Function Insertar(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codTarifa As String, ByVal codDia As Long, ByVal horaDesde As String, ByVal horaHasta As String,
                             ByVal precioBase As String, ByVal precioAdicional As String, ByVal codUsuario As Long, ByVal precioDormida As String, ByVal precioMatinal As String) As Boolean
        Dim sql As String = "DECLARE @LINEA AS NUMERIC(18) SET @LINEA = (SELECT ISNULL(MAX(LINEA), 0) + 1 FROM TARIFAHABITACIONDETALLE WHERE CODTARIFAHABITACION = @TARIFA) " &
            "INSERT INTO TARIFAHABITACIONDETALLE (CODTARIFAHABITACION, LINEA, CODDIA, HORADESDE, HORAHASTA, PRECIOBASE, PRECIOADICIONAL, PRECIODORMIDA, PRECIOMATINAL, " &
            "CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA) VALUES (@TARIFA, @LINEA, @DIA, @DESDE, @HASTA, @BASE, @ADICIONAL, @DORMIDA, @MATINAL, @SUCURSAL, @USUARIO, @EMPRESA, GETDATE())"
        Return SentTablas.Consulta.Grabar(NOMBRE, codTarifa, horaDesde & " - " & horaHasta, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa, sql,
            Valores(codTarifa, codDia, horaDesde, horaHasta, precioBase, precioAdicional, precioDormida, precioMatinal, codUsuario, codEmpresa, "@SUCURSAL", codSucursal))
    End Function

    Public Function Modificar(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codTarifa As String, ByVal codDia As Long, ByVal linea As Long, ByVal horaDesde As String, ByVal horaHasta As String,
                              ByVal precioBase As String, ByVal precioAdicional As String, ByVal codUsuario As Long, ByVal precioDormida As String, ByVal precioMatinal As String) As Boolean
        Dim sql As String = "UPDATE TARIFAHABITACIONDETALLE SET CODDIA = @DIA, HORADESDE = @DESDE, HORAHASTA = @HASTA, PRECIOBASE = @BASE, PRECIOADICIONAL = @ADICIONAL, " &
            "PRECIODORMIDA = @DORMIDA, PRECIOMATINAL = @MATINAL, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            "WHERE CODTARIFAHABITACION = @TARIFA AND LINEA = @LINEA AND CODEMPRESA = @EMPRESA"
        Return SentTablas.Consulta.Grabar(NOMBRE, codTarifa, horaDesde & " - " & horaHasta, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa, sql,
            Valores(codTarifa, codDia, horaDesde, horaHasta, precioBase, precioAdicional, precioDormida, precioMatinal, codUsuario, codEmpresa, "@LINEA", linea))
    End Function

    ''' <summary>
    ''' Deletes the line; the day, hours and prices that the screen passes go to the audit.
    ''' </summary>
    Public Function Eliminar(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codTarifa As String, ByVal codDia As Long, ByVal horaDesde As String,
                             ByVal horaHasta As String, ByVal precioBase As String, ByVal precioAdicional As String, ByVal precioDormida As String, ByVal linea As Long) As Boolean
        Return SentTablas.Consulta.Grabar(NOMBRE, codTarifa, horaDesde & " - " & horaHasta & " " & precioBase, SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
            "DELETE FROM TARIFAHABITACIONDETALLE WHERE CODTARIFAHABITACION = @TARIFA AND LINEA = @LINEA AND CODEMPRESA = @EMPRESA",
            "@TARIFA", CLng(Val(codTarifa)), "@LINEA", linea, "@EMPRESA", codEmpresa)
    End Function

    Private Shared Function Valores(ByVal codTarifa As String, ByVal codDia As Long, ByVal horaDesde As String, ByVal horaHasta As String, ByVal precioBase As String,
                                    ByVal precioAdicional As String, ByVal precioDormida As String, ByVal precioMatinal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                    ByVal nombre As String, ByVal valor As Long) As Object()
        Return {"@TARIFA", CLng(Val(codTarifa)), "@DIA", codDia, "@DESDE", If(horaDesde, ""), "@HASTA", If(horaHasta, ""),
                "@BASE", SentTablas.Consulta.Importe(precioBase), "@ADICIONAL", SentTablas.Consulta.Importe(precioAdicional),
                "@DORMIDA", SentTablas.Consulta.Importe(precioDormida), "@MATINAL", SentTablas.Consulta.Importe(precioMatinal),
                "@USUARIO", codUsuario, "@EMPRESA", codEmpresa, nombre, valor}
    End Function
End Class
End Namespace
