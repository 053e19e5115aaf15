' Handles two sale-point buttons: one awaits Anular2, the other resends an approved sale to the
' shopping API.
Imports Funcion.Funcion
Imports System.Drawing.Printing
Imports stock.sentCFnoFisicaDevTickerera
Imports FacturacionElectronica
Imports System.Web.Script.Serialization
Imports APIShopping
Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    Private Async Sub cmdAnular_Click(sender As Object, e As EventArgs) Handles cmdAnular.Click
        ' Disabled before the await so repeated clicks cannot start Anular2 again mid-run; nothing
        ' here re-enables it.
        cmdAnular.Enabled = False
        Await Anular2()
        'aqui estaba el origen del duplicado
    End Sub
    Private Async Sub btnReenviarWebService_Click(sender As Object, e As EventArgs) Handles btnReenviarWebService.Click
        ' Continues only when the stored status, uppercased, equals APROBADO; any other value
        ' shows the message instead.
        If sentFuncion.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & CLng(Val(TextBox1.Text)) & " -------", TextBox1.Text, Principal.EmpCodigo).ToUpper() = "APROBADO" Then
            Dim facturaElect As IDocumentoElectronico
            facturaElect = New VentaDE(CShort(Principal.EmpCodigo))
            ' An empty base URL skips sending entirely.
            If APIShopping.APIShopping.baseUrl <> "" Then
                Await sentAPIShopping.EnviarAPIShopping(TextBox1.Text, "FACT")
            End If
        Else
            Mensaje("El comprobante aún no esta con un estado APROBADO, intente reenviarlo una vez que esté aprobado")
        End If
    End Sub
End Class
End Namespace
