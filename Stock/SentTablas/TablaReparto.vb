Namespace SentTablas
''' <summary>
''' The data class of the delivery tables' screens (routes, delivery states): tables shaped as
''' TablaSimple's, which these screens read as DataSets (table "Table") and delete by code alone.
''' </summary>
Public MustInherit Class TablaReparto
    Private ReadOnly tabla As Catalogo

    Protected Sub New(ByVal nombreTabla As String, ByVal sufijo As String, ByVal nombreAuditoria As String)
        tabla = New Catalogo(nombreTabla, sufijo, nombreAuditoria)
    End Sub

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return EnDataSet(tabla.Codigos(codEmpresa))
    End Function

    ''' <summary>
    ''' The company is not needed to find the row: its code is unique in the table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal codEmpresa As Long) As DataSet
        Return EnDataSet(tabla.Descripcion(codigo))
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Insertar(numero, descripcion, codUsuario, codEmpresa)
    End Function

    ''' <summary>
    ''' The screens pass no number on a change, so the audit row carries the code.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Modificar(codigo, CStr(codigo), descripcion, codUsuario, codEmpresa)
    End Function

    Public Function Eliminar(ByVal codigo As Long) As Boolean
        Return tabla.Eliminar(codigo)
    End Function

    Private Shared Function EnDataSet(ByVal dt As DataTable) As DataSet
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        Return ds
    End Function
End Class
End Namespace
