Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasPresupuesto
    Inherits System.Windows.Forms.Form

    Sub BuscarVenta()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE and v.codcliente =  " & TextBox2.Tag & " INNER JOIN VENDEDOR VEN ON V.CODVENDEDOR = VEN.CODVENDEDOR ", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(VEN.DESVENDEDOR,'')", "Vendedor")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            codventaBase = MdBuscador.Campo_clave_tablas
            CargarDetalle(0)
            VerificaContadoCredito()

            If RadioButton1.Checked Then
                cmdCobro.Enabled = True
                If detVentas.Rows.Count = 0 Then
                    TextBox9.Focus()
                    Exit Sub
                End If
                Panel2.Enabled = False
                Panel3.Visible = True
                MostrarDataGridCaja()
                TextBox23.Tag = Principal.funcion.Descripcion_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "PRIORIDAD", 1, Principal.EmpCodigo)
                TextBox23.Text = Principal.funcion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, Principal.EmpCodigo)
                Label48.Text = Principal.funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, Principal.EmpCodigo)
                TextBox23.SelectionStart = 0 : TextBox23.SelectionLength = TextBox23.Text.Length
                CalcularVuelto()
                cmdAceptaFormaCobro.Enabled = True
            Else
                cmdCobro.Enabled = False
                cmdGrabar.Focus()
            End If
        End If
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub bt_salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_salir.Click
        Using Autorizar As New AccesoAutorizado()
        Autorizar.ShowDialog()
        If Autorizar.Tag = True Then

            ModuloCodigo = "ELIMINAR"
            If sentFuncion.Entrar_OpciondeMenu(Autorizar.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                MsgBox("Acceso Denegado... Usted no puede Salir de esta Operacion Verifique con el Administrador !!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If

            Me.Close()


        End If
        End Using
    End Sub

    Private Sub TextBox19_Validated(sender As Object, e As EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label68, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        Dim correlativoComprobante As String
        If cmdGrabar.Enabled = True Then
            If TextBox19.Text <> "" Then
                Label68.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, EmpCodigo)
                If TextBox19.Text = "CON" Then
                    correlativoComprobante = "CON"
                End If
                If TextBox19.Text = "CRE" Then
                    correlativoComprobante = "CON"
                End If
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", correlativoComprobante, EmpCodigo)
                If RadioButton3.Checked Then
                    TextBox19.Text = 0
                Else
                    TextBox19.Text = 1
                End If
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante" + numcompro + " para la secuencia!!!")
                End If
                nomImpresora = ""
                NroTimbrado = ""
                Try
                    While dr.Read
                        numero = dr("ultimo") + 1
                        nomImpresora = dr("impresora")
                        NroTimbrado = dr("nrotimbrado")
                        TextBox13.Text = numero
                    End While
                Catch ex As Exception

                Finally
                    dr.Close()
                End Try


                If TextBox13.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox19.Tag = 0
                    TextBox19.Text = ""
                    Label68.Text = ""
                    TextBox19.Focus()
                Else
                    Dim cont As Integer
                    Dim numero As String
                    numero = TextBox13.Text.Trim()

                    If numero.Trim.Length < 7 Then
                        For cont = 1 To 7 - numero.Trim.Length
                            numero = "0" & numero
                        Next
                    End If

                    TextBox13.Tag = numero
                    TextBox13.Text = numero
                    TextBox4.Text = Principal.IpMaquinaSuc + Principal.IpMaquina + TextBox19.Text
                End If

            End If
            GroupBox5.Enabled = False
        End If
    End Sub

    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox13_Validated(sender As Object, e As EventArgs) Handles TextBox13.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                Dim numVenta As Long
                Dim validaNroComprobante As Long
                numVenta = TextBox19.Tag
                validaNroComprobante = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox13.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & numVenta & " AND CODSUCURSAL = " & TextBox17.Tag & " AND NROTIMBRADO = '" & NroTimbrado & "'")
                If validaNroComprobante > 0 Then
                    Mensaje("Número de comprobante ya existe!!!")
                    TextBox13.Text = ""
                    TextBox13.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then cmdAceptar2.Focus()

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox19.Tag = 0
                TextBox19.Text = ""
                Label68.Text = ""
            Else
                TextBox19.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox19.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label68.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox17.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox13.Focus()
        End If
    End Sub

    Private Sub TextBox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox13.KeyPress

    End Sub

    Private Sub cmdAceptar2_Click(sender As Object, e As EventArgs) Handles cmdAceptar2.Click
        opcion = 1
        Panel5.Visible = False
        Panel5.SendToBack()
        TextBox9.Focus()
    End Sub

    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        opcion = 0
        RadioButton3.Checked = True
        GroupBox5.Enabled = True
        Panel5.Visible = False
        Panel5.SendToBack()
        TextBox9.Focus()
    End Sub

    Sub VerificarMinicarga()
        Dim dialog = New NumeroMinicarga

        If celNumero <> "" Then
            dialog.TextBox1.Text = celNumero
            celNumero = ""
        End If


        If dialog.ShowDialog() = DialogResult.OK Then
            celNumero = dialog.TextBox1.Text.Trim
            celNumero1 = dialog.TextBox1.Text.Trim
        Else
            celNumero = ""
            celNumero1 = ""
        End If

        dialog.Dispose()

        Me.Enabled = True
    End Sub

    Sub SoloLectura()
        TextBox2.ReadOnly = True
        TextBox3.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox17.ReadOnly = True
        Fecha1.ReadOnly = True
        TxtMoneda1.ReadOnly = True
        TxtMoneda17.ReadOnly = True
        TextBox18.ReadOnly = True
    End Sub

    Sub QuitarLectura()
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox17.ReadOnly = False
        Fecha1.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda17.ReadOnly = False
        TextBox18.ReadOnly = False
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

End Class
End Namespace
