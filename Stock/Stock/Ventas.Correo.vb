Namespace Stock
Partial Public Class Ventas

    ''' <summary>
    ''' Correo: the sale on screen, once the authority approved its electronic invoice, is mailed to
    ''' the customer through VentaDE.DocumentoAprobado (the mail that the start sets), as its copies
    ''' VentasSucursal and Devolucion_Telveza mail theirs.
    ''' </summary>
    Private Sub cmdenviarmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdenviarmail.Click
        Try
            If sentFuncion.Descripcion_Tabla("ESTADOSET", "VENTASDE", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "-----------", 1, EmpCodigo).ToLower = "aprobado" Then
                Mensaje("Se esta enviando el correo...")
                cmdenviarmail.Enabled = False
                Dim docDE As New FacturacionElectronica.VentaDE(EmpCodigo)
                docDE.DocumentoAprobado(sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "-----------", 1, EmpCodigo))
                cmdenviarmail.Enabled = True
            Else
                Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
            End If
        Catch ex As Exception
            cmdenviarmail.Enabled = True
            Mensaje(ex.Message)
        End Try
    End Sub

End Class
End Namespace
