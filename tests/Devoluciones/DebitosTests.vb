Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' Funcion.Funcion as the debit note screens call it first: the RUC's check digit that the customer's
''' box is validated with, and the dose of a vending machine's line that the counters are multiplied by.
''' </summary>
<Collection("DevolucionesDebitos")>
Public Class DebitosTests

    Private ReadOnly servidor As SqlServerFixture
    Private ReadOnly funcion As New Funcion.Funcion

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    <Fact>
    Public Sub UnRucValeConSuDigitoVerificadorYUnaCedulaSinEl()
        Assert.True(funcion.RucValido("1234567-9"))
        Assert.False(funcion.RucValido("1234567-8"))
        Assert.True(funcion.RucValido("1234567"))
        Assert.False(funcion.RucValido("12A4567"))
        Assert.False(funcion.RucValido(""))
    End Sub

    <Fact>
    Public Sub LaDosisDeUnaLineaDeLaMaquinaSaleDeSuDetalle()
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("DELETE FROM MAQUINADETALLE WHERE CODMAQUINA = 21; INSERT INTO MAQUINADETALLE (CODMAQUINA, CODLINEA, CANTIDAD) VALUES (21, '1', 7.5)", cnn).ExecuteNonQuery()
        End Using
        Assert.Equal(7.5, Val(funcion.cmdText(21, 1)))
        Assert.Equal("", funcion.cmdText(21, 2))
    End Sub

End Class
