Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' The hidden timer form (FormTimer): an open quote with no sale gets its 24-hour notice once, one
''' with a sale gets the notice that closes its follow-up; the notices go to the day's log that
''' the quotes' daily mail lists.
''' </summary>
<CollectionDefinition("FormTimer")>
Public Class FormTimerCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("FormTimer")>
Public Class FormTimerTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            For Each codigo As Integer In {19101, 19102}
                Call New SqlCommand("DELETE FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & codigo, cnn).ExecuteNonQuery()
                Dim alta As New SqlCommand("INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, NUMPRESUPUESTO, " &
                    "FECHAPRESUPUESTO, FECGRA, CODCLIENTE, CODVENDEDOR, ESTADO, TOTALEXENTA, TOTALGRAVADA, TOTALDESCUENTO) VALUES (@C, 1, @C, @F, @F, 1, 1, 0, 100000, 50000, 5000)", cnn)
                alta.Parameters.AddWithValue("@C", codigo)
                alta.Parameters.AddWithValue("@F", Now.AddHours(-30))
                alta.ExecuteNonQuery()
            Next
            Call New SqlCommand("INSERT INTO VENTASPRESUPUESTO (CODVENTA, CODPRESUPUESTO) VALUES (19102, 19102)", cnn).ExecuteNonQuery()
        End Using
    End Sub

    Private Function Estado(ByVal codigo As Integer) As Integer
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return CInt(New SqlCommand("SELECT ESTADOCORREO FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & codigo, cnn).ExecuteScalar())
        End Using
    End Function

    <Fact>
    Public Sub ElPresupuestoRecibeSuAvisoUnaVez()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Using formulario As New FormTimer
                Dim tick = GetType(FormTimer).GetMethod("Timer1_Tick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Sesion.Cerrar(Sub() tick.Invoke(formulario, {Nothing, EventArgs.Empty}))
                Sesion.Cerrar(Sub() tick.Invoke(formulario, {Nothing, EventArgs.Empty}))
                Assert.Empty(Sesion.Mensajes)
            End Using
            Assert.Equal(1, Estado(19101))
            Assert.Equal(2, Estado(19102))
            Dim avisos = Principal.funcion.obtenermensajepre(Now.ToString("yyyy-MM-dd")).Rows.Cast(Of DataRow)
            Assert.Contains("NO SE HA REGISTRADO", CStr(avisos.Single(Function(f) CStr(f("NUMERO")).Trim = "19101")("MOVIMIENTO")))
            Assert.Contains("SE HA REGISTRADO actividad", CStr(avisos.Single(Function(f) CStr(f("NUMERO")).Trim = "19102")("MOVIMIENTO")))
            Assert.Equal("145.000", CStr(avisos.First()("MONTO")))
            Principal.MDI.Dispose()
        End Using
    End Sub

End Class
