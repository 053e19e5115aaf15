Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("Inventario")>
Public Class InventarioColeccion
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The inventory rules that the screens E, I and L are the first to call: undoing a partial closing
''' (Eliminar Cierre de Inventario) and the counts of a branch's inventory opening (Inventario Vital).
''' </summary>
<Collection("Inventario")>
Public Class InventarioTests
    Private ReadOnly db As SqlServerFixture

    Public Sub New(ByVal db As SqlServerFixture)
        Me.db = db
    End Sub

    Private Function Sql(ByVal texto As String) As Object
        Using cnn As New SqlConnection(db.ConnectionString)
            cnn.Open()
            Return New SqlCommand(texto, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub EliminarCierreParcialDevuelveElStockDeSusAjustesYReabreElConteo()
        ' A partial closing of the 2nd of March left the stock at 13: its adjustment added 3 to 10.
        Sql("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (22001, 1, 13), (22002, 1, 4) " &
            "INSERT INTO AJUSTE (CODAJUSTE, CODEMPRESA, CODSUCURSAL, NUMAJUSTE, FECHAAJUSTE, TIPOAJUSTE, ESTADO) VALUES (22001, 1, 1, 'A1', '2024-03-02', 1, 1), (22002, 1, 1, 'A2', '2024-03-02', 2, 1) " &
            "INSERT INTO AJUSTEDETALLE (CODAJUSTE, LINEANUMERO, CODPRODUCTO, CANTIDADAJUSTE) VALUES (22001, 1, 22001, 3), (22002, 1, 22002, 1) " &
            "INSERT INTO INVENTARIO (CODINVENTARIO, CODEMPRESA, CODSUCURSAL, FECHAINVENTARIO, TIPOINVENTARIO, ESTADO) VALUES (22001, 1, 1, '2024-03-02', 0, 1) " &
            "INSERT INTO INVENTARIODIFERENCIA (CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, TIPOINVENTARIO) VALUES (22001, 1, 22001, '2024-03-02', 0)")
        Using New Cultura("es-PY")
            Assert.True(New QuaneRio.Inventario().EliminarCierreParcial(1, "02/03/2024", "01/01/1900", 1, 1))
        End Using
        ' The positive adjustment is taken back, the negative one given back; both are gone.
        Assert.Equal(10D, CDec(Sql("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 22001")))
        Assert.Equal(5D, CDec(Sql("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 22002")))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM AJUSTE WHERE CODAJUSTE IN (22001, 22002)")))
        Assert.Equal(0, CInt(Sql("SELECT ESTADO FROM INVENTARIO WHERE CODINVENTARIO = 22001")))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM INVENTARIODIFERENCIA WHERE CODDIFERENCIA = 22001")))
    End Sub

    ''' <summary>
    ''' Movimientos > Inventario: a count of one product saved reloads the screen; Nuevo then takes a line
    ''' again and the second count is saved too.
    ''' </summary>
    <Fact>
    Public Sub Inventario_TrasGrabarUnConteoNuevoAgregaLineasOtraVez()
        Sql("IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 1) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1) " &
            "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (1, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 1, 1) " &
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, ULTIMOCOSTO, PRODUCTOACTIVO) VALUES (22201, 1, '22201', 'YERBA', 1, 1000, 1) " &
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (22201, 1, 'INV22', 'INVENTARIO', 0) " &
            "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) VALUES ('001', 1, 1, 22201, 1, 9999999, 0, '')")
        Dim evento = Sub(c As Control, metodo As String) GetType(Control).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("InventarioToolStripMenuItem"), Stock.Inventario)
            Sesion.Cerrar(Sub()
                              For i = 1 To 2
                                  f.cmdNuevo.PerformClick()
                                  f.TextBox3.Text = "INV22" : evento(f.TextBox3, "OnValidated")
                                  f.TextBox9.Text = "22201" : evento(f.TextBox9, "OnValidated")
                                  f.txtFocus.Text = "linea" : evento(f.txtFocus, "OnGotFocus")
                                  f.cmdGrabar.PerformClick()
                              Next
                          End Sub)
            Stock.Principal.MDI.Dispose()
        End Using
        Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM INVENTARIO WHERE CODCOMPROBANTE = 22201")))
    End Sub

End Class
