Imports EsquemasFacturacionElectronica

''' <summary>
''' The documents that went to the authority and wait for its final answer, gathered over the
''' tables of the kinds of document added (each answer table once).
''' </summary>
Public Class PendientesFE

    Private ReadOnly tablas As New List(Of DatosTabla)

    Public Sub AgregarTabla(ByVal datosTabla As DatosTabla)
        If Not tablas.Any(Function(t) String.Equals(t.nombreTablaDE, datosTabla.nombreTablaDE, StringComparison.OrdinalIgnoreCase)) Then tablas.Add(datosTabla)
    End Sub

    ''' <summary>
    ''' The pending documents of every table (CODIGO, CDC, NOMBRETABLA, CAMPODE), sent between desde
    ''' and hasta; Nothing leaves that end open.
    ''' </summary>
    Public Function CargarDatosAUT(ByVal desde As Object, ByVal hasta As Object) As DataTable
        Dim pendientes As New DataTable("Pendientes")
        For Each datosTabla As DatosTabla In tablas
            pendientes.Merge(Configuracion.dSource.GetPendientes(datosTabla, desde, hasta))
        Next
        Return pendientes
    End Function

End Class
