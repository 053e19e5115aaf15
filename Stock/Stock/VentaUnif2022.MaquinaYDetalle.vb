Namespace stock
''' <summary>
''' What the unified sales screen calls and its files do not hold: the machine whose voucher row
''' numbers the sale, and the sale's lines read for its search (as its copy loads them).
''' </summary>
Partial Public Class VentaUnif2022

    ''' <summary>The machine whose voucher row numbers the sale (IpMaquina2, the voucher's machine).</summary>
    Dim IpMaquinafinal As String

    ''' <summary>The lines of the sale shown (TxtCodventa), with what its returns gave back.</summary>
    Private Function CargarDetalleTask() As DataTable
        Return New SentDevolucion.Devolucion().verificarDevolucionesConAfecta(New Object() {TxtCodventa.Text})
    End Function

End Class
End Namespace
