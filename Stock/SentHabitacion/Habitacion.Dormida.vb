Namespace SentHabitacion
''' <summary>The overnight stay ("dormida") of a room: its hours of the branch (DORMIDAHORARIO) and its start on the active stay.</summary>
Partial Public Class Habitacion

    ''' <summary>
    ''' Whether cuando falls on the day (NUMDIA, the day of the week counted from Sunday) and within
    ''' the hours (desde to hasta, a range that may pass midnight) given.
    ''' </summary>
    Private Shared Function EnHorario(ByVal numDia As Object, ByVal desde As Object, ByVal hasta As Object, ByVal cuando As DateTime) As Boolean
        Dim inicio, fin As DateTime
        If Val(numDia & "") <> Weekday(cuando, FirstDayOfWeek.Sunday) OrElse Not DateTime.TryParse(desde & "", inicio) OrElse Not DateTime.TryParse(hasta & "", fin) Then Return False
        Dim hora As TimeSpan = cuando.TimeOfDay
        If inicio.TimeOfDay <= fin.TimeOfDay Then Return hora >= inicio.TimeOfDay AndAlso hora <= fin.TimeOfDay
        Return hora >= inicio.TimeOfDay OrElse hora <= fin.TimeOfDay
    End Function

    ''' <summary>When the branch's active overnight hours that hold cuando end; Nothing when cuando is outside them.</summary>
    Public Function FinHorarioDormida(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal cuando As DateTime) As DateTime?
        Dim horario As DataRow = SentTablas.Consulta.Tabla("SELECT RTRIM(D.NUMDIA) AS NUMDIA, RTRIM(H.HORAINICIO) AS HORAINICIO, RTRIM(H.HORAFIN) AS HORAFIN " &
            "FROM DORMIDAHORARIO H INNER JOIN DIAS D ON D.CODDIA = H.CODDIA WHERE H.CODEMPRESA = @EMPRESA AND H.CODSUCURSAL = @SUCURSAL AND ISNULL(H.ACTIVO, 0) = 1",
            "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal).Rows.Cast(Of DataRow).FirstOrDefault(Function(f) EnHorario(f("NUMDIA"), f("HORAINICIO"), f("HORAFIN"), cuando))
        If horario Is Nothing Then Return Nothing
        Dim fin As DateTime = cuando.Date + DateTime.Parse(horario("HORAFIN").ToString()).TimeOfDay
        Return If(fin < cuando, fin.AddDays(1), fin)
    End Function

    ''' <summary>
    ''' The active stay becomes an overnight stay from now to fin, at the overnight price, keeping what
    ''' it had come to before (importePrevio); False when it had ended or already was one.
    ''' </summary>
    Public Function IniciarDormida(ByVal codEmpresa As Long, ByVal codEstadia As Long, ByVal fin As DateTime, ByVal precioDormida As Decimal, ByVal importePrevio As Decimal) As Boolean
        Return SentTablas.Consulta.Ejecutar("UPDATE ESTADIA SET DORMIDA = 1, FECHAINICIODORMIDA = GETDATE(), FECHAFINDORMIDA = @FIN, PRECIODORMIDAAPLICADO = @PRECIO, " &
            "IMPORTEPREVIODORMIDA = @PREVIO WHERE CODESTADIA = @ESTADIA AND CODEMPRESA = @EMPRESA AND FECHASALIDA IS NULL AND ISNULL(DORMIDA, 0) = 0",
            "@FIN", fin, "@PRECIO", precioDormida, "@PREVIO", importePrevio, "@ESTADIA", codEstadia, "@EMPRESA", codEmpresa) > 0
    End Function

End Class
End Namespace
