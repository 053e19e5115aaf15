Namespace SentMesa
''' <summary>
''' A restaurant table's account as the table screens read it. A table is a customer; while it is
''' served it has an open estimate (PRESUPUESTOVENTAS with ESTADO 0) whose seller (CODVENDEDOR) is
''' the waiter and whose lines (PRESUPUESTOVENTASDETALLE) are what it ordered; a line that has been
''' invoiced carries its sale (CODVENTA). An estimate code of 0 means none: the answers are then
''' empty, zero or Nothing.
''' </summary>
Public Class Mesa

    ''' <summary>
    ''' The table's open estimate, or 0 when it has none.
    ''' </summary>
    Public Function getPresupuestoCodigo(ByVal codCliente As Long) As Long
        Return CLng(SentTablas.Consulta.Valor("SELECT ISNULL(MAX(CODPRESUPUESTO), 0) FROM PRESUPUESTOVENTAS WHERE ESTADO = 0 AND CODCLIENTE = @CLIENTE",
                                              "@CLIENTE", codCliente))
    End Function

    ''' <summary>
    ''' The waiter's name, or "" when there is none.
    ''' </summary>
    Public Function getMozo(ByVal codPresupuesto As Long) As String
        Return If(SentTablas.Consulta.Valor("SELECT RTRIM(V.DESVENDEDOR) FROM PRESUPUESTOVENTAS P INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR " &
                                            "WHERE P.CODPRESUPUESTO = @PRESUPUESTO", "@PRESUPUESTO", codPresupuesto), "").ToString()
    End Function

    ''' <summary>
    ''' When the table was opened: the estimate's date.
    ''' </summary>
    Public Function getTiempoInicial(ByVal codPresupuesto As Long) As Date
        Return Fecha("FECHAPRESUPUESTO", codPresupuesto)
    End Function

    ''' <summary>
    ''' When the table last ordered: the estimate's last write, which each order updates.
    ''' </summary>
    Public Function getTiempoUltimoConsumo(ByVal codPresupuesto As Long) As Date
        Return Fecha("FECGRA", codPresupuesto)
    End Function

    ''' <summary>
    ''' The total of all the lines ordered (quantity by price with tax).
    ''' </summary>
    Public Function getTotalConsumo(ByVal codPresupuesto As Long) As Decimal
        Return Total("", codPresupuesto)
    End Function

    ''' <summary>
    ''' The total of the lines not invoiced yet.
    ''' </summary>
    Public Function getTotalConsumoPendiente(ByVal codPresupuesto As Long) As Decimal
        Return Total(" AND CODVENTA IS NULL", codPresupuesto)
    End Function

    Private Shared Function Fecha(ByVal columna As String, ByVal codPresupuesto As Long) As Date
        Dim valor As Object = SentTablas.Consulta.Valor("SELECT " & columna & " FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = @PRESUPUESTO", "@PRESUPUESTO", codPresupuesto)
        If valor Is Nothing Then Return Nothing
        Return CDate(valor)
    End Function

    Private Shared Function Total(ByVal condicion As String, ByVal codPresupuesto As Long) As Decimal
        Return CDec(SentTablas.Consulta.Valor("SELECT ISNULL(SUM(CANTIDAD * PRECIOVENTABRUTO), 0) FROM PRESUPUESTOVENTASDETALLE WHERE CODPRESUPUESTO = @PRESUPUESTO" & condicion,
                                              "@PRESUPUESTO", codPresupuesto))
    End Function
End Class
End Namespace
