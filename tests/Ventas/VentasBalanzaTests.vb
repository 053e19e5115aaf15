Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("VentasBalanzaUnif")>
Public Class VentasBalanzaUnifCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' SentVentas.Ventas.InsertarDeBalanza and DsRecorrerBalanza as the counter screens (VentasMinoristas2,
''' VentasMinoristas2015) first call them: the scale's ticket lines read from its file, one ticket (number,
''' date and time) under one code, read back with the product they weighed.
''' </summary>
<Collection("VentasBalanzaUnif")>
Public Class VentasBalanzaTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 2881) BEGIN " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, CODIGOORIGINAL, DESPRODUCTO) VALUES (2881, 1, '2881', '00281', 'QUESO') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, CODIGOORIGINAL, DESPRODUCTO) VALUES (2882, 1, '2882', '00282', 'JAMON') END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub LasLineasDeUnTicketSeLeenJuntasConSuProducto()
        Dim ticket As New DataTable("detTicket")
        For Each columna In {"Ticket", "CodigoOriginal", "Fecha", "Hora", "Vendedor", "Cantidad", "Precio", "Importe", "SucPertenece"}
            ticket.Columns.Add(columna, GetType(String))
        Next
        ticket.Rows.Add("77", "00281", "10/01/2024", "09:15", "3", "0.5", "40000", "20000", "1")
        ticket.Rows.Add("77", "00282", "10/01/2024", "09:15", "3", "0.25", "60000", "15000", "1")
        ticket.Rows.Add("78", "00281", "10/01/2024", "09:20", "3", "1.0", "40000", "40000", "1")
        Dim ventas As New SentVentas.Ventas
        Using New Cultura("es-PY")
            Assert.Equal(3, ventas.InsertarDeBalanza(ticket, 1, 1))
            Dim lineas = ventas.DsRecorrerBalanza("77", "10/01/2024", "09:15", 1, "1")
            Assert.Equal({"2881 QUESO 20000", "2882 JAMON 15000"},
                         lineas.Rows.Cast(Of DataRow).Select(Function(f) f("CODIGOBARRA") & " " & f("DESPRODUCTO") & " " & CInt(f("PESOTOTAL"))).OrderBy(Function(t) t).ToArray)
        End Using
        Dim funcion As New Funcion.Funcion
        Assert.Equal(1, CInt(funcion.Descripcion_Tabla("COUNT(DISTINCT CODTICKET)", "VENTASBALANZA", "NUMTICKET", "77", 1)))
        Assert.NotEqual(funcion.Descripcion_Tabla("MAX(CODTICKET)", "VENTASBALANZA", "NUMTICKET", "77", 1), funcion.Descripcion_Tabla("MAX(CODTICKET)", "VENTASBALANZA", "NUMTICKET", "78", 1))
    End Sub

End Class
