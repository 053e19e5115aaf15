' Builds the return form by creating its helper objects, tables and data sets and setting its flag
' and codes before the controls are built, then frees designer components on dispose.
Namespace stock
Partial Public Class Devolucion_Telveza
    Inherits System.Windows.Forms.Form

    Public Sub New()
        sentFuncion = New Funcion.Funcion()
        sentfuncion2 = New Funcion.Cadenas()
        sentDevolucion = New SentDevolucion.Devolucion()
        sentVentas = New SentVentas.Ventas()
        sentIva = New SentIva.Iva()
        sentdetpc = New SentDetallePc.DetPc()
        Me.SentSaldoCliente = New SentSaldoCliente.SaldoCliente()
        Me.ZalroRex = New ZalroRex.Cobranzas()
        detPrecio = New System.Data.DataTable()
        myDataSet = New System.Data.DataSet("myDataSet")
        myDataSet2 = New System.Data.DataSet("myDataSet2")
        detDevolucion = New System.Data.DataTable("DevolucionDetalle")
        detPaganza = New System.Data.DataTable("PaganzaDetalle")
        ' The flag and codes are set before InitializeComponent, so they already hold their values
        ' while the controls are created.
        CargarDatos = True
        dsRecorrer = New System.Data.DataSet()
        dsMoverDevolucion = New System.Data.DataSet()
        drVentas = New System.Data.DataSet()
        CodModulo = 104
        CodSistemas = 2
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The components container may be Nothing, so it is checked before disposal.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is true.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
