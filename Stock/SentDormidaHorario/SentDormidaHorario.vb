Namespace SentDormidaHorario
''' <summary>
''' The overnight hours of the motel (DORMIDAHORARIO) of the DormidaHorario screen: per day (DIAS),
''' the time from which (HORAINICIO) and until which (HORAFIN) a stay can go overnight, and ACTIVO
''' 1 while it is in use. The hours are kept as the screen writes them (its long time format).
''' </summary>
Public Class SentDormidaHorario
    Private Const NOMBRE As String = "Horario de Dormida"

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODDORMIDAHORARIO FROM DORMIDAHORARIO WHERE CODEMPRESA = @EMPRESA ORDER BY CODDORMIDAHORARIO", "@EMPRESA", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT DH.CODDIA, RTRIM(D.NUMDIA) AS NUMDIA, RTRIM(D.DESDIA) AS DESDIA, RTRIM(DH.HORAINICIO) AS HORAINICIO, " &
            "RTRIM(DH.HORAFIN) AS HORAFIN, DH.ACTIVO FROM DORMIDAHORARIO DH LEFT JOIN DIAS D ON D.CODDIA = DH.CODDIA " &
            "WHERE DH.CODDORMIDAHORARIO = @CODIGO", "@CODIGO", codigo)
    End Function

    Public Function Insertar(ByVal codDia As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal horaInicio As String, ByVal horaFin As String, ByVal activo As Long) As Boolean
        Dim sql As String = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODDORMIDAHORARIO), 0) + 1 FROM DORMIDAHORARIO) " &
            "INSERT INTO DORMIDAHORARIO (CODDORMIDAHORARIO, CODDIA, HORAINICIO, HORAFIN, ACTIVO, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA) " &
            "VALUES (@CODIGO, @DIA, @INICIO, @FIN, @ACTIVO, @SUCURSAL, @USUARIO, @EMPRESA, GETDATE())"
        Return SentTablas.Consulta.Grabar(NOMBRE, CStr(codDia), horaInicio & " - " & horaFin, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa, sql,
            "@DIA", codDia, "@INICIO", If(horaInicio, ""), "@FIN", If(horaFin, ""), "@ACTIVO", activo, "@SUCURSAL", codSucursal, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal horaInicio As String, ByVal horaFin As String, ByVal activo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codDia As Long) As Boolean
        Dim sql As String = "UPDATE DORMIDAHORARIO SET CODDIA = @DIA, HORAINICIO = @INICIO, HORAFIN = @FIN, ACTIVO = @ACTIVO, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            "WHERE CODDORMIDAHORARIO = @CODIGO"
        Return SentTablas.Consulta.Grabar(NOMBRE, CStr(codDia), horaInicio & " - " & horaFin, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa, sql,
            "@DIA", codDia, "@INICIO", If(horaInicio, ""), "@FIN", If(horaFin, ""), "@ACTIVO", activo, "@USUARIO", codUsuario, "@CODIGO", codigo)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal codDia As Long, ByVal horaInicio As String, ByVal horaFin As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar(NOMBRE, CStr(codDia), horaInicio & " - " & horaFin, SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
            "DELETE FROM DORMIDAHORARIO WHERE CODDORMIDAHORARIO = @CODIGO", "@CODIGO", codigo)
    End Function
End Class
End Namespace
