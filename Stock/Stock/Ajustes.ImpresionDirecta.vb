' Handles one part of the Ajustes form: it prints the current adjustment straight to a printer and
' moves keyboard focus around TextBox8. Button1 calls impresiondirecta. That method first finds
' the printer name through sentdetpc.Ultimo, then locates the application folder and fills an
' impAjuste report from infAjusteImpDirecta using the form's fields and detAjustes. It then prints
' the report and closes it. The other handlers are empty.
Imports System.Data.SqlClient
Imports SentDetallePc
Imports Funcion

Namespace stock
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    '-----------------------------

    Private Sub TxtMoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged
    End Sub
    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        impresiondirecta()
    End Sub

    ''' <summary>
    ''' Printing needs a successful printer lookup first. Any error after that lookup propagates up
    ''' to Button1_Click.
    ''' </summary>
    Private Sub impresiondirecta()

        ' Cleared first so a printer name from an earlier print can't carry over into this one.
        nomImpresora = ""
        Try
            ' A failure while looking up the printer is shown, and nothing is printed.
            dr = sentdetpc.Ultimo(CLng(TextBox3.Tag), IpMaquinaImp, EmpCodigo, SucCodigo)
            Try
                ' If several rows come back, the last one read sets the printer. If none come
                ' back, the name stays empty.
                While dr.Read()
                    nomImpresora = CStr(dr("impresora"))

                End While
            Catch aa As Exception
                Throw
            Finally
                ' The reader closes even when Read throws. The rethrow then lets the outer Catch
                ' report the error.
                dr.Close()
            End Try
        Catch ex1 As Exception
            Mensaje(ex1.Message)
            Exit Sub
        End Try

        Dim DsEntity As String
        Dim rsm As New Sistema
        Dim itemsBalance As New SentInformes.Informes

        DsEntity = rsm.AppPath(False)

        Try
            ' If the folder ends in "bin", the last four characters are dropped. For example,
            ' "C:\App\bin" becomes "C:\App".
            Dim str1 As String = DsEntity.Substring(DsEntity.Length - 3, 3)
            If str1 = "bin" Then 'sube al raiz si debug
                DsEntity = DsEntity.Substring(0, DsEntity.Length - 4)
            End If
        Finally
        End Try

        Dim Rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim archInforme As String
        Dim rutaInf As String
        '************************************************************************************
        archInforme = "impajuste"

        rutaInf = DsEntity
        rutaInf &= "\" & archInforme & ".rpt"

        Rpt = New impAjuste
        Try
            ' DsEntity now holds the full path of DsBalance.xsd, which infAjusteImpDirecta
            ' receives as its first argument.
            DsEntity &= "\DsBalance.xsd"
            Rpt.SetDataSource(itemsBalance.infAjusteImpDirecta(DsEntity, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox3.Text, TextBox4.Text, CLng(TextBox6.Tag), canDecimales, detAjustes, Label1.Text, TextBox5.Text, Label20.Text, TextBox6.Text, TextBox8.Text, Label29.Text))
            Rpt.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy; a start and end page of 0 prints every page.
            Rpt.PrintToPrinter(1, False, 0, 0)
        Finally
            ' The report is closed and disposed even when loading data or printing throws.
            Rpt.Close()
            Rpt.Dispose()
        End Try
        ' Reached only when printing succeeded.
        detAjustes.DefaultView.Sort = "Lin"
    End Sub
    ''' <summary>
    ''' Up moves focus back to TextBox5 and Down moves it on to TextBox7.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Enter (code 13) advances to TextBox7. A key with character code 0 is marked handled so
        ' it is discarded.
        Dim car As Int16 = CShort(Asc(e.KeyChar))

        If car = 13 Then 'preciona intro
            TextBox7.Focus()
        End If

        If car = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
End Class
End Namespace
