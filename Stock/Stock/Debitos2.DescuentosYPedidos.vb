' Handles data entry, discount and commission arithmetic, and printing for a sales voucher form.
' KeyPress handlers filter characters, move focus with Enter, and open a lookup when '*' is
' pressed. KeyDown handlers move focus with the arrow keys. Validated handlers resolve a typed
' number to a table code kept in the control's Tag and show its description in a neighbouring
' label. The payment condition stores its percentage in porcen, which descuentaPrecioNeto applies
' to every row of detVentas before taking off the commission percentage from TxtMoneda27. Every
' print path first requires a saved voucher number in TextBox1.
Imports BD.Funcion
Imports sentFuncion = BD.Funcion.Funcion
Imports Reportes
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works only while saving is enabled, the save button still reads "&amp;Grabar" and a
    ''' commission percentage has been typed. It uppercases the client number, resolves it to a
    ''' CLIENTES code for EmpCodigo and keeps that code in the Tag. The name label is filled only
    ''' when the code is positive. A blank box shows a message and sends focus back to the field.
    ''' </summary>
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper
                Label47.Text = ""
                If TextBox29.Text <> "" Then
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    If TextBox29.Tag > 0 Then
                        ' The SQL expression joins the trimmed APELLIDO, a space and the trimmed
                        ' NOMBRE, then LTRIM drops the leading blank left when the surname is
                        ' empty.
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub textbox29_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda27.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Characters not found in StringCadena are swallowed by setting Key to 0, which the last line
    ''' turns into e.Handled. Enter (13) moves on to TextBox18. '*' (42) opens the CLIENTES lookup
    ''' and fills the number and name from the chosen code, or clears Tag, Text and label when the
    ''' lookup returns 0.
    ''' </summary>
    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then TextBox18.Focus()
            If Key = 42 Then
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = Campo_clave_tablas
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                ' Marking '*' handled keeps the asterisk itself out of the box.
                e.Handled = True
            End If
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Recomputes precioventaneto for every row of detVentas, always starting from
    ''' precioventabruto, so calling it again does not compound the discounts. It applies three
    ''' steps in order: the payment-condition discount, optional VAT removal, then the commission.
    ''' Example with canDecimales 2: gross 121 and porcen 10 give a discount of 12.10 and a net of
    ''' 108.90. With poriva 21 the net becomes 108.90 / 1.21 = 90.00. With a commission of 5 it
    ''' loses 4.50 and ends at 85.50.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        porcenComision = TxtMoneda27.Text
        Dim i As Integer
        Dim montoDescuento, precioVentaBruto, precioVentaNeto, cantidades, precioNeto, porcentajeIva As Decimal
        Dim ivaIncluido As Boolean = True
        Dim codProducto As Long
        Dim codEstadoProducto As Long
        If detVentas.Rows.Count > 0 Then
            For i = 0 To detVentas.Rows.Count - 1 Step 1
                codProducto = detVentas.Rows(i).Item("codproducto")
                codEstadoProducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, EmpCodigo)
                cantidades = detVentas.Rows(i).Item("cantidad")
                precioVentaBruto = detVentas.Rows(i).Item("precioventabruto")
                ' The discount is rounded to canDecimales before it is subtracted, so the stored
                ' net price always has at most that many decimals.
                montoDescuento = (precioVentaBruto * porcen) / 100
                montoDescuento = Math.Round(montoDescuento, canDecimales)
                detVentas.Rows(i).Item("precioventaneto") = detVentas.Rows(i).Item("precioventabruto") - montoDescuento
                ' precioNeto is loaded here so the commission step still has the discounted price
                ' when the VAT branch below is skipped.
                precioNeto = detVentas.Rows(i).Item("precioventaneto")
                If detVentas.Rows(i).Item("iva") > 0 Then
                    ' VAT is stripped only for rows with a positive iva and only when TextBox11
                    ' holds 1. Otherwise the VAT-inclusive discounted price is kept.
                    If TextBox11.Text = 1 Then
                        precioNeto = detVentas.Rows(i).Item("precioventaneto")
                        porcentajeIva = detVentas.Rows(i).Item("poriva")
                        precioNeto = Math.Round(precioNeto / ((100 + porcentajeIva) / 100), canDecimales)
                        detVentas.Rows(i).Item("precioventaneto") = precioNeto
                    End If
                End If
                ' The commission percentage is applied to the price left after the discount and
                ' any VAT removal, not to the gross price.
                montoDescuento = (precioNeto * porcenComision) / 100
                montoDescuento = Math.Round(montoDescuento, canDecimales)
                precioNeto = precioNeto - montoDescuento
                detVentas.Rows(i).Item("precioventaneto") = precioNeto
            Next
        End If
    End Sub
    ''' <summary>
    ''' Repaints the form and keeps the names of both gradient colours in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Shows a modal prompt and leaves the trimmed, uppercased answer typed in its TextBox19 in the
    ''' shared sino field. Callers read sino after this returns.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim vmen As New frmMensajeImprimeDesc
        sino = ""
        vmen.TextBox19.Focus()
        vmen.ShowDialog()
        sino = vmen.TextBox19.Text.Trim.ToUpper
        vmen.Dispose()
    End Sub
    ''' <summary>
    ''' Uses the same sino pattern as confirmarImpresiondescuento, with a yes/no dialog asking
    ''' whether to invoice a product that lacks enough stock.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim vmen2 As New frmMensajeSiNo
        sino = ""
        vmen2.TextBox19.Focus()
        vmen2.Text = "ADVERTENCIA"
        vmen2.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        vmen2.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        vmen2.ShowDialog()
        sino = vmen2.TextBox19.Text.Trim.ToUpper
        vmen2.Dispose()
    End Sub
    ''' <summary>
    ''' Uses the same sino pattern again, on an orange-topped dialog asking whether bonus products
    ''' should be entered for a product already on the voucher.
    ''' </summary>
    Private Sub bonificacion()
        Dim vmen2 As New frmMensajeSiNo
        vmen2.TopLeftColor.Color = System.Drawing.Color.DarkOrange
        sino = ""
        vmen2.TextBox19.Focus()
        vmen2.Text = "ADVERTENCIA "
        vmen2.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        vmen2.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        vmen2.ShowDialog()
        sino = vmen2.TextBox19.Text.Trim.ToUpper
        vmen2.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox7, and '*' opens the RUTAS lookup. The chosen route's code, number and
    ''' description fill Tag, Text and Label36. A lookup that returns 0 leaves the previous route
    ''' untouched.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TextBox7.Focus()
        If Key = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Resolves the price list number against TIPOLISTA while saving is enabled. listaprecio is
    ''' updated only on success, so an unknown number shows a message and leaves the previous list
    ''' in listaprecio.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Dim Candidad As Long
        If cmdGrabar.Enabled = True Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim r As String = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = r
                listaprecio = TextBox21.Tag
            End If
        End If
    End Sub
    ''' <summary>
    ''' '*' opens the price list lookup only when the box is editable. A lookup returning 0 clears
    ''' Tag and Text, unlike the route and driver lookups, which keep their old values.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TextBox23.Focus()
        If Key = 42 And TextBox21.ReadOnly = False Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A blank entry becomes 0. Val reads only the leading number, so "12/5" counts as 12. Anything
    ''' outside 0 to 100 shows a message and refocuses the box, but the typed value is left as it
    ''' is.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated
        If TxtMoneda29.Text = "" Then TxtMoneda29.Text = 0
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then Mensaje("Ingrese un descuento correcto (0 al 100)") : TxtMoneda29.Focus()
    End Sub
    ''' <summary>
    ''' MoverLinea is called with True when the box gains focus and with False when it loses it.
    ''' These two handlers keep the calls paired.
    ''' </summary>
    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Accepts only digits, '/', backspace, Enter and '*', so a decimal separator cannot be typed.
    ''' Enter moves on to TxtMoneda30.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim CadNumeros = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        If InStr(CadNumeros, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then TxtMoneda30.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    ''' <summary>
    ''' Uses the same character filter as TxtMoneda29, but Enter moves on to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim CadNumeros = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        If InStr(CadNumeros, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then TxtMoneda4.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda29.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Resolves the driver number against CHOFERES while saving is enabled. Unlike the price list
    ''' field, an unknown number also sends focus back to the box.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Dim Candidad As Long
        If cmdGrabar.Enabled = True Then
            Label41.Text = ""
            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
            Else
                Dim r As String = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = r
            End If
        End If
    End Sub
    Private Sub TextBox21_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox23_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox9, and '*' opens the CHOFERES lookup. A returned code fills Tag,
    ''' number and Label41, and a 0 result keeps the current driver.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TextBox9.Focus()
        If Key = 42 Then
            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' Focus passes through TextBox2 before settling on TextBox4, so any focus handlers of
        ' TextBox2 run on the way.
        If Key = 13 Then TextBox2.Focus() : TextBox4.Focus()
        If Key = 42 And TextBox24.ReadOnly = False Then
            ' The lookup also lists the PORCENTAJE column, but porcen is not set here. It is read
            ' in TextBox24_Validated when the field is left.
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas
                Label43.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox24_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs whether or not saving is enabled. On a known condition it loads PORCENTAJE into porcen,
    ''' the first discount that descuentaPrecioNeto applies. An unknown code shows a message and
    ''' leaves porcen unchanged.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        TextBox24.Text = TextBox24.Text.ToUpper
        Label43.Text = ""
        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        If TextBox24.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
        Else
            Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        End If
    End Sub
    ''' <summary>
    ''' TextBox3_Validated is run first so the voucher type is current before choosing a path. "TIK"
    ''' goes through Imprimir, and any other type goes through ImprimirComprobante with 16 lines per
    ''' voucher. Both paths use the same report name.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            TextBox3_Validated(Me, Nothing)
            If TextBox3.Text = "TIK" Then
                nombrereport = "impFacturaNuevoFormatoContinuo"
                Imprimir()
            Else
                nombrereport = "impFacturaNuevoFormatoContinuo"
                cantidadLineas = 16
                ImprimirComprobante()
            End If
        End If
    End Sub
    Private Sub consultaproductos()
        ' Product search keyed by CODPRODUCTO, with the barcode as the number column. It adds the
        ' original code, with NULL shown as empty, and the entry date formatted by CONVERT style
        ' 103 as dd/mm/yyyy.
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub
    Private Sub ConsultaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub
    Private Sub ConsultaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub

    ''' <summary>
    ''' Opens the Cliente dialog modally and disposes it once it closes.
    ''' </summary>
    Private Sub consultaClientes()
        Dim Consulta As New Cliente
        Consulta.ShowDialog()
        If Consulta.DialogResult = System.Windows.Forms.DialogResult.OK Then

        End If
        Consulta.Dispose()
    End Sub
    Private Sub consultaExtracto()
        Dim Consulta As New Cliente
        Consulta.ShowDialog()
        If Consulta.DialogResult = System.Windows.Forms.DialogResult.OK Then

        End If
        Consulta.Dispose()
    End Sub


    ''' <summary>
    ''' Maps F1 to save (only while the save button has a caption), F2 to print, F3 to client
    ''' search, F4 to the order printout, F5 to the draft and F6 to the account statement. Nothing
    ''' is passed as EventArgs, so none of these handlers may read e.
    ''' </summary>
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 And cmdGrabar.Text <> "" Then
            cmdGrabar_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F2 Then
            cmdImprimir_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            ConsultaCli_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F4 Then
            cmdPedido_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F5 Then
            cmdImpBorrador_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F6 Then
            Button1_Click(Me, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Allows only digits, Enter and backspace. Enter moves on to TextBox22.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim CadNumeros = "0123456789" & Chr(13) & Chr(8)
        If InStr(CadNumeros, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TextBox22.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Treats the value as a number of days and writes TextBox5's date plus that many days into
    ''' TextBox22; 30 gives the date thirty days later. CDate parses TextBox5 with the current
    ''' culture. A blank or zero value leaves TextBox22 unchanged.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If
    End Sub
    Private Sub cmdPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPedido.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ImprimirPedido()
        End If
    End Sub
    ''' <summary>
    ''' After a Yes in the confirmation box, looks up the PED voucher type and asks sentdetpc.Ultimo
    ''' for the printer rows of that type for this machine's IP, company and branch. Any error from
    ''' the query or the reader is swallowed, leaving nomImpresora empty. Msg is disposed on every
    ''' path.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim comp As Long
        Dim Msg As New frmMensaje
        Msg.lblMensaje.Text = "Desea imprimir el Pedido"
        Msg.ShowDialog()
        If (Msg.DialogResult = Windows.Forms.DialogResult.Yes) Then
            comp = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)
            nomImpresora = ""
            ' When PED is missing, this message is followed by the "no printer" message, because
            ' nomImpresora is still empty.
            If comp = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else
                Try
                    dr = sentdetpc.Ultimo(comp, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' Each row overwrites nomImpresora, so the printer from the last row read
                        ' is the one used.
                        Do While dr.Read()
                            nomImpresora = dr.Item("impresora")
                        Loop
                    Catch
                    Finally
                        ' The reader is closed even when reading fails; read errors are ignored
                        ' and nomImpresora stays empty unless a row was read.
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(nomImpresora)
            End If
        End If
        Msg.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the impPedido report with the data for voucher TextBox1 and sends one uncollated copy
    ''' to the named printer. The page arguments 0, 0 make the Crystal Reports engine print every
    ''' page.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
        Else
            Mensaje("Imprimiendo comprobante")
            reporte = New Reportes.impPedido
            reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' A blank entry becomes 0. A negative value, or one above the comision ceiling, shows a
    ''' message and refocuses the box without changing the value.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated
        If TxtMoneda30.Text = "" Then TxtMoneda30.Text = 0
        If Val(TxtMoneda30.Text) < 0 Then Mensaje("Ingrese un valor correcto") : TxtMoneda30.Focus()
        If Val(TxtMoneda30.Text) > comision Then Mensaje("Este porcentaje no puede superar el máximo permitido") : TxtMoneda30.Focus()
    End Sub
    Private Sub cmdImpBorrador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            imprimirBorrador()
        End If
    End Sub
    ''' <summary>
    ''' Opens the draft in a maximized, non-modal viewer with the group tree hidden. Ver and reporte
    ''' are shared fields, so each new draft replaces the references held from the previous one.
    ''' </summary>
    Private Sub imprimirBorrador()
        Ver = New VerInformes
        reporte = New Reportes.infFacturaBorrador
        reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Averages Porcencomi over all detVentas rows, indexing from i - 1 because the loop counts
    ''' from 1. Rows of 10, 5 and 0 give 5. With no rows, promediocomision stays 0 and no division
    ''' takes place.
    ''' </summary>
    Private Sub CalculaPromedioComision() 'INT Acumula el porcentaje de comisión de todos los items vendidos
        promediocomision = 0
        Dim i, cont As Integer
        Dim acumula As Decimal = 0
        cont = detVentas.Rows.Count
        For i = 1 To cont
            acumula += detVentas.Rows(i - 1).Item("Porcencomi")
        Next
        If cont > 0 Then promediocomision = acumula / cont
    End Sub
    ''' <summary>
    ''' Opens the account statement range with TextBox2's client as both the start and end of the
    ''' range. Both Validated handlers run before the dialog is shown, so their lookups are resolved
    ''' when the form appears.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As New RangoExtractoCuentaParaClientes
        frm.TextBox1.Text = TextBox2.Text
        frm.TextBox2.Text = TextBox2.Text
        frm.TextBox1_Validated(frm, Nothing)
        frm.TextBoX2_Validated(frm, Nothing)
        frm.ShowDialog()
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' F9 opens the product search, passing on the original sender and key arguments.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then ConsultaPro_Click(sender, e)
    End Sub
End Class
End Namespace
