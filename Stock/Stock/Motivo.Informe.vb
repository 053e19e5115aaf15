Namespace stock
Partial Public Class Motivo

    ''' <summary>The list of the reasons (MOTIVOEMISION), by number, in the report viewer.</summary>
    Public Sub InformePlanModelo()
        VerListado(informe.infMotivo(1, "Listado de Motivos"))
    End Sub

End Class
End Namespace
