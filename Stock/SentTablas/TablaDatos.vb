Namespace SentTablas
''' <summary>
''' The data class of a maintenance screen as TablaSimple's, for the screens that browse and bind a
''' DataSet (table "Table").
''' </summary>
Public MustInherit Class TablaDatos
    Inherits TablaSimple

    Protected Sub New(ByVal nombreTabla As String, ByVal sufijo As String, ByVal nombreAuditoria As String)
        MyBase.New(nombreTabla, sufijo, nombreAuditoria)
    End Sub

    Public Shadows Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return Conjunto(MyBase.DsRecorrerCodigo(codEmpresa))
    End Function

    Public Shadows Function DsRecorrerDescripcion(ByVal codigo As Long) As DataSet
        Return Conjunto(MyBase.DsRecorrerDescripcion(codigo))
    End Function

    Friend Shared Function Conjunto(ByVal tabla As DataTable) As DataSet
        Dim ds As New DataSet
        ds.Tables.Add(tabla)
        Return ds
    End Function
End Class
End Namespace
