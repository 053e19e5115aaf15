Namespace Stock
Partial Public Class MovimientoHabitacion
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        ' These fields are set before InitializeComponent so that any event handler fired while
        ' the designer code builds the controls already sees them.
        sentMovimiento = New SentMovimientoHabitacion.MovimientoHabitacion()
        CargarDatos = True
        sentFuncion = New Funcion.Funcion()
        ' The D suffix makes this zero a Decimal literal.
        control = 0D

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier Inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer.
        If disposing Then
            ' components stays Nothing when the designer adds no component that needs disposing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Always called, whatever disposing is, so the base form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
End Namespace
