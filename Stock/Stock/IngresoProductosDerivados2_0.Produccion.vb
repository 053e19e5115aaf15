Namespace Stock
''' <summary>
''' The by-products entry's fields that its files leave out, and its production lines (dtProduccion,
''' one a production order received) kept through LineasProduccion.
''' </summary>
Partial Public Class IngresoProductosDerivados2_0

    Private Enum Estados
        NoHay
    End Enum

    Dim dtCodigo, dtDescripcion, dtDatos As DataTable
    Dim Color1, Color2, usuario As String
    Dim decimales As Integer

    Public Sub New()
        InitializeComponent()
        MakeTableProduccion()
    End Sub

    Private Sub MakeDataStyleProduccion()
        LineasProduccion.Estilo(dgProduccion, Me.Width - 870)
    End Sub

    Public Sub AgregarNuevaProduccion()
        LineasProduccion.Limpiar(TextBox7, TextBox11, TextBox9, TextBox10, TxtMoneda3, TxtMoneda4, TxtMoneda5)
    End Sub

    ''' <summary>Adds the line typed (or changes the one chosen, EstadoDetalle 2) when it is complete.</summary>
    Public Sub AgregarProduccion()
        If Not LineasProduccion.Valida(TextBox7, TextBox11, TxtMoneda3, dtProduccion, EstadoDetalle = 2, WinPopup1) Then Exit Sub
        MakeDataSetProduccion()
        MakeDataStyleProduccion()
        dgProduccion.DataSource = dtProduccion
        AgregarNuevaProduccion()
        TextBox7.Focus()
    End Sub

    Private Sub EliminarDetalleProduccion()
        LineasProduccion.Eliminar(dtProduccion, Linea, "Ingreso de Productos Derivados")
        Linea = -1
        EstadoDetalle = 0
        Totales()
    End Sub

    Private Sub Totales()
        LineasProduccion.Totales(dtProduccion, TxtMoneda6, TxtMoneda7)
    End Sub

End Class
End Namespace
