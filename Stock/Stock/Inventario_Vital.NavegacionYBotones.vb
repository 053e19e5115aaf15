' Drives the inventory form's record navigation, search, currency display and keyboard flow.
' Navigation keeps a cursor over dtCodigo, a list of inventory codes that VerificarDatos reloads
' when the CargarDatos flag is set. Each move calls AsignarDataBinds, which reads the current
' code, loads that inventory's header into dtDescripcion, copies its fields into the controls
' through short-lived bindings and then loads the detail. Buscar reaches the same header load
' through AsignarDataBindsBuscar, using a key picked in the lookup dialog. The currency code held
' in TextBox6.Tag decides the decimals and exchange rates shown, while the toolbar, hover and
' KeyPress handlers send input to these routines and move focus from field to field.
Namespace Stock
Partial Public Class Inventario_Vital
    Inherits System.Windows.Forms.Form

#Region "Variables generales"

#End Region

#Region "Codigo Generado"
#End Region

#Region "Methods"

    ''' <summary>
    ''' Each navigation method follows the same order: refresh the code list if needed, move the
    ''' cursor, then rebind. The rebind must come last because AsignarDataBinds takes the inventory
    ''' code from the row the cursor points at.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        ' The CurrencyManager for dtCodigo owns the cursor. Because VerificarDatos can swap
        ' dtCodigo for a new table, the manager is looked up again on every call.
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' Setting a position past the end is clamped by the CurrencyManager, so Siguiente on the
        ' last record stays on the last record. Anterior on the first record likewise stays at 0.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last index; with 12 codes the cursor goes to 11.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Lists inventories joined to their voucher type for the current company. Each shows as
    ''' voucher number plus inventory number, described as PARCIAL or GENERAL by TIPOINVENTARIO and
    ''' shown with a dd/mm/yyyy date.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("INVENTARIO I INNER JOIN TIPOCOMPROBANTE TC ON I.CODCOMPROBANTE = TC.CODCOMPROBANTE", _
        "CASE WHEN TIPOINVENTARIO = 0 THEN 'PARCIAL' ELSE 'GENERAL' END", _
        "CODINVENTARIO", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMINVENTARIO)", "Buscar Inventario", "I.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", "Fecha", _
        "", "", "", "", "", "", "")
        ' A key of "0" means the dialog closed without a choice, and the form is left as it was.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            ' This loads the chosen inventory without moving the dtCodigo cursor, so the next
            ' Siguiente or Anterior continues from the position held before the search.
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' CargarDatos works as a one-shot dirty flag: the code list is fetched for the current company
    ''' and branch only once after it is set. On a reload, AsignarDataBinds runs here and then again
    ''' in the calling navigation method.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            ' The old table's rows are emptied before the reference is replaced, so bindings still
            ' attached to the old table see no rows.
            dtCodigo.Rows.Clear()
            dtCodigo = sentInventario.DsRecorrerCodigo(EmpCodigo, SucCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds every header control, lets the bindings push the current row's values, then clears
    ''' them all at the end. The controls keep the values as plain text, and edits do not write back
    ''' into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' TextBox1 must be bound first, because its Text (the current CODINVENTARIO) is the key
        ' used to fetch the description row just below.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODINVENTARIO"))
        dtDescripcion.Rows.Clear()
        ' Val turns the code text into a number; an empty or non-numeric text gives 0.
        dtDescripcion = sentInventario.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMINVENTARIO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINVENTARIO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' Only the currency code comes from the inventory row. The currency's number and
        ' description are looked up from the MONEDA table using the Tag that was just bound.
        TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
        Label7.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        ' DecimalMoneda needs TextBox6.Tag already set, since it reads the currency's DECIMALES
        ' value.
        Call DecimalMoneda()

        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOINVENTARIO"))
        ' The binding only drives RadioButton1, so a false TIPOINVENTARIO (partial) has to select
        ' RadioButton2 explicitly.
        If RadioButton1.Checked = False Then RadioButton2.Checked = True
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        ' All bindings are dropped here, after the values have been pushed. The TextoSQL calls
        ' below therefore work on the unbound text.
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        ' The detail is loaded only after the header is in place, and the type choice is then
        ' locked because it cannot be changed on an existing inventory.
        CargarDetalle()
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub

    ''' <summary>
    ''' Same sequence as AsignarDataBinds, except that the key comes from the search instead of
    ''' TextBox1's binding to dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentInventario.DsRecorrerDescripcion(parametro_busqueda)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMINVENTARIO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINVENTARIO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
        Label7.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        Call DecimalMoneda()

        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOINVENTARIO"))
        If RadioButton1.Checked = False Then RadioButton2.Checked = True
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarDetalle()
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub

    ''' <summary>
    ''' Every control bound in the two Asignar methods must be listed here. A missing one would make
    ''' the next Add raise an error for a duplicate Text binding.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label20.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Rows(0) throws when no default currency exists, which sends control to the Catch block.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox6.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            Call MonedaCotizacion()
        Catch
            Call Mensaje("No existe moneda predeterminada", WinPopup1)
            Call Cancelar()
        Finally
        End Try
    End Sub

    Private Sub DecimalMoneda()

        ' The decimals of the two exchange-rate boxes follow the company setting. The decimals of
        ' TxtMoneda4, TxtMoneda6 and TxtMoneda12 follow the selected currency.
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        'Valida cantidades decimales
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else : canDecimales = CANDECIMALESIMPORTE
        End If

        ' For example, a currency whose DECIMALES is "0" shows its amounts and the TxtMoneda12
        ' total as whole numbers.
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim cotizacion As New DataSet

            Call DecimalMoneda()
            ' Rates are fetched for the currency in TextBox6.Tag on the date in Fecha1, so both
            ' must be set before this call.
            cotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' A binding to "Table.Cotizacion1venta" shows the first row of that table. Unlike the
            ' header bindings, these stay attached.
            TxtMoneda1.DataBindings.Add(New Binding("Text", cotizacion, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", cotizacion, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
        Finally
            ' This check runs whether or not the lookup succeeded, so a rate returned as "0" also
            ' raises the message.
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Call Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Gets the buying-currency rate for the product's currency (TextBox10.Tag) on the inventory
    ''' date.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim cotizacion As New DataSet
        cotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", cotizacion, "Table.Cotizacion1Venta"))
        ' Clearing the binding right after adding it keeps the pushed value as a snapshot, in the
        ' same way as the header fields.
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' The result is compared with True, not with "0" as in DecimalMoneda. The product's currency
    ''' decides the decimals for TxtMoneda15 and TxtMoneda18.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If

    End Sub

    ''' <summary>
    ''' Adds up the Total column of detInventario into TxtMoneda12. An empty detail gives 0, and
    ''' totals of 10.50 and 4 give 14.50.
    ''' </summary>
    Private Sub MakeTotales()
        Dim i As Integer
        Dim nValor As Decimal
        i = 1
        Dim sum As Decimal
        With detInventario
            ' The loop counts from 1, so the row index is shifted by one. Three rows read indices
            ' 0, 1 and 2.
            For i = 1 To .Rows.Count
                nValor = .Rows(i - 1).Item("Total")
                sum = sum + nValor
            Next i
        End With
        TxtMoneda12.Text = sum
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

#End Region

#Region "Botones"

    ''' <summary>
    ''' Each toolbar button only delegates to its routine of the same name, so the logic stays
    ''' callable without a click.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

#End Region

#Region "Detalle"

    ''' <summary>
    ''' Writes "linea" into txtFocus and moves focus there, the same pair used when Enter is pressed
    ''' in TxtMoneda4.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' This is a second handler on the same Volcar2 click, so one click runs the pair twice.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 are two versions of one button that swap visibility to give a hover
    ''' effect. Borrar1 and Borrar2 below work the same way.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

#End Region

#Region "Controles"

    ''' <summary>
    ''' Asc gives the key's character code: 13 is Enter, 42 is '*' and 0 is the null character.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)

        If nAscii = 13 Then
            TextBox3.Focus()
        End If

        ' '*' opens the branch lookup and fills code, number and description from the chosen row.
        If nAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label1.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Marking the key handled keeps the '*' out of the text box.
            e.Handled = True
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)

        ' Enter moves through the header in order: branch, voucher type, date, then product code.
        If nAscii = 13 Then
            Fecha1.Focus()
        End If

        If nAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)

        If nAscii = 13 Then
            TextBox9.Focus()
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)

        If nAscii = 42 Then
            ' The product lookup is offered only while cmdGrabar is enabled. It lists active
            ' products of the current company.
            If cmdGrabar.Enabled = True Then
                Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", _
                "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = MdBuscador.Campo_clave_tablas
                    TextBox9.Text = MdBuscador.Campo_numero_tablas
                    TextBox10.Text = MdBuscador.Campo_descripcion_tablas
                    ' MANEJAVENC is read by barcode and decides where Enter sends focus next.
                    manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
                End If
            End If
            e.Handled = True
        End If

        ' It is read again on Enter, because the barcode may have been typed rather than picked.
        If nAscii = 13 Then
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            ' A value of 1 routes focus to Fecha3 before the quantity field, and any other value
            ' goes straight to TxtMoneda3.
            If manejavenc = 1 Then
                Fecha3.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)

        If nAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)

        If nAscii = 13 Then
            TxtMoneda4.Focus()
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)

        If nAscii = 13 Then
            ' Enter on the last detail field triggers the same "linea" action as the Volcar2
            ' button.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The returned text is shown through Mensaje. The shared helper validates the typed branch
    ''' number against SUCURSAL.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox2.Text <> "" Then
            ' ISNULL makes a branch with no parent come back as 0.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(Me.TextBox2.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then
                ' A branch without a parent counts as its own. Branch 5 with no parent gives 5,
                ' and branch 7 under branch 3 gives 3.
                codSucursalPertenece = Me.TextBox2.Tag
            End If
        End If

    End Sub

End Class
End Namespace
