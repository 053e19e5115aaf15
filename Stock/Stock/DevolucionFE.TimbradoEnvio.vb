Imports FacturacionElectronica

Namespace Stock
Partial Public Class DevolucionFE
    Inherits System.Windows.Forms.Form

    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTimbrado.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox17.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimbrado.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox17.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtTimbrado.Focus()
            Case Keys.Down : TextBox9.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox9.Focus()
            e.Handled = True
        End If
        If keyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente")
            If Campo_clave_tablas <> "0" Then TextBox17.Text = Campo_descripcion_tablas
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        TextBox3_Validated(Nothing, Nothing)
        txtSucursalCob_Validated(Nothing, Nothing)
        Imprimir(TextBox1.Text)
    End Sub
    Sub Imprimir(ByVal codigo As Integer)
        Dim rep As New Reportes.impNotaCreditoElectronica
        Dim obj As New SentInformes.Informes
        Dim path As String = (New Funcion.Sistema).AppPath(False) + "/DsBalance.xsd"
        rep.SetDataSource(obj.ImpNotaDeCreditoDE(EmpCodigo, CLng(codigo), Candecimales, path))
        Using doc As New Printing.PrintDocument
            doc.PrinterSettings.PrinterName = nomImpresora.Trim
            If Not doc.PrinterSettings.IsValid Then
                Using f As New PrintDialog
                    If f.ShowDialog = DialogResult.Cancel Then
                        rep.Dispose()
                        Exit Sub
                    Else
                        nomImpresora = f.PrinterSettings.PrinterName
                    End If
                End Using
            End If
        End Using
        rep.PrintOptions.PrinterName = nomImpresora.Trim
        rep.PrintToPrinter(1, False, 0, 1)
        rep.Close()
        rep.Dispose()
    End Sub
    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click
        Dim codDevolucion As Long
        Long.TryParse(TextBox1.Text, codDevolucion)
        If funcion.Descripcion_Tabla("ESTADOSET", "DEVOLUCIONDE", "CODDEVOLUCION = " & codDevolucion & " -------", TextBox1.Text, EmpCodigo) = "APROBADO" Or funcion.Descripcion_Tabla("ESTADOSET", "DEVOLUCIONDE", "CODDEVOLUCION = " & codDevolucion & " -------", TextBox1.Text, EmpCodigo) = "Aprobado" Then
            Mensaje("Se esta enviando el correo...")
            btnEnviar.Enabled = False

            Dim cdc As String = funcion.Descripcion_Tabla("cdc", "DEVOLUCIONDE", "CODDEVOLUCION = " & codDevolucion & " -------", TextBox1.Text, EmpCodigo)
            Dim fe As New DevolucionDE(EmpCodigo)

            fe.DocumentoAprobado(cdc)

            btnEnviar.Enabled = True

        Else
            Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
        End If

    End Sub
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

        Dim Caracter As String
        Caracter = sender.SelectionStart
        Select Case Caracter
            Case "2"
                sender.Select(3, 2)
            Case "5"
                sender.Select(6, 4)
        End Select

    End Sub
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus

        sender.Select(0, 2)

    End Sub
    Private Sub txtSucursalCob_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursalCob.Validated
        If cmdGrabar.Enabled = True Then
            txtSucursalCob.Text = txtSucursalCob.Text.ToUpper
            lblSucursalCob.Text = ""
            txtSucursalCob.Tag = funcion.Validar_Tabla("CODSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", txtSucursalCob.Text, EmpCodigo)
            Dim desde, hasta, ip, sucursal As Object
            If txtSucursalCob.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                lblSucursalCob.Text = funcion.Descripcion_Tabla("DESSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", txtSucursalCob.Text, EmpCodigo)

                TextBox11.Text = funcion.ExecuteScalar("Select max(isnull(Rtrim(NUMSUCURSAL),'')) FROM SUCURSAL WHERE CODSUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL_COB WHERE CODSUCURSALCOB = " & txtSucursalCob.Tag & ")")
                If TextBox11.Text.Trim = "" Then
                    MsgBox("La Sucursal de Rendición no tiene enlazada una Sucursal para grabar este Movimiento, puede cargarlo desde 'Archivos/Sucursal Rendicion'", MsgBoxStyle.Information)
                    lblSucursalCob.Text = ""
                    txtSucursalCob.Tag = 0
                    txtSucursalCob.Text = ""
                    Exit Sub
                Else
                    TextBox11_Validated(Nothing, Nothing)
                    If TextBox11.Text = "" Then
                        lblSucursalCob.Text = ""
                        txtSucursalCob.Tag = 0
                        txtSucursalCob.Text = ""
                        Exit Sub
                    End If
                End If


                Dim Establecimiento As String = funcion.Descripcion_Tabla("ESTABLECIMIENTO", "SUCURSAL_COB", "CODSUCURSALCOB", txtSucursalCob.Tag, EmpCodigo)
                Dim PuntoExpedicion As String = funcion.Descripcion_Tabla("PUNTO_EXPEDICION", "SUCURSAL_COB", "CODSUCURSALCOB", txtSucursalCob.Tag, EmpCodigo)
                TextBox4.Text = Establecimiento & PuntoExpedicion

                Dim dt As DataTable = funcion.getDatosTimbrado(txtSucursalCob.Tag, TextBox3.Tag)
                If dt.Rows.Count = 0 Then
                    txtSucursalCob.Text = ""
                    txtSucursalCob.Tag = 0
                    lblSucursalCob.Text = ""
                    Mensaje("Este tipo de comprobante no tiene un rango válido para este cobrador...")
                    TextBox3.Focus()
                    Exit Sub
                End If
                desde = dt.Rows(0)("RANGO1")
                hasta = dt.Rows(0)("RANGO2")
                txtTimbrado.Text = CStr(dt.Rows(0)("NROTIMBRADO"))
                txtTimbrado.ReadOnly = True
                Vig = dt.Rows(0)("HASTAVALIDEZ")
                Serie = CStr(dt.Rows(0)("SERIE"))
                InicioValidezTimbrado = CStr(dt.Rows(0)("InicioValidezTimbrado"))
                ip = dt.Rows(0)("IP")
                sucursal = dt.Rows(0)("NUMSUCURSAL")
                Dim Ultimo As String = dt.Rows(0)("Ultimo") + 1
                TextBox4.Text = TextBox4.Text & Ultimo.PadLeft(7, "0"c)
                nomImpresora = CStr(dt.Rows(0)("NOMIMPRESORA"))
            End If
        End If
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub txtSucursalCob_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSucursalCob.TextChanged

    End Sub

    Private Sub txtSucursalCob_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucursalCob.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : Fecha1.Focus()
            Case Else
        End Select
    End Sub
    Private Sub txtSucursalCob_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursalCob.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            Fecha1.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal Rendicion")
            If Campo_clave_tablas <> "0" Then
                txtSucursalCob.Tag = Campo_clave_tablas
                txtSucursalCob.Text = Campo_numero_tablas
                lblSucursalCob.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
