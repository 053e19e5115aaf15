Namespace SentIngresoVehiculos
''' <summary>
''' The vehicles that come in at the gate (VEHICULOPORTERO) of the IngresoVehiculos screen: the
''' plate (NUMCHAPA) with the vehicle's type, colour and brand.
''' </summary>
Public Class IngresoVehiculos
    Private Const NOMBRE As String = "Ingreso de Vehiculos"

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODVEHICULOPORTERO FROM VEHICULOPORTERO WHERE CODEMPRESA = @EMPRESA ORDER BY CODVEHICULOPORTERO", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The plate and the number and description of the type, colour and brand; LEFT JOINs keep a
    ''' vehicle whose type, colour or brand is gone.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(VP.NUMCHAPA) AS NUMCHAPA, " &
            "VP.CODTIPOVEHICULO, RTRIM(TV.NUMTIPOVEHICULO) AS NUMTIPOVEHICULO, RTRIM(TV.DESTIPOVEHICULO) AS DESTIPOVEHICULO, " &
            "VP.CODCOLORVEHICULO, RTRIM(CV.NUMCOLORVEHICULO) AS NUMCOLORVEHICULO, RTRIM(CV.DESCOLORVEHICULO) AS DESCOLORVEHICULO, " &
            "VP.CODMARCAVEHICULO, RTRIM(MV.NUMMARCAVEHICULO) AS NUMMARCAVEHICULO, RTRIM(MV.DESMARCAVEHICULO) AS DESMARCAVEHICULO " &
            "FROM VEHICULOPORTERO VP LEFT JOIN TIPOVEHICULO TV ON TV.CODTIPOVEHICULO = VP.CODTIPOVEHICULO " &
            "LEFT JOIN COLORVEHICULO CV ON CV.CODCOLORVEHICULO = VP.CODCOLORVEHICULO " &
            "LEFT JOIN MARCAVEHICULO MV ON MV.CODMARCAVEHICULO = VP.CODMARCAVEHICULO " &
            "WHERE VP.CODVEHICULOPORTERO = @CODIGO", "@CODIGO", codigo)
    End Function

    Public Function Insertar(ByVal numeroChapa As String, ByVal codTipoVehiculo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codColorVehiculo As Long, ByVal codMarcaVehiculo As Long) As Boolean
        Dim sql As String = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODVEHICULOPORTERO), 0) + 1 FROM VEHICULOPORTERO) " &
            "INSERT INTO VEHICULOPORTERO (CODVEHICULOPORTERO, NUMCHAPA, CODTIPOVEHICULO, CODCOLORVEHICULO, CODMARCAVEHICULO, CODUSUARIO, CODEMPRESA, FECGRA) " &
            "VALUES (@CODIGO, @CHAPA, @TIPO, @COLOR, @MARCA, @USUARIO, @EMPRESA, GETDATE())"
        Return SentTablas.Consulta.Grabar(NOMBRE, numeroChapa, "", SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa, sql,
            "@CHAPA", If(numeroChapa, ""), "@TIPO", codTipoVehiculo, "@COLOR", codColorVehiculo, "@MARCA", codMarcaVehiculo, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numeroChapa As String, ByVal codTipoVehiculo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codColorVehiculo As Long, ByVal codMarcaVehiculo As Long) As Boolean
        Dim sql As String = "UPDATE VEHICULOPORTERO SET NUMCHAPA = @CHAPA, CODTIPOVEHICULO = @TIPO, CODCOLORVEHICULO = @COLOR, CODMARCAVEHICULO = @MARCA, " &
            "CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODVEHICULOPORTERO = @CODIGO"
        Return SentTablas.Consulta.Grabar(NOMBRE, numeroChapa, "", SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa, sql,
            "@CHAPA", If(numeroChapa, ""), "@TIPO", codTipoVehiculo, "@COLOR", codColorVehiculo, "@MARCA", codMarcaVehiculo, "@USUARIO", codUsuario, "@CODIGO", codigo)
    End Function

    ''' <summary>
    ''' The row goes by its code; the colour, type and brand that the screen passes are not needed.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numeroChapa As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codColorVehiculo As Long, ByVal codTipoVehiculo As Long, ByVal codMarcaVehiculo As Long) As Boolean
        Return SentTablas.Consulta.Grabar(NOMBRE, numeroChapa, "", SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
            "DELETE FROM VEHICULOPORTERO WHERE CODVEHICULOPORTERO = @CODIGO", "@CODIGO", codigo)
    End Function
End Class
End Namespace
