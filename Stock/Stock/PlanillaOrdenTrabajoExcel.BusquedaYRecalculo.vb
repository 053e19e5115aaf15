Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel

    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        Mensaje(mensaje_desplegar, WinPopup1)
    End Sub

    ''' <summary>An imported sheet (COMIBAN) picked by its operation number, year and month, and shown.</summary>
    Private Sub BuscarXNumero()
        Buscar_Tabla("COMIBAN C ", "C.ANHO ", "C.CODOPERACION", "C.CODOPERACION", "Buscar Datos Importados", "", "", "", "C.MES", "MES", "", "", "", "", "", "", "")
        If Campo_clave_tablas = 0 Then Exit Sub
        TextBox3.Text = Campo_clave_tablas
        AsignarDataBindsBuscar()
        CargarDatos = True
    End Sub

    ''' <summary>What is left to pay of the agent's line in the fields (apa): the invoice less the withholding, the discount, the advance and the fine, as a line's apagar is figured when it is authorized.</summary>
    Private Sub recalcula()
        apa = TxtMoneda5.ValorDecimal - TxtMoneda8.ValorDecimal - TxtMoneda6.ValorDecimal - TxtMoneda18.ValorDecimal - TxtMoneda19.ValorDecimal
    End Sub

End Class
End Namespace
