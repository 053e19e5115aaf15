Imports System.Windows.Forms

Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region "Eventos del Text Box"

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cara)) = 0 Then
            cara = 0
        Else
            If cara = 13 Then
                TextBox2.Focus()
            End If
            If cara = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cara)) = 0 Then
            cara = 0
        Else
            If cara = 13 Then
                TextBox3.Focus()
            End If
            If cara = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label3.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 13 Then
            TextBox4.Focus()
        End If
        If cara = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 13 Then
            Fecha1.Focus()
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 13 Then
            If TextBox5.ReadOnly Then
                TextBox6.Focus()
            Else
                TextBox5.Focus()
            End If
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If cara = 13 Then
            TxtMoneda1.Focus()
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 13 Then
            TxtMoneda2.Focus()
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 13 Then
            TextBox11.Focus()
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 42 Then
            If cmdGrabar.Enabled Then
                buscar()
            End If
            e.Handled = True
        End If
        If cara = 13 Then
            TxtMoneda3.Focus()
        End If
        If cara = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If cara = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim cara As Short = Asc(e.KeyChar)
        If cara = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If cara = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", CStr(EmpCodigo)))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", CStr(EmpCodigo)))
        If TextBox2.Tag = TextBox1.Tag Then
            Mensajes("Sucursal Destino tiene que ser diferente a la Sucursal Origen")
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label3.Text = ""
            TextBox2.Focus()
        Else

        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(EmpCodigo)))

        If cmdGrabar.Enabled And Not TextBox3.ReadOnly Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", _
                    CStr("CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP"), IpMaquina, CStr(EmpCodigo)) Then
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", _
                        CStr("CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP"), IpMaquina, CStr(EmpCodigo))
                    Else
                        If UsuNivel = 2 Then
                            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", _
                            CStr("CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP"), IpMaquina, CStr(EmpCodigo))
                        Else
                        End If
                    End If
                Catch ex As Exception
                    Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""
                    TextBox4.Text = ""
                    NumeroSugerido = ""
                Finally
                    If TextBox4.Text = "" Then
                        Mensajes("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label5.Text = ""
                        TextBox4.Text = ""
                        NumeroSugerido = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensajes("Esta maquina no tiene definida una impresora válida")
                        Else
                            Dim prt As New System.Drawing.Printing.PrintDocument

                            prt.PrinterSettings.PrinterName = nomImpresora
                            If Not prt.PrinterSettings.IsValid Then
                                Mensajes("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            prt.Dispose()
                        End If
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
                NumeroSugerido = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text <> "" Then
                Dim NroComp As Long
                NroComp = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", CStr("NUMTRANSFERENCIA"), TextBox4.Text, CStr(CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & TextBox3.Tag & _
                " AND CODTRANSFERENCIA <> " & Val(TextBox8.Text) & " "))
                If NroComp > 0 Then
                    Mensajes("Número de Comprobante ya Existe.!!!")
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = CDate(Fecha1.Text)
            If CDate(FechaValidez) < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensajes("El comprobante no tiene fecha de validez")
            TextBox3.Focus()
            Exit Sub
        End If

        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA_temp = CDate(Fecha1.Text)
            If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            TextBox1.Focus()
            Exit Sub
        End If
        Mensajes(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(EmpCodigo)))
        If cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim Dts_predeterminado As New DataSet
            Dts_predeterminado = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox5.DataBindings.Clear()
            Label9.DataBindings.Clear()
            Label9.DataBindings.Add(New Binding("Text", Dts_predeterminado, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", Dts_predeterminado, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", Dts_predeterminado, "Table.CODMONEDA"))
            TextBox5.DataBindings.Clear()
            Label9.DataBindings.Clear()
            MonedaCotizacion()

        Catch
            TextBox5.Tag = 0
            TextBox5.Text = ""
            Label9.Text = ""
        Finally

        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            DecimalMonedas()
            Dim Dts_Cotizacion As New DataSet
            Dts_Cotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", Dts_Cotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", Dts_Cotizacion, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch ex As Exception
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            Mensajes(ex.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim Dts_Cotizacion As New DataSet
        Dts_Cotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", Dts_Cotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    Private Sub DecimalMonedas()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda7.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub

    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda8.TxtMonedaDecimales = 0
        End If

    End Sub

#End Region

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Not cmdGrabar.Enabled Or e.Button = Windows.Forms.MouseButtons.Right Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim hti As DataGrid.HitTestInfo
            Dim dg As DataGrid
            dg = sender

            hti = dg.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub MakeTotales()
        Dim Total As Decimal
        Dim Unitario As Decimal
        Dim cantidad As Decimal
        Dim TotalProducto As Decimal
        TotalProducto = 0
        For i = 1 To detTransferencias.Rows.Count
            Unitario = detTransferencias.Rows(i - 1).Item("COSTOULTIMO")
            cantidad = detTransferencias.Rows(i - 1).Item("CANTIDAD")
            Total = Total + (cantidad * Unitario)
            TotalProducto = TotalProducto + cantidad
        Next
        TxtMoneda6.Text = Total
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda7.Text = TotalProducto
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub

End Class
End Namespace
