Namespace stock
Partial Public Class PROCEDENCIA

    ''' <summary>The list of the origins (PROCEDENCIA), by number, in the report viewer.</summary>
    Private Sub infProcedencia()
        VerListado(informe.infProcedencia(1, "Listado de Procedencias"))
    End Sub

End Class
End Namespace
