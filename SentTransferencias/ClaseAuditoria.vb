Namespace Global.SentAuditoria

    ''' <summary>
    ''' The insertar, modificar and eliminar flags that TransferenciasBalanceado.Insertar hands to
    ''' Auditoria.InsertarMovimiento: the row records an insert.
    ''' </summary>
    Public Class ClaseAuditoria

        Public Enum SModulos As Byte
            Transferencias = 1
        End Enum

        Public Enum SValForm As Byte
            Panel = 0
        End Enum

        Public Enum SIniVal As Byte
            Vacio = 0
        End Enum

    End Class

End Namespace
