Namespace Global.SentAuditoria

    ''' <summary>
    ''' Writes the audit rows: InsertarTabla into AUDITORIATABLAS and InsertarMovimiento into
    ''' AUDITORIAMOVIMIENTOS, on the caller's command and transaction, as Necesarios does.
    ''' </summary>
    Public Class Auditoria
        Inherits Global.Funcion.Necesarios

        ''' <summary>
        ''' The values passed as the insertar, modificar and eliminar flags.
        ''' </summary>
        Public Enum enumAcciones As Byte
            QUITAR = 0
            INSERTAR = 1
            MODIFICAR = 1
            ELIMINAR = 1
        End Enum

        Public Enum SiNo As Byte
            No = 0
            Si = 1
        End Enum

        Public Enum Tipo_Auditoria As Byte
            No_Inserto = 0
            Inserto = 1
            No_Actualizo = 0
            Actualizo = 1
            No_Borro = 0
            Borro = 1
        End Enum

    End Class

    ''' <summary>
    ''' The audit class under the name that some data classes give it.
    ''' </summary>
    Public Class TAuditoria
        Inherits Auditoria
    End Class

End Namespace
