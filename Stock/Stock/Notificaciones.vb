Namespace Stock
''' <summary>
''' Informes > Norvodor Movil > Notificación: the notifications the sellers sent from the mobile
''' (notificacionpresupuestoventa, counted by the orders' round screens), with seller, customer and
''' the kind of notification (Tipos de Notificaciones).
''' </summary>
Public Class Notificaciones
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Notificaciones")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT p.FECGRA AS Fecha, RTRIM(v.DESVENDEDOR) AS Vendedor, RTRIM(c.NUMCLIENTE) + ' | ' + RTRIM(c.APELLIDO) AS Cliente, " &
                                         "RTRIM(t.DESTIPONOTIFICACION) AS Notificacion FROM notificacionpresupuestoventa p JOIN VENDEDOR v ON v.CODVENDEDOR = p.CODVENDEDOR " &
                                         "JOIN CLIENTES c ON c.CODCLIENTE = p.CODCLIENTE LEFT JOIN TIPONOTIFICACION t ON t.CODTIPONOTIFICACION = p.CODTIPONOTIFICACION " &
                                         "WHERE p.FECGRA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA ORDER BY p.FECGRA", "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
