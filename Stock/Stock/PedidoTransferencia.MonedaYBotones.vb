' Part of a Windows form that shows one stock adjustment: a header of branch, voucher type,
' number, date, concept, currency, quotes and user, plus product detail lines. AsignarDataBinds
' and AsignarDataBindsBuscar fetch the header row and copy its values into the controls through
' data bindings that are removed again afterwards, then load the detail. DecimalMoneda and the
' quote routines set how many decimals the amount and quote boxes show, and store Candecimales,
' which printing also uses. Button handlers pass each click to form routines. Key handlers move
' focus on Enter and arrow keys, and open lookup dialogs when the user types an asterisk.
Namespace Stock
Partial Public Class PedidoTransferencia
    Inherits System.Windows.Forms.Form

#Region "Dataset"
#End Region

#Region "Funciones"
    ''' <summary>
    ''' Loads the adjustment at the current position of dtCodigo. TextBox1 is bound first so that
    ''' its text holds that CODAJUSTE value, and that value then selects the header row. New
    ''' bindings are added only after the two clearing calls, because WinForms rejects a second
    ''' binding for the same property of one control. The method therefore depends on those calls to
    ''' drop bindings left by an earlier run.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODAJUSTE"))
        ' The old table is emptied before the variable is replaced by the table that
        ' DsRecorrerDescripcion returns. Val turns a non-numeric TextBox1 into 0, so the lookup
        ' then runs with key 0.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(CLng(Val(TextBox1.Text)))

        ' Each coded field takes its visible number in Text, its internal key in Tag and its
        ' description in the label beside it. Code elsewhere reads the key back from Tag, for
        ' example TextBox6.Tag for the currency.
        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))

        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        ' DecimalMoneda reads TextBox6.Tag, so it must run after the currency binding above has
        ' filled Tag. It also runs before the quote bindings, so the quote boxes already use the
        ' right number of decimals when they receive their values.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOAJUSTE"))

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADOSTOCK"))


        ' TIPOAJUSTE drives only RadioButton1. When it loads as False, RadioButton2 is checked so
        ' that one of the pair is always shown as selected.
        If RadioButton1.Checked = False Then
            RadioButton2.Checked = True
        End If


        ' The bindings are dropped once they have copied the row into the controls. The quote
        ' boxes then send their current text through TextoSQL, and CargarDetalle loads the detail
        ' lines.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()

        ' The adjustment type is locked while an existing record is shown.
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False

    End Sub
    ''' <summary>
    ''' Does the same loading steps as AsignarDataBinds but does not bind TextBox1 first. It uses
    ''' whatever number TextBox1 already holds, which suits a record found by a search. CheckBox1 is
    ''' not bound to ESTADOSTOCK here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(CLng(Val(TextBox1.Text)))

        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))

        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        DecimalMoneda()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOAJUSTE"))

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

        If RadioButton1.Checked = False Then
            RadioButton2.Checked = True
        End If

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()

        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub
    ''' <summary>
    ''' Asks before printing. An empty nomImpresora shows "not printed" and skips the report. Users
    ''' with UsuNivel 1 get the impAjuste layout and all others get impajuste22. The data comes from
    ''' the adjustment number in TextBox1 together with Candecimales, as last set by DecimalMoneda.
    ''' PrintToPrinter(1, False, 0, 0) prints one uncollated copy, and page bounds of 0 and 0 mean
    ''' all pages.
    ''' </summary>
    Private Sub ImprimirComprobante()
        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                If UsuNivel = 1 Then
                    reporte = New Reportes.impAjuste
                Else
                    reporte = New Reportes.impajuste22
                End If
                reporte.SetDataSource(informe.ImpAjuste(CLng(Val(TextBox1.Text)), Candecimales))
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the currency fields from the first row that funcion.Predeterminado returns, then
    ''' fetches that currency's quotes. If no row comes back, Rows(0) throws. The catch then shows a
    ''' message and calls Cancelar, so the form does not stay with an empty currency.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox6.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0)("DESMONEDA")
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Two separate settings. The quote boxes TxtMoneda1 and TxtMoneda2 follow the company-wide
    ''' DecimalPrincipal flag. Candecimales and the amount boxes 4, 6 and 12 follow the DECIMALES
    ''' column of the currency in TextBox6.Tag. For example, DECIMALES "0" gives 0 decimals. Any
    ''' other text, such as "2", gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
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
    End Sub
    ''' <summary>
    ''' Gets the quotes for the selected currency on the date in Fecha1. A binding is added and then
    ''' cleared at once, which copies the current row's Cotizacion1venta and Cotizacion2venta into
    ''' the boxes without keeping them linked to the dataset. Any failure sets both boxes to "0".
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dataset As New DataSet
            DecimalMoneda()
            dataset = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dataset, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dataset, "Table.Cotizacion2venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
        Finally
            ' Runs whether or not the lookup failed. So a stored quote of "0" gives the same
            ' warning as a missing one, asking the user to enter a quote for that date.
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same bind-and-clear copy as MonedaCotizacion, but for the product's currency in
    ''' TextBox10.Tag, and only the first quote goes into TxtMoneda15. There is no Try here, so a
    ''' failed lookup reaches the caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim dataset As New DataSet
        dataset = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dataset, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' The text returned for DECIMALES is used directly as the condition, and VB converts it to
        ' Boolean. "0" gives 0 decimals, a nonzero number gives CANDECIMALESIMPORTE, and text that
        ' is neither a number nor True/False raises an exception.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub
#End Region

#Region "Botones"
    ''' <summary>
    ''' Each toolbar button only calls the form routine with the same name. The record logic lives
    ''' in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Does the same two steps as pressing Enter in TxtMoneda19 or TxtMoneda6. Clicking the button
    ''' and pressing Enter therefore leave txtFocus in the same state, with the text "linea" and the
    ''' focus.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Borrar1 and Borrar2 are swapped on hover, and the same is done for Volcar1 and Volcar2. The
    ''' Click handlers are on Borrar2 and Volcar2, so an action runs only from the image shown while
    ''' the mouse is over it. MouseLeave on that image restores the first one.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
#End Region

#Region "Teclas"
    ''' <summary>
    ''' Key 13 (Enter) moves to txtFocus. Key 42 (asterisk) opens the CONCEPTO lookup. A result of
    ''' "0" in Campo_clave_tablas leaves the fields unchanged; any other result fills Tag, Text and
    ''' the description label. Setting Handled stops the asterisk itself from being typed. Character
    ''' 0 is also discarded.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox3.Focus()
        End Select

        ' This is the only lookup in this file that checks ReadOnly first. Asterisks are swallowed
        ' only when the lookup is allowed to open.
        If Asc(e.KeyChar) = 42 And Not txtNumSucursal.ReadOnly Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> "0" Then
                txtNumSucursal.Tag = Campo_clave_tablas
                txtNumSucursal.Text = Campo_numero_tablas
                lblDescripSucursal.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Textbox4.Focus()
        End Select
        ' Same pattern as the concept lookup, here for TIPOCOMPROBANTE. Enter moves on to
        ' Textbox4, following the header order branch, voucher type, number, date, concept.
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Fecha1.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox7.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The product lookup opens only while cmdGrabar is enabled, that is while a record can be
    ''' saved. The asterisk is swallowed in either case. The lookup shows only active products of
    ''' the company and adds the original code and entry date as extra columns. A key of 0 leaves
    ''' the product fields unchanged.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Asc(e.KeyChar) = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
                If Campo_clave_tablas = 0 Then
                Else
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox2.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves through the detail entry TextBox10, TxtMoneda3, TxtMoneda19. The last step then
    ''' hands over to txtFocus with the marker "linea".
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 : TxtMoneda3.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 : TxtMoneda19.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys use a fixed focus map. From TextBox9, Up returns to the header's last field,
    ''' TextBox7. In the detail, Down from TxtMoneda19 or TxtMoneda6 wraps back to TextBox9, and Up
    ''' from TxtMoneda3 jumps past TextBox10 to TextBox9.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda19.Focus()
        End Select
    End Sub
    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda19.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                Textbox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Textbox4.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down moves to txtFocus without setting the "linea" text, and Enter in this box does the
    ''' same.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the first header field wraps to TextBox7, the last one, so arrow navigation in the
    ''' header loops.
    ''' </summary>
    Private Sub txtNumSucursal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
#End Region

End Class
End Namespace
