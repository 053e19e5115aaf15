' Prints the current sale's invoice three times through a Crystal report, loads the timbrado data
' for the voucher type, and handles the work-site (obra) field's keys, lookup and validation.
' traerdatosempresa fills Timbrado, HabTimbrado and the validity dates, which Impfactura2 passes
' to the report data source, so each print uses whatever values were loaded last. The obra field
' keeps the found code in TextBox26.Tag and its description in Label48, and every obra query is
' filtered by the client code in TextBox2.Tag.
Option Compare Text
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports SentInformes
Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies 1 and 2 go to nomImpresora and copy 3 to nomImpresora2. The report is rebuilt on each
    ''' pass because xx is also passed to the data source as the copy number. After the third copy
    ''' the sale is marked IMPRESO=1.
    ''' </summary>
    Public Sub Impfactura2(ByVal nomImpresora As String, ByVal nomImpresora2 As String)
        Dim path As String
        Dim reporte As String
        Dim sentInforme As New Informes
        Dim xx As Integer
        Dim sentFunciones As New Funcion.Sistema
        xx = 1
        Do
            path = sentFunciones.AppPath(False)

            Try
                ' When AppPath ends in "bin", the last four characters (separator plus "bin") are
                ' dropped, so the .rpt and .xsd are read from the parent folder. With no Catch, a
                ' path shorter than three characters still throws.
                Dim vd As String = path.Substring(path.Length - 3, 3)
                If vd = "bin" Then path = path.Substring(0, path.Length - 4)
            Finally
            End Try
            reporte = path
            reporte = reporte + "\impFacturaAutoimpresor.rpt"
            Dim rptdoc As New ReportDocument
            rptdoc.Load(reporte)
            path = path & "\DsBalance.xsd"
            rptdoc.SetDataSource(sentInforme.Impfacturaautoimpresorfinal2(path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, TextBox25.Text, sino, Timbrado, HabTimbrado, iniciovigencia, finvigencia, xx, TextBox20.Text))

            Select Case xx
                Case 1
                    rptdoc.PrintOptions.PrinterName = nomImpresora
                Case 2
                    rptdoc.PrintOptions.PrinterName = nomImpresora
                Case 3
                    rptdoc.PrintOptions.PrinterName = nomImpresora2
            End Select
            ' One uncollated copy; a page range of 0 to 0 prints all pages.
            rptdoc.PrintToPrinter(1, False, 0, 0)
            rptdoc.Close()
            rptdoc.Dispose()
            xx += 1
        Loop Until xx > 3
        ' CLng throws if TextBox1 does not hold a number, after all three copies have already
        ' printed.
        sentFuncion.ExecuteScalar("UPDATE VENTAS SET IMPRESO=1 where CODVENTA = " & CLng(TextBox1.Text) & " ")
    End Sub

    Public Sub traerdatosempresa()
        Try
            ' A code of 0 means the voucher type was not found. The user is warned and TextBox3 is
            ' cleared, but the method still queries Ultimo with 0.
            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, True)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
            dr = sentdetpc.Ultimo(codcompro, IpMaquina2, EmpCodigo, SucCodigo)
            Try
                ' If several rows come back, the last row's values are kept. Read errors are
                ' swallowed, which leaves the earlier values in place.
                Do While dr.Read()
                    Timbrado = dr.Item("NROTIMBRADO")
                    HabTimbrado = dr.Item("HABTIMBRADO")
                    iniciovigencia = dr.Item("FECHAVALIDEZINICIO")
                    finvigencia = dr.Item("FECHAVALIDEZFIN")
                Loop
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub


    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim intasc As Short
        intasc = Asc(e.KeyChar)
        ' Enter (13) moves to the next field. "*" (42) opens the obra search, limited to the
        ' client in TextBox2.Tag.
        If intasc = 13 Then TextBox7.Focus()
        If intasc = 42 Then
            Buscar_Tabla_Ultimo("OBRA", "DESOBRA", "CODOBRA", "NUMOBRA", "Buscar Obra de Cliente", "CODCLIENTE = " & TextBox2.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Only a key other than "0" is copied into the field.
            If Campo_clave_tablas <> "0" Then
                TextBox26.Tag = Val(Campo_clave_tablas)
                TextBox26.Text = Campo_numero_tablas
                Label48.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        ' Character 0 is discarded.
        If intasc = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        ' Validation runs only while saving is enabled.
        If cmdGrabar.Enabled = True Then
            If TextBox26.Text = "" Then
                Label48.Text = ""
                TextBox7.Focus()
            Else
                TextBox26.Text = TextBox26.Text.ToUpper
                Label48.Text = ""
                ' The typed number is uppercased and its quotes are doubled. A Tag of 0 is treated
                ' as not found.
                TextBox26.Tag = sentFuncion.ExecuteScalar("SELECT CODOBRA FROM OBRA WHERE CODCLIENTE = " & TextBox2.Tag & " AND NUMOBRA = '" & TextBox26.Text.Replace("'", "''") & "'")
                If TextBox26.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox26.Text = ""
                    TextBox26.Focus()
                Else
                    Label48.Text = sentFuncion.Descripcion_Tabla("DESOBRA", "OBRA", "CODOBRA", TextBox26.Tag, EmpCodigo, True)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox26_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.TextChanged

    End Sub
End Class
End Namespace
