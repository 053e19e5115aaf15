Imports System.Drawing.Printing


Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And Me.cmdGrabar.Text <> "&Grabar Mod." Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try 'Trata impresora
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If
                    If Textbox4.Text <> "" Then
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then Textbox4.Text = ""
                    End If
                Catch 'trata impresora
                    Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    If Me.Textbox4.Text = "" Then
                        Principal.Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        nomImpresora = ""
                        Me.TextBox3.Tag = 0
                        Me.TextBox3.Text = ""
                        Me.Label20.Text = ""
                        Me.Textbox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Principal.Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            Dim printerName As New PrintDocument()
                            printerName.PrinterSettings.PrinterName = nomImpresora
                            If printerName.PrinterSettings.IsValid = False Then
                                Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            printerName.Dispose()
                        End If
                    End If
                End Try 'Trata impresora
            Else
                nomImpresora = ""
                Me.Textbox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If cmdGrabar.Enabled Then
            If Textbox4.Text <> "" Then
                Dim cod As Long
                cod = funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "NUMAJUSTE", Textbox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ")
                If cod > 0 Then
                    Principal.Mensaje("Número de Comprobante ya Existe.!!!", WinPopup1)
                    Me.Textbox4.Text = ""
                    Me.Textbox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub ConceptoPredeterminado()
        Dim ds As New DataSet
        Try
            ds = funcion.Predeterminado("CODCONCEPTO", "NUMCONCEPTO", "DESCONCEPTO", "CONCEPTO", EmpCodigo, "PRIORIDAD")
            TextBox7.DataBindings.Clear()
            Label29.DataBindings.Clear()
            Label29.DataBindings.Add(New Binding("Text", ds, "Table.DESCONCEPTO"))
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCONCEPTO"))
            TextBox7.DataBindings.Add(New Binding("Tag", ds, "Table.CODCONCEPTO"))
        Catch
        Finally
            If TextBox7.Text = "" Then
                Principal.Mensaje("No existe un concepto predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub MonedaPredeterminada()
        Dim ds As New DataSet
        Try
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            Call MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
        Finally
        End Try

    End Sub

    Private Sub DecimalMoneda()

        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If


        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
        TxtMoneda18.TxtMonedaDecimales = Candecimales


    End Sub
    Private Sub MonedaCotizacion()
        Dim ds As New DataSet

        Try
            DecimalMoneda()
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()
        Dim ds As New DataSet

        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    Sub DecimalCotizacionProducto()

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda19.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda19.TxtMonedaDecimales = 0

        End If

    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        'Seleciona la linea de la grilla y busca los datos
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        Else
            Try
                Dim dg As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                CargarLinea()

            Catch
            Finally
            End Try
        End If
    End Sub

    Private Sub MakeTotales()
        Dim Total As Decimal
        Dim i As Integer
        Dim VT As Decimal
        For i = 1 To detAjustes.Rows.Count
            VT = detAjustes.Rows(i - 1).Item("Total")
            Total = Total + VT
        Next
        TxtMoneda12.Text = Total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then

            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            'Verifica si el producto controla vencimiento
            If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                Fecha3.ReadOnly = False
                TextBox45.ReadOnly = False
            Else
                Fecha3.ReadOnly = True
                TextBox45.ReadOnly = True
            End If
            If Val(TextBox9.Tag) = 0 = False Then
                Dim dt As New DataTable
                If dt.Rows.Count > 0 Then dt.Rows.Clear()
                dt = sentAjustes.Productos_Datos(TextBox9.Tag, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag).Tables(0)
                Call LimpiarDatabinds()
                Call LimpiarDatabindsMoneda()
                TextBox10.DataBindings.Add(New Binding("Text", dt, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dt, "CODMONEDA"))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.DataBindings.Add(New Binding("Text", dt, "ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", dt, "COSTOPP"))
                CodigoLinea.DataBindings.Add(New Binding("Text", dt, "CODLINEA"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    If Not IsNumeric(TxtMoneda15.Text) OrElse Not IsNumeric(TxtMoneda1.Text) OrElse CDec(TxtMoneda1.Text) = 0 Then
                        Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    costo = TxtMoneda18.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    TxtMoneda4.Text = CStr((costo * cotiproducto) / cotizacion)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    costo = CDec(TxtMoneda19.Text)
                    TxtMoneda19.Text = CStr((costo * cotiproducto) / cotizacion)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda18.Text = TxtMoneda4.Text
                Else
                    TxtMoneda4.Text = TxtMoneda18.Text
                End If
            Else
                Principal.Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Else
            limpiarDetalle()
            Me.cmdGrabar.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = CDate(PERIODO1)
            FechaPeriodo2 = CDate(PERIODO2)
            FECHA = CDate(Fecha1.Text)
            If CDate(FECHA) < CDate(FechaPeriodo1) Or CDate(FECHA) > CDate(FechaPeriodo2) Then
                Principal.Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                Fecha1.Text = Now.ToShortDateString
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Principal.Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TextBox8.Focus()
            Case 42
                MdBuscador.Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox7.Tag = MdBuscador.Campo_clave_tablas
                    TextBox7.Text = MdBuscador.Campo_numero_tablas
                    Label29.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox7, Me.Label29, "CODCONCEPTO", "CONCEPTO", "DESCONCEPTO", "NUMCONCEPTO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

        If Val(TextBox13.Text.Trim) = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If

    End Sub

    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TextBox7.Focus()
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TextBox7.Focus()
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub RadioButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                RadioButton2.Focus()
        End Select
    End Sub

    Private Sub RadioButton2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                RadioButton1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call BuscarXNumero()
    End Sub
    Public Sub BuscarXNumero()

        If UsuNivel = 1 Then
            MdBuscador.Buscar_Tabla("AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL INNER JOIN USUARIO U ON U.CODUSUARIO = A.CODUSUARIO ", "S.DESSUCURSAL", "CODAJUSTE", "NUMAJUSTE", "Buscar Ajuste", " A.CODEMPRESA = ", "", "", "S.NUMSUCURSAL", "SUCURSAL", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "FECHA", "RTRIM(U.DESUSUARIO)", "USUARIO", "", "", "")
        Else
            MdBuscador.Buscar_Tabla("AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL ", "S.DESSUCURSAL", "CODAJUSTE", "NUMAJUSTE", "Buscar Comprobante", " A.CODSUCURSAL = " & SucCodigo & " AND A.CODEMPRESA = ", "", "", "S.NUMSUCURSAL", "SUCURSAL", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "FECHA", "", "", "", "", "")
        End If
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
        Controlar_vencimiento()
    End Sub
End Class
End Namespace
