' Partial Windows Forms class for stock transactions that fills the header fields from a searched
' record, sets the default currency and its exchange rates, and decides how many decimals the
' rate, amount and price boxes show. Values are copied into controls by adding data bindings and
' then removing them, so controls keep plain text and Tag keys rather than staying tied to a
' table. Toolbar buttons only forward to form-level actions. Key handlers filter input, open
' lookups with '*', and move focus with Enter and the arrow keys. Validation checks the origin and
' destination cost centers.
Namespace Stock
Partial Public Class Transacciones
    Inherits System.Windows.Forms.Form

#Region "Funciones"

    ''' <summary>
    ''' Loads the transaction whose number is in TextBox8 into the header controls. Each field gets
    ''' its display number in Text and its internal key in Tag. The bindings are dropped again
    ''' before the detail grid is loaded, so the controls keep only the copied values.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Old bindings must be removed first, because adding a second Binding for the same
        ' property on a control throws.
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = Me.SentTransferencias.DsRecorrerDescripciontTransaccion(Val(Me.TextBox8.Text))
        ' The table is replaced before this check, so a zero or non-numeric number leaves the new
        ' result in dtDescripcion but fills no controls and loads no detail.
        If Val(Me.TextBox8.Text) = 0 Then Exit Sub

        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMCENTROORIGEN"))
        Me.TextBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCENTROORIGEN"))
        Me.Label2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESCENTROORIGEN"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMCENTRODESTINO"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCENTRODESTINO"))
        Me.Label3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESCENTRODESTINO"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTRANSACCION"))
        Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHATRANSACCION"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
        Me.TextBox5.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
        Me.Label9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))
        Me.Label12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "USUARIO"))
        ' Runs after TextBox5.Tag is bound, because the currency's decimal count is looked up by
        ' that key. It also runs before the rate boxes are bound, so they take the right number of
        ' decimals.
        DecimalMonedas()
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))
        ' Must run while TextBox1.Tag and TextBox3.Tag hold the branch and voucher keys, since the
        ' filter text is built from them. The filter text fills the key-column argument and ends
        ' in "IP", so IpMaquina is compared against that column.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        LimpiarDatabinds()
        ' Passes the rate text back through the control's TextoSQL, as MonedaCotizacion does after
        ' its own copy.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        CargarDetalle()
        Me.LinkLabel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Puts the highest-priority currency of the company into TextBox5 and Label9, then fetches its
    ''' rates. When there is no such row, Rows(0) throws. The Catch then warns the user and calls
    ''' Cancelar, so the form is never left with an empty currency.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            Me.TextBox5.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            Me.TextBox5.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Me.Label9.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            ' Called last because MonedaCotizacion reads TextBox5.Tag, which was set just above.
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Me.Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the sale rates of the currency in TextBox5.Tag for the date in Fecha1 and copies
    ''' them into TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            ' Sets the decimal count of the rate boxes before any value is copied into them.
            DecimalMonedas()
            Dim ds As DataSet = New DataSet()
            ds = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox5.Tag, Me.Fecha1.FechaCadena)

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            ' The binding is a one-shot copy. "Table.Cotizacion1Venta" selects that column of the
            ' first table, the current row's value lands in Text, and the binding is cleared again
            ' two lines below.
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            ' The empty Catch swallows lookup errors. Finally still runs, so a failed or missing
            ' rate is reported only when one of the two boxes is left empty.
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same one-shot copy as MonedaCotizacion, but for the product currency in TextBox7.Tag, and
    ''' only the first sale rate into TxtMoneda15. There is no Try here, so a failing lookup reaches
    ''' the caller.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As DataSet = New DataSet()
        ds = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox7.Tag, Me.Fecha1.FechaCadena)

        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

        Me.TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' Makes two separate decisions. The rate boxes follow the company flag from DecimalPrincipal.
    ''' The amount and price boxes follow the DECIMALES column of the currency in TextBox5.Tag.
    ''' </summary>
    Private Sub DecimalMonedas()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then        'Variable del formulario Parametros que indica la cantidad de decimales
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        Dim COTIZACION As String = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox5.Tag, EmpCodigo)
        ' Only the exact text "0" gives whole numbers. Any other value, for example "2", gives
        ' CANDECIMALESIMPORTE. The result is kept in the shared field Candecimales as well as
        ' applied below.
        If COTIZACION = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        Me.TxtMoneda5.TxtMonedaDecimales = Candecimales
        Me.TxtMoneda6.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub

    ''' <summary>
    ''' Applies the same "0" rule as DecimalMonedas to the three product boxes, using the currency
    ''' in TextBox7.Tag. Unlike DecimalMonedas, it does not change Candecimales.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        Dim COTIZACION As String = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox7.Tag, EmpCodigo)
        If COTIZACION <> "0" Then
            Me.TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda15.TxtMonedaDecimales = 0
            Me.TxtMoneda18.TxtMonedaDecimales = 0
            Me.TxtMoneda8.TxtMonedaDecimales = 0
        End If
    End Sub

#End Region

#Region "Botones"

    ''' <summary>
    ''' Each toolbar handler forwards to the form method of the same purpose, so the buttons and any
    ''' other caller share one code path.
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

    ''' <summary>
    ''' Stores the marker "linea" in txtFocus and moves focus there. The marker is all that tells
    ''' this request apart from other paths that focus txtFocus with different text.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 take turns being visible to give a hover effect. Volcar2 shows while the
    ''' pointer is over the spot, so Volcar2 is the one that receives the click.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Same hover swap as Volcar1/Volcar2, so Borrar2 is the one that handles the click.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

#End Region

#Region "Validaciones"

    ''' <summary>
    ''' Accepts only characters found in StringCadena. Everything else becomes 0 and is swallowed at
    ''' the end. The filter runs first, so Enter and '*' act only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If InStr(StringCadena, Chr(Numero)) = 0 Then Numero = 0
        If Numero = 13 Then
            Me.TextBox2.Focus()
        End If
        ' Code 42 is '*': it opens the cost center lookup. Buscar_Tabla returns the chosen row in
        ' the shared Campo_*_tablas fields, where a key of 0 means nothing was chosen and the
        ' current values stay.
        If Numero = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label2.Text = Campo_descripcion_tablas
            End If
            ' Marks the '*' as handled so it is never typed into the box, even when the lookup is
            ' cancelled.
            e.Handled = True
        End If

        If Numero = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same filter and lookup as TextBox1_KeyPress, for the destination cost center. Enter moves on
    ''' to the voucher type.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If InStr(StringCadena, Chr(Numero)) = 0 Then Numero = 0
        If Numero = 13 Then
            Me.TextBox3.Focus()
        End If
        If Numero = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label3.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If Numero = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' This handler has no StringCadena filter, so Numero is 0 only for a NUL key and other keys
    ''' are accepted. '*' opens the voucher type lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 13 Then Me.Fecha1.Focus()
        If Numero = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter skips TextBox4 and TextBox9 and goes straight to the product code in TextBox6.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 13 Then
            Me.TextBox6.Focus()
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
    End Sub

    ''' <summary>
    ''' Enter in either rate box also jumps to the product code, ending header entry.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 13 Then
            Me.TextBox6.Focus()
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 13 Then
            Me.TextBox6.Focus()
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 13 Then
            Me.TextBox6.Focus()
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' '*' opens the product lookup only while cmdGrabar is enabled. The lookup is limited to
    ''' active products of the company and shows the original code and the entry date as extra
    ''' columns. The '*' is swallowed whether or not the lookup runs.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 42 Then
            If Me.cmdGrabar.Enabled = True Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox6.Tag = Campo_clave_tablas
                    Me.TextBox6.Text = Campo_numero_tablas
                    Me.TextBox7.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        ' Enter moves from the product code to the first detail value, TxtMoneda3. From there,
        ' Enter moves on to TxtConta1.
        If Numero = 13 Then
            Me.TxtMoneda3.Focus()
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 13 Then
            Me.TxtConta1.Focus()
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Numero As Short = Asc(e.KeyChar)                 'Mantener esta línea para validar solo numeros
        If Numero = 13 Then
            Me.TxtMoneda3.Focus()
        End If
        If Numero = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down walk the same field order as Enter. The header chain is TextBox1, TextBox2,
    ''' TextBox3, TextBox4, Fecha1, TextBox9, TextBox6, TxtMoneda3 and TxtConta1. TextBox5,
    ''' TxtMoneda1 and TxtMoneda2 form a side branch that goes down into TextBox6.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtConta1.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TxtMoneda3.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first header field wraps to TxtMoneda2, the last rate box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TxtMoneda2.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox5 sits after Fecha1 when moving down with the arrows, though Enter in Fecha1 never
    ''' reaches it.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TxtConta1.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Shows whatever message validacion_codigo_tabla_dependiente returns for the code typed, which
    ''' is checked against CENTROCOSTO. The same call also receives cmdGrabar and Label2. An empty
    ''' code then triggers its own prompt and the focus goes back.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox1, Label2, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), WinPopup1)
        If TextBox1.Text = "" Then Mensaje("Ingrese el Centro de Costo de Origen.", WinPopup1) : Me.TextBox1.Focus() : Exit Sub
    End Sub

    ''' <summary>
    ''' Validates the destination code the same way as the origin. An empty box is reported, but the
    ''' check goes on to the same-center test.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label3, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), WinPopup1)

        If TextBox2.Text = "" Then Mensaje("Ingrese el Centro de Costo de Destino.", WinPopup1) : Me.TextBox2.Focus()
        ' Compares the Tag keys, not the typed numbers. For example, origin key 5 and destination
        ' key 5 clear the destination text, Tag and label and send the focus back to it.
        If TextBox2.Tag = TextBox1.Tag Then Mensaje("El Centro de Costo Destino tiene que ser diferente al Centro de Origen", WinPopup1) : TextBox2.Text = "" : TextBox2.Tag = "" : Me.Label3.Text = "" : Me.TextBox2.Focus() : Exit Sub
        Exit Sub
    End Sub

#End Region

End Class
End Namespace
