Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class Tintometriconofake
    Inherits System.Windows.Forms.Form

    Private Sub traer_orden()
        Dim num As Object
        Label38.Text = ""
        numcompro = "TIN"
        codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, "")
        dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
        Try

            Do While dr.Read = True
                num = dr.Item("ultimo") + 1

                If cmdGrabar.Text = "&Grabar" Then
                    Label38.Text = (num)
                    Label38.Tag = codcompro
                End If
            Loop

        Catch ex As Exception
            Mensaje(ex.Message)
        Finally
            dr.Close()
        End Try
    End Sub

    Private Sub dgDetalle_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Resize
        MakeDataStyle()
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            Fecha1.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If (Keyascii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox13, Label28, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox13.Text <> "" And cmdGrabar.Enabled = True Then
            Label28.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox13.Text, EmpCodigo)
            TextBox14.Text = sentVentas.recuperarTimbrado(SucCodigo, TextBox13.Tag, IpMaquina, EmpCodigo)
            If TextBox14.Text = "" OrElse TextBox14.Text = 0 Then
                Mensaje("Este comprobante no tiene asignado un nro de Timbrado, por favor verifique")
                TextBox13.Text = ""
                TextBox13.Tag = 0
                Label28.Text = ""
                TextBox13.Focus()
            End If
            If TextBox13.Text = "14" Or TextBox13.Text = "15" Or TextBox13.Text = "20" Then
                numcompro = "14"
            Else
                numcompro = TextBox13.Text
            End If
            If sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox13.Text, EmpCodigo, "") = 0 Then
                TextBox5.Text = CStr(0)
            Else
                TextBox5.Text = CStr(1)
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
                    Do While dr.Read = True
                        numero = dr.Item("ultimo") + 1
                        nomImpresora = dr.Item("impresora")
                        serie = dr.Item("SERIE")
                        fechainciovalidez = dr.Item("INICIOVALIDEZTIMBRADO")
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox2.Text = numero
                        End If
                    Loop
                Catch ex As Exception
                    Mensaje(ex.Message)
                    Exit Sub
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
                Mensaje(ex.Message)
                Exit Sub
            End Try
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            If TextBox2.Text <> "" Or cmdGrabar.Text <> "&Grabar" Then
                TextBox2.Text = numSucursalPertenece & NroTimbrado & TextBox2.Text.PadLeft(7, "0")
            End If
            validez = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC",
                     " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & "  and CODCOMPROBANTE",
                     codcompro, EmpCodigo)
            If validez <> "0" Then
                If validez <> "" AndAlso CDate(Fecha1.Text.Trim) > CDate(validez) Then
                    MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbNewLine & " favor verificar el mismo", vbCritical, "ATENCIÓN")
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


            If cmdGrabar.Text = "&Grabar" Then
                If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox13.Tag = 0
                    TextBox13.Text = ""
                    Label28.Text = ""
                    TextBox13.Focus()
                End If
                If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox13.Tag, UsuCodigo, 1) = False Then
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
                Exit Sub
            Else
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox13.Text, EmpCodigo, "")
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox13.Text & " para la secuencia !!!")
                    TextBox13.Tag = 0
                    TextBox13.Text = ""
                    TextBox13.Focus()
                    Exit Sub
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

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox4.Focus()
        End If
        If (Keyascii = 0) Then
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

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox17.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If (Keyascii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox15.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Vendedor")
                TextBox15.Focus()
                Exit Sub
            Else
                TextBox15.Text = TextBox15.Text.ToUpper()
                Label32.Text = ""
                TextBox15.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox15.Text, EmpCodigo, "")
                If TextBox15.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox15.Focus()
                    Exit Sub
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

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox4.Focus()
        End If
        If Keyascii = 42 Then
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If (Keyascii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox16.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
                Exit Sub
            Else
                TextBox16.Text = TextBox16.Text.ToUpper()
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

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox6.Focus()
        End If
        If Keyascii = 42 And TextBox17.ReadOnly = False Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox17.Tag = 0
                TextBox17.Text = ""
            Else
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If (Keyascii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            Dim nombrelista As String
            Label34.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox17.Text, EmpCodigo, "")
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                nombrelista = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox17.Text, EmpCodigo)
                Label34.Text = nombrelista
                listaprecio = TextBox17.Tag
            End If

        End If
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
        End Select


    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 42 And TextBox9.ReadOnly = False Then
            If cmdGrabar.Enabled = True Then
                Buscar_Tabla_Ultimo("PRODUCTOS PRO JOIN LINEA L ON L.CODLINEA = PRO.CODLINEA", _
                                             "MAX(PRO.DESPRODUCTO)", " MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", _
                                             "Buscar Producto", " PRO.PRODUCTOACTIVO = 1 AND PRO.TINTOMETRICO = 1 AND PRO.CODEMPRESA = ", _
                                             " PRO.CODPRODUCTO, PRO.CODIVA", "", _
                                             " ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS " & _
                                             " WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO " & _
                                             " AND PS.CODSUCURSAL = " & SucCodigo & "),0)", " Cant. en Casa central", _
                                             " ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS " & _
                                             " WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO ),0)", "Cant. Gral.", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox19.Text = Campo_numero_tablas
                    Label37.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        If Keyascii = 13 Then
            TextBox3.Focus()
        End If
        If (Keyascii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If TextBox19.Text <> "" Then
            Dim codprod As Long
            codprod = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox19.Text, EmpCodigo, "")
            If codprod = 0 Then
                Mensaje("Código no existe")
                TextBox19.Focus()
            Else
                TextBox19.Tag = codprod
                Label37.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox19.Text, EmpCodigo)
                Dim i As Integer
                For i = 1 To detVentas.Rows.Count  'verifica si el producto fue cargado
                    If detVentas.Rows(i - 1).Item("CodigoBarra") = TextBox19.Text And EstadoDetalle = 0 Then
                        MsgBox("Este producto ya fue ingresado. Favor verificar")
                        TextBox19.Text = ""
                        TextBox19.Focus()
                        Exit Sub
                    End If
                Next
                Dim cantiunidadmedida As Long
                Dim cantidad As Decimal
                Dim cantidadSucursal As Decimal
                Dim sql As String
                dr = sentVentas.Producto_Sucursal(TextBox19.Tag, SucCodigo)
                cantidadSucursal = CDec(TxtMoneda5.Text)
                cantiunidadmedida = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox19.Text, EmpCodigo, "")
                If dr.HasRows = True Then
                    Do While dr.Read = True
                        cantidad = dr.Item("cantidad")

                        If cantidad = 0 And StockNegativo = 0 Then
                            If cantiunidadmedida = 1 Then
                                sql = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                TextBox19.Focus()
                                MsgBox(sql, vbCritical, "Ventas")
                            End If
                        Else
                            If cantiunidadmedida = 1 Then
                                If cantidadSucursal > cantidad And StockNegativo = 0 Then
                                    sql = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox19.Focus()
                                    MsgBox(sql, vbCritical, "Ventas")
                                End If
                            End If
                        End If
                    Loop
                Else
                    If StockNegativo = 0 Then
                        If cantiunidadmedida = 1 Then
                            sql = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox19.Focus()
                            'para que deje avanzar si el stock negativo es 1
                            MsgBox(sql, vbCritical, "Ventas")
                        End If
                    End If

                End If
                dr.Close()
            End If
        Else
            Mensaje("Favor ingresar un producto para la facturación")
            TextBox19.Focus()
        End If
    End Sub

    Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda17.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda17.TxtMonedaDecimales = 0
        End If
    End Sub

    Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        With RadioButton1
            If .Checked = False Then
                GroupBox4.Tag = 1
                TextBox28.Text = ""
                Label56.Text = ""
            Else
                TextBox16.Text = "001"
                TextBox16_Validated(Nothing, Nothing)
                GroupBox4.Tag = 0
                If TextBox28.Tag = 0 And TextBox4.Tag = 0 Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Enabled = True
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If
        End With
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        With RadioButton2
            If .Checked = False Then
                GroupBox4.Tag = 0
                If TextBox28.Tag = 0 And TextBox4.Tag = 0 Then
                    Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                    TextBox28.Enabled = True
                    TextBox28.Focus()
                    Exit Sub
                End If
            Else
                GroupBox4.Tag = 1
                TextBox16.Text = "002"
                TextBox16_Validated(Nothing, Nothing)
                TextBox28.Text = ""
                Label56.Text = ""
            End If
        End With
    End Sub

    Private Sub ImprimirComprobante()
        If nomImpresora = "" Then
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    Do While dr.Read = True
                        nomImpresora = dr.Item("impresora")
                    Loop
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try
        End If

        If nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")
            Exit Sub
        Else
            Impfactura(nomImpresora)
        End If
    End Sub

End Class
End Namespace
