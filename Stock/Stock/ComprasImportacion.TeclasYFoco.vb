Option Compare Text
Imports MetroFramework
Imports System.Windows.Forms
Imports vb = Microsoft.VisualBasic


Namespace stock
Partial Public Class ComprasImportacion
    Inherits System.Windows.Forms.Form

    Private Sub Zoom2_Click(sender As Object, e As EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub
    Private Sub EliminarDetalle()
        If Me.Linea <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            msg.ShowDialog()

            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim lin As Integer
                Dim ds As New DataSet
                Dim Ndatarow As Integer
                Ndatarow = Me.Linea - 1
                Me.Linea = 0
                Try
                    detCompra.Rows(Ndatarow).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")

                End Try
                For lin = 0 To detCompra.Rows.Count - 1
                    detCompra.Rows(lin)("Lin") = lin + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                If detCompra.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                End If
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            Call agregarNuevoDetalle()
            msg.Dispose()
        End If
        If detCompra.Rows.Count <> 0 Then
            Dim CeldaActual As DataGridCell
            dgDetalle.DataSource = myDataSet.Tables("detCompra")
            CeldaActual = New DataGridCell(detCompra.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = CeldaActual
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub Nuevo1_MouseMove(sender As Object, e As MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(sender As Object, e As EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(sender As Object, e As MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(sender As Object, e As EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub TextBox9_GotFocus(sender As Object, e As EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(sender As Object, e As EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(sender As Object, e As EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click1(sender As Object, e As EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(sender As Object, e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TextBox3.Focus()
        If AsciiKey = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
            End If
            AsciiKey = 0
        End If
        If AsciiKey = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TextBox4.Focus()
        If AsciiKey = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            AsciiKey = 0
        End If
        If AsciiKey = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TextBox5.Focus()
        If AsciiKey = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey >= 48 And AsciiKey <= 57 Then
            If (TextBox5.Text.Length = 2) Or (TextBox5.Text.Length = 5) Then
                TextBox5.AppendText("/")
            End If
        End If
        If AsciiKey = 13 Then TextBox6.Focus()

        If AsciiKey = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda23_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda23.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TextBox7.Focus()
        If AsciiKey = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
            End If
            AsciiKey = 0
        End If

        If AsciiKey = 13 Then TxtMoneda1.Focus()
        If AsciiKey = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TxtMoneda2.Focus()
        If AsciiKey = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Asciikey As Short = Asc(e.KeyChar)
        If Asciikey = 13 Then Me.TxtMoneda23.Focus()
        If Asciikey = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
                e.Handled = True
            End If
            e.Handled = True
        End If
        If AsciiKey = 13 Then TxtMoneda3.Focus()
        If AsciiKey = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TxtMoneda3.Focus()
        If AsciiKey = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TxtMoneda4.Focus()
        If AsciiKey = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TxtMoneda5.Focus()
        If AsciiKey = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then TxtMoneda6.Focus()
        If AsciiKey = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim AsciiKey As Short = Asc(e.KeyChar)
        If AsciiKey = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If AsciiKey = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(NOMBRE)+', '+RTRIM(APELLIDO)", "NUMPROVEEDOR", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If TextBox3.Tag <> 0 Then
            'Busco la ultima impresora utilizada
            Principal.nomImpresora = ""
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        Principal.nomImpresora = dr("impresora")
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try
            TextBox4.Focus()
        End If

    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Dim CodCompra As Long
        Dim CodComprobante As Long
        Dim CodProveedor As Long

        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                If TextBox4.Text.Length > 0 Then
                    CodComprobante = TextBox3.Tag
                    CodProveedor = TextBox2.Tag
                    CodCompra = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " AND CODPROVEEDOR = " & CodProveedor & " ", True)
                    If CodCompra = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = CodCompra
                            If Me.cmdGrabar.Enabled = True Then Mensaje("Comprobante ya Existe..!!!")
                            HabilitarBotones()
                            Call AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                        End If
                    End If
                Else
                    Mensaje("Ingrese número de comprobante..!")
                    TextBox4.Focus()
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                CodComprobante = TextBox3.Tag


                TextBox4.Text = UCase(TextBox4.Text)
                Dim CodCompraBuscar As Long = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " ", True)
                TextBox1.Text = CodCompraBuscar
                If CodCompraBuscar = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    Call AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True

                End If
            End If
        End If
    End Sub
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If TextBox6.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call DecimalCotizacion()
            Call decimalmoneda()
            Call MonedaCotizacion()

        End If
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Dim DsMoneda As DataSet = New DataSet
            DsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMoneda, "Table.NUMMONEDA"))

            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMoneda, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            Call DecimalCotizacion()
            Call decimalmoneda()
            Call MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try

    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim ds As DataSet = New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            Call TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            Call TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If

        End Try



    End Sub
    Private Sub CotizacionMonedaProducto()
        Dim ds As DataSet = New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        Call TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
        Else
            Try
                Dim Grilla As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo = Grilla.HitTest(e.X, e.Y)
                Me.Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                CargarLinea()
            Catch
            Finally
            End Try
        End If
    End Sub
End Class
End Namespace
