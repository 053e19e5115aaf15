Namespace Stock
Partial Public Class VentasSalon
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the sale screen. InitializeComponent must come first, because every later call works
    ''' on the controls it creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        MakeTableFpago()
        MakeTablePresupuestoVenta()
        MakeTableEnvase()
        limpiar()
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Panel1)
        Principal.AsignarEventos(Panel2)
        Principal.AsignarEventos(Panel4)

        Configuraciones()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing, so it is checked before disposal. Owned parts are released
        ' only when disposing is True, not when called from the finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the form still releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub


    ' Variables y Objetos
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    ' Variables generales
    Dim dtDatos As New DataTable
    Dim CargarDatos As Boolean = True
    Dim Sucursal As String = ""
    Public Ip As String = ""
    ''' <summary>
    ''' These three are created with the form's fields, which run before InitializeComponent. They
    ''' are not part of the designer layout.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda

End Class
End Namespace
