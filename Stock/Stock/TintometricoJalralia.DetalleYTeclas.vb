Imports System.Data.SqlClient
Namespace Stock
Partial Public Class TintometricoJalralia
    Inherits System.Windows.Forms.Form

    Public Sub agregarDetalle()
        If detVentas.Rows.Count < 9 Then
            Carga_base_medida_marca()

            Dim codMedida As Integer
            codMedida = SentTintometrico.ObtenerCodigoMedida(medida)

            TextBox7.Text = TextBox1.Text.Trim
            TextBox8.Text = TextBox3.Text.Trim
            TextBox10.Tag = base
            TextBox11.Tag = codMedida
            TextBox12.Tag = marca

            TxtMoneda4.Text = TxtMoneda5.Text

            TextBox10.Text = SentTintometrico.ObtenerNombreBase(base)
            TextBox11.Text = SentTintometrico.ObtenerNombreMedida(codMedida)
            TextBox12.Text = SentTintometrico.ObtenerNombreMarca(marca)
            TextBox12.Text = Label57.Text
            TxtMoneda3.Text = TxtMoneda1.Text
            TxtMoneda6.Text = TxtMoneda3.Text * TxtMoneda4.Text
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
            total = total + CDbl(TxtMoneda6.Text)
            TxtMoneda7.Text = total
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)

            Verificar_datos_tintometrico()

            MakeDataSet(0)
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            If detVentas.Rows.Count = 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

            Limpiar_detalle()

            If detVentas.Rows.Count > 0 Then
                ultimaLinea = detVentas.Rows.Count - 1
            End If

            Dim objcell As DataGridCell
            objcell = New DataGridCell(ultimaLinea, 0)

            dgDetalle.CurrentCell = objcell
        Else
            Mensaje("ATENCION: Supero la Carga Maxima.")
            Me.cmdGrabar.Enabled = True

            Limpiar_cabecera()
        End If
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese Código de Color")
            TextBox1.Focus()

        ElseIf TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese Observación")
            TextBox3.Focus()

        ElseIf TxtMoneda5.Text.Trim = "" Then
            Mensaje("Ingrese Cantidad")
            TxtMoneda5.Focus()

        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Ingrese Monto")
            TxtMoneda1.Focus()

        ElseIf TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese Código de Cliente")
            TextBox4.Focus()

        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese Preparador")
            TextBox6.Focus()

        ElseIf TextBox19.Text.Trim = "" Then
            Mensaje("Ingrese Producto para la facturación")
            TextBox19.Focus()

        ElseIf rbBase1.Checked = False And rbBase2.Checked = False _
        And rbBase3.Checked = False And rbBase4.Checked = False _
        And rbBase5.Checked = False And rbBase5.Checked = False _
        And rbBase6.Checked = False And rbBase7.Checked = False Then

            Mensaje("Ingrese una Base")
            rbBase1.Focus()

        ElseIf rbMedida13.Checked = False And rbMedida14.Checked = False _
        And rbMedida15.Checked = False Then

            Mensaje("Ingrese una Medida")
            rbMedida13.Focus()

        Else
            If txtFocus.Text = "agregarNuevoDetalle()" Then
                agregarNuevoDetalle()
            End If

            If txtFocus.Text = "linea" Then
                txtFocus.Text = "agregarNuevoDetalle()"
                agregarDetalle()
            End If

            If txtFocus.Text = "nolimpiar" Then

            End If
        End If

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try

            Dim dt As DataGrid
            Dim hti As DataGrid.HitTestInfo

            dt = sender
            hti = dt.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)

            CargarLinea()

            TextBox4.ReadOnly = True
            TextBox6.ReadOnly = True
            TxtMoneda2.ReadOnly = True
            If TextBox7.Enabled = False Then

            End If
        Catch

        Finally
            If TextBox7.Enabled = False Then
            Else
                TextBox7.Focus()
            End If
        End Try
    End Sub

    Private Sub txtFocus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub

    Private Sub dgDetalle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.GotFocus

    End Sub
    Private Sub TextBox2_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub traer_orden()

        Label38.Text = ""
        numcompro = "TIN"
        codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, "")

        dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)

        Try
            While dr.Read
                Dim Numero As Object = dr.Item("ultimo") + 1
                If Me.cmdGrabar.Text = "&Grabar" Then
                    Label38.Text = CStr(Numero)
                    Label38.Tag = codcompro
                End If

            End While
        Catch ex As Exception
            Mensaje("Error al leer el último número de orden: " & ex.Message)
        Finally
            dr.Close()
        End Try

    End Sub

    Private Sub dgDetalle_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Resize
        MakeDataStyle()
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            Fecha1.Focus()
        End If

        If Keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = CStr(Campo_clave_tablas)
                TextBox13.Text = Campo_numero_tablas
            End If

            e.Handled = True
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox13, Label28, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(EmpCodigo)))

        If TextBox13.Text <> "" And Me.cmdGrabar.Enabled = True Then

            Label28.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox13.Text, EmpCodigo)
            TextBox14.Text = sentVentas.recuperarTimbrado(CStr(SucCodigo), CStr(TextBox13.Tag), IpMaquina, EmpCodigo)

            If TextBox14.Text = "" OrElse TextBox14.Text = 0 Then
                Mensaje("Este comprobante no tiene asignado un nro de Timbrado, por favor verifique")

                TextBox13.Text = ""
                TextBox13.Tag = 0
                Label28.Text = ""
                TextBox13.Focus()
                Exit Sub

            End If

            If TextBox13.Text = "14" Or TextBox13.Text = "15" Or TextBox13.Text = "20" Then
                numcompro = "14"
            Else
                numcompro = TextBox13.Text
            End If

            If sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox13.Text, EmpCodigo, "") = 0 Then
                TextBox5.Text = 0
            Else
                TextBox5.Text = 1
            End If

            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, "")
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox13.Text & " para la secuencia !!!")

                TextBox13.Tag = 0
                TextBox13.Text = ""
                TextBox13.Focus()
                Exit Sub
            End If
            nomImpresora = ""

            Try
                TextBox2.Text = ""
                dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)

                Try
                    While dr.Read
                        numero = dr.Item("ultimo") + 1
                        nomImpresora = CStr(dr.Item("impresora"))
                        serie = CStr(dr.Item("SERIE"))
                        fechainciovalidez = CStr(dr.Item("INICIOVALIDEZTIMBRADO"))
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox2.Text = numero
                        End If

                    End While
                Catch ex As Exception
                    Mensaje("Error al leer la secuencia del comprobante: " & ex.Message)
                    TextBox2.Text = ""
                Finally
                    dr.Close()
                End Try
            Catch
            End Try

            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
            If TextBox2.Text <> "" Then
                TextBox2.Text = numSucursalPertenece & NroTimbrado & TextBox2.Text.PadLeft(7, "0"c)
            End If

            validez = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & "  and CODCOMPROBANTE", codcompro, EmpCodigo)

            If validez <> "0" Then
                If validez <> "" AndAlso Fecha1.Text.Trim > CDate(validez) Then
                    MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
                    TextBox2.Text = ""
                    TextBox13.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("Debe definir una fecha de validez del Timbrado")
            End If

            If TextBox2.Text = "" Then
                Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                TextBox13.Tag = 0
                TextBox13.Text = ""
                Label28.Text = ""
                TextBox13.Focus()
                Exit Sub

            End If

            If Me.cmdGrabar.Text = "&Grabar" Then

                If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox13.Tag = 0
                    TextBox13.Text = ""
                    Label28.Text = ""
                    TextBox13.Focus()
                End If

                If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox13.Tag, UsuCodigo, 1) Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox13.Tag = 0
                    TextBox13.Text = ""
                    Label28.Text = ""
                    TextBox13.Focus()
                End If

            End If
        Else
            If TextBox13.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Tipo de Comprobante")
            Else
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox13.Text, EmpCodigo, "")
                If codcompro = 0 Then

                    Mensaje("No existe el tipo de comprobante " & TextBox13.Text & " para la secuencia !!!")

                    TextBox13.Tag = 0
                    TextBox13.Text = ""
                    TextBox13.Focus()
                Else

                    TextBox13.Tag = codcompro
                    Label28.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox13.Text, EmpCodigo)

                End If
            End If
        End If
    End Sub

    Private Sub Label26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label26.Click

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox4.Focus()
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub Label30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label30.Click

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox17.Focus()
        End If

        If Keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = CStr(Campo_clave_tablas)
                TextBox15.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox15.Text.Trim.Length() = 0 Then
                Mensaje("Debe ingresar el Código de Vendedor")
                TextBox15.Focus()
            Else
                TextBox15.Text = TextBox15.Text.ToUpper
                Label32.Text = ""

                TextBox15.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox15.Text, EmpCodigo, "")
                If TextBox15.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox15.Focus()
                Else
                    Label32.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox15.Text, EmpCodigo)
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox15.Text, EmpCodigo)
                End If

            End If
        End If
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox4.Focus()
        End If

        If Keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = CStr(Campo_clave_tablas)
                TextBox16.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox16.Text.Trim.Length() = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
            Else
                TextBox16.Text = TextBox16.Text.ToUpper
                Label33.Text = ""

                TextBox16.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox16.Text, EmpCodigo, "")
                If TextBox16.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label33.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox16.Text, EmpCodigo)
                End If

            End If
        End If
    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox6.Focus()
        End If
        If Keyascii = 42 And TextBox17.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas = 0 Then
                TextBox17.Tag = 0
                TextBox17.Text = ""
            Else
                TextBox17.Tag = CStr(Campo_clave_tablas)
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        If cmdGrabar.Enabled = True Then

            Label34.Text = ""

            TextBox17.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox17.Text, EmpCodigo, "")
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
                Exit Sub
            End If

            Dim desclista As String
            desclista = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox17.Text, EmpCodigo)
            Label34.Text = desclista
            listaprecio = CDec(TextBox17.Tag)

        End If
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If Keyascii = 42 And TextBox9.ReadOnly = False Then

            If Me.cmdGrabar.Enabled = True Then

                MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", " MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", " PRO.PRODUCTOACTIVO = 1 AND PRO.CODEMPRESA = ", " PRO.CODPRODUCTO, PRO.CODIVA", "", " ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS " & " WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO " & " AND PS.CODSUCURSAL = " & SucCodigo & "),0)", " Cant. en Casa central", " ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS " & " WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO " & "),0)", "Cant. Gral.", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox19.Text = Campo_numero_tablas
                    Label37.Text = Campo_descripcion_tablas
                End If
            End If

            e.Handled = True
        End If

        If Keyascii = 13 Then
            TextBox29.Focus()
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

End Class
End Namespace
