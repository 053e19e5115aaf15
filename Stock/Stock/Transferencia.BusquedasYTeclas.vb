Imports System.Data.SqlClient
Namespace stock
Partial Public Class Transferencia
    Inherits System.Windows.Forms.Form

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

#Region "Buscadores"
    Public Sub buscar()
        Dim DsT As New DataSet

        buscar_producto()
        TextBox9.DataBindings.Clear()
        DsT.Dispose()
        DsT.Clear()
        DsT = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsT, "Table.NUMCODIGO"))

    End Sub

    Public Sub buscar_producto()
        Dim b As New BuscarCodigo
        Dim f As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO)+' / '+RTRIM(C.DESCOLOR)+' / '+RTRIM(T.DESTALLE)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"

        b.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND P.NUMTALLE = T.NUMTALLE AND P.CODEMPRESA = C.CODEMPRESA AND P.CODEMPRESA = T.CODEMPRESA AND P.CODEMPRESA = "

        b.Text = "PRODUCTOS"
        b.ShowDialog()
        If b.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim s As parametros = b.ResultadoBusqueda
            Campo_clave_tablas = s.CodBuscar
        End If
        b.Dispose()
    End Sub
#End Region

#Region "KeyPress"
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Dim DsT As New DataSet
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox3.DataBindings.Clear()
            DsT.Dispose()
            DsT.Clear()
            DsT = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsT, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Dim DsT As New DataSet
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox6.DataBindings.Clear()
            DsT.Dispose()
            DsT.Clear()
            DsT = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsT, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim()
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
                e.Handled = True
            Else
                e.Handled = True
            End If
        End If

        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

#End Region

#Region "Validated"

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled = True Then
            TextBox3.Text = TextBox3.Text.ToUpper

            Label20.Text = ""

            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
            Else
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                nomImpresora = ""
                NroTimbrado = ""
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read()
                            If cmdGrabar.Text = "&Grabar" Then
                                numero = dr("ultimo") + 1
                                TextBox4.Text = CStr(IpMaquinaSuc) + PuntoExpedicion + (numero.PadLeft(7, "0"c))
                                Serie = dr("SERIE")
                                InicioValidezTimbrado = dr("INICIOVALIDEZTIMBRADO")
                                NroTimbrado = dr("nrotimbrado")
                            End If
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim w1, w2 As Long
                    w2 = TextBox3.Tag
                    w1 = sentFuncion.Validar_Tabla("CODtransferencia", "tranferencia", "NUMtransferencia", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & w2 & " AND ISNULL(LTRIM(RTRIM(NROTIMBRADO)),'') = '" & NroTimbrado & "' ")
                    If w1 = 0 Then
                        Mensaje("Codigo nuevo")
                        Exit Sub
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = w1
                            If cmdGrabar.Enabled = True Then Mensaje("Comprobante ya Existe..!!!")
                            HabilitarBotones()
                            AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            CargarDetalle()
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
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
                Dim w1, w2 As Long
                w2 = TextBox3.Tag

                TextBox4.Text = TextBox4.Text.ToUpper
                w1 = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & w2 & " ")
                TextBox1.Text = w1

                If w1 = 0 Then
                    Mensaje("Comprobante no Existe!!!")

                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                End If
            End If

        End If

    End Sub
#End Region

    Private Sub MonedaPredeterminada()
        Dim Ds As New DataSet
        Try
            Ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", Ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", Ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalMoneda()
            MonedaCotizacion()
        Catch exMoneda As Exception
            Mensaje("Error al cargar la moneda predeterminada: " & exMoneda.Message)
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)

        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If

    End Sub
    Private Sub MonedaCotizacion()
        Dim Ds As New DataSet
        Try
            Ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""

        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = vbYes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then cmdNuevo.Focus() : Exit Sub

        Try
            Dim dg As DataGrid
            Dim hti As DataGrid.HitTestInfo
            dg = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)
            Linea = dgDetalle(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch

        Finally

        End Try
    End Sub
    Private Sub MakeTotales()
        Dim Totalmoneda1 As Decimal = 0
        Dim t, Totalmoneda2 As Decimal
        Dim i As Integer

        For i = 1 To dettransferencia.Rows.Count
            Totalmoneda1 = Totalmoneda1 + dettransferencia.Rows(i - 1).Item("Total")
            t = dettransferencia.Rows(i - 1).Item("cantidad")
            Totalmoneda2 = Totalmoneda2 + t
        Next
        TxtMoneda26.Text = Totalmoneda2
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        TxtMoneda12.TextoText(Totalmoneda1)
    End Sub
End Class
End Namespace
