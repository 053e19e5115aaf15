''' <summary>
''' Hands out short sequential codes: a process-wide counter is incremented under a lock, written in
''' uppercase base 36 and left-padded to three characters, so the 37th call gives "011". After 46655
''' ("ZZZ") codes grow past three characters.
''' </summary>
Public Class GeneradorCodigoCorto
    Private Const base36 As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Private Shared contador As Long = 0

    Public Shared Function Siguiente() As String
        SyncLock GetType(GeneradorCodigoCorto)
            contador += 1
            Dim num = contador
            Dim codigo = ConvertirBase36(num)
            Return codigo.PadLeft(3, "0"c)
        End SyncLock
    End Function

    Private Shared Function ConvertirBase36(valor As Long) As String
        Dim resultado = ""
        While valor > 0
            resultado = base36(CInt(valor Mod 36)) & resultado
            valor = valor \ 36
        End While
        Return resultado
    End Function
End Class
