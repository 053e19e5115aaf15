Namespace SentMarca
''' <summary>
''' The reasons (MOTIVO) of the Motivo screen, each with the reason of the electronic-document
''' catalogue that it stands for (CODMOTIVOEMISION, 0 when none). The screen deletes a reason with
''' no user for an audit row.
''' </summary>
Public Class Marca
    Private ReadOnly motivo As New SentTablas.Catalogo("MOTIVO", "MOTIVO", "Motivo")

    Public Function DsRecorrerCodigoM(ByVal codEmpresa As Long) As DataSet
        Return SentTablas.TablaDatos.Conjunto(motivo.Codigos(codEmpresa))
    End Function

    Public Function DsRecorrerDescripcionM(ByVal codigo As Long, ByVal codEmpresa As Long) As DataSet
        Return SentTablas.TablaDatos.Conjunto(motivo.Descripcion(codigo, "ISNULL(CODMOTIVOEMISION, 0) AS CODMOTIVOEMISION"))
    End Function

    Public Function InsertarMotivo(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codMotivoEmision As Object) As Boolean
        Return motivo.Insertar(numero, descripcion, codUsuario, codEmpresa, "CODMOTIVOEMISION", codMotivoEmision)
    End Function

    Public Function ModificarMotivo(ByVal codigo As Long, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codMotivoEmision As Object) As Boolean
        Return motivo.Modificar(codigo, CStr(codigo), descripcion, codUsuario, codEmpresa, "CODMOTIVOEMISION", codMotivoEmision)
    End Function

    Public Function EliminarMotivo(ByVal codigo As String) As Boolean
        Return motivo.Eliminar(CLng(Val(codigo)))
    End Function
End Class
End Namespace
