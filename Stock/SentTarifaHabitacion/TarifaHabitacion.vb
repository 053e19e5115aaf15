Namespace SentTarifaHabitacion
''' <summary>
''' The room rates of the motel (TARIFAHABITACION) of the TarifadeHabitaciones screen: per room type,
''' the minutes of the base time (TIEMPOBASE), of the promotional base time
''' (TIEMPOBASEPROMOCIONAL) and of each extra period (TIEMPOADICIONAL). Their prices by day and
''' hour are the rate's lines (SentTarifaHabitacionDetalle). The screen hands the rate's code over as
''' the text of its box, which is empty when there is none.
''' </summary>
Public Class TarifaHabitacion
    Private Const NOMBRE As String = "Tarifa de Habitaciones"

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODTARIFAHABITACION, CODTIPOHABITACION FROM TARIFAHABITACION WHERE CODEMPRESA = @EMPRESA ORDER BY CODTARIFAHABITACION",
                                         "@EMPRESA", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codTarifa As String, ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT TAH.TIEMPOBASE, TAH.TIEMPOBASEPROMOCIONAL, TAH.TIEMPOADICIONAL, RTRIM(TH.NUMTIPOHABITACION) AS NUMTIPOHABITACION, " &
            "RTRIM(TH.DESTIPOHABITACION) AS DESTIPOHABITACION FROM TARIFAHABITACION TAH LEFT JOIN TIPOHABITACION TH ON TH.CODTIPOHABITACION = TAH.CODTIPOHABITACION " &
            "WHERE TAH.CODTARIFAHABITACION = @TARIFA AND TAH.CODEMPRESA = @EMPRESA", "@TARIFA", CLng(Val(codTarifa)), "@EMPRESA", codEmpresa)
    End Function

    Public Function Insertar(ByVal tiempoBase As String, ByVal tiempoAdicional As String, ByVal tiempoPromocional As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                             ByVal codTipoHabitacion As Long, ByVal codSucursal As Long) As Boolean
        Dim sql As String = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODTARIFAHABITACION), 0) + 1 FROM TARIFAHABITACION) " &
            "INSERT INTO TARIFAHABITACION (CODTARIFAHABITACION, CODTIPOHABITACION, TIEMPOBASE, TIEMPOBASEPROMOCIONAL, TIEMPOADICIONAL, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA) " &
            "VALUES (@CODIGO, @TIPO, @BASE, @PROMOCIONAL, @ADICIONAL, @SUCURSAL, @USUARIO, @EMPRESA, GETDATE())"
        Return SentTablas.Consulta.Grabar(NOMBRE, CStr(codTipoHabitacion), tiempoBase & " / " & tiempoAdicional, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa, sql,
            "@TIPO", codTipoHabitacion, "@BASE", CLng(Val(tiempoBase)), "@PROMOCIONAL", CLng(Val(tiempoPromocional)), "@ADICIONAL", CLng(Val(tiempoAdicional)),
            "@SUCURSAL", codSucursal, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

    Public Function Modificar(ByVal codTarifa As String, ByVal codTipoHabitacion As Long, ByVal tiempoBase As String, ByVal tiempoPromocional As String, ByVal tiempoAdicional As String,
                              ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codUsuario As Long) As Boolean
        Dim sql As String = "UPDATE TARIFAHABITACION SET CODTIPOHABITACION = @TIPO, TIEMPOBASE = @BASE, TIEMPOBASEPROMOCIONAL = @PROMOCIONAL, TIEMPOADICIONAL = @ADICIONAL, " &
            "CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODTARIFAHABITACION = @TARIFA AND CODEMPRESA = @EMPRESA"
        Return SentTablas.Consulta.Grabar(NOMBRE, codTarifa, tiempoBase & " / " & tiempoAdicional, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa, sql,
            "@TIPO", codTipoHabitacion, "@BASE", CLng(Val(tiempoBase)), "@PROMOCIONAL", CLng(Val(tiempoPromocional)), "@ADICIONAL", CLng(Val(tiempoAdicional)),
            "@USUARIO", codUsuario, "@TARIFA", CLng(Val(codTarifa)), "@EMPRESA", codEmpresa)
    End Function

    Public Function Eliminar(ByVal codTarifa As String, ByVal codTipoHabitacion As Long, ByVal tiempoBase As String, ByVal tiempoPromocional As String, ByVal tiempoAdicional As String,
                             ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codUsuario As Long) As Boolean
        Return SentTablas.Consulta.Grabar(NOMBRE, codTarifa, tiempoBase & " / " & tiempoAdicional, SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
            "DELETE FROM TARIFAHABITACION WHERE CODTARIFAHABITACION = @TARIFA AND CODEMPRESA = @EMPRESA", "@TARIFA", CLng(Val(codTarifa)), "@EMPRESA", codEmpresa)
    End Function
End Class
End Namespace
