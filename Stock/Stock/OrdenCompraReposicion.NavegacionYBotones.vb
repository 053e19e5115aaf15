' Drives the record-level workflow of the purchase order form: cancel, delete, search and
' first/previous/next/last navigation, plus loading the currency default, exchange rates and
' decimal settings. Navigation and search both end in header binding. The list of order codes in
' dtCodigo puts a code into TextBox1, that code loads dtDescripcion, its columns are bound to the
' header controls, and then CargarDetalle fills the lines. The shared flag CargarDatos decides
' when VerificarDatos must query dtCodigo again; deletes, cancels and searches set it, and the
' reload clears it. Button, mouse and key handlers only route user actions into these methods.
Namespace Stock
Partial Public Class OrdenCompraReposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation and, on Yes, returns the form to browse mode; the branch taken depends
    ''' on whether a line edit is in progress, which is detected from the Grabar button caption.
    ''' </summary>
    Private Sub Cancelar()

        'CONFIRMAR SI SE DESEA CANCELAR LA OPERACION
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Orden de Compra") = MsgBoxResult.Yes Then
            ' Unlocks the branch, supplier, voucher type, currency and both rate fields, which
            ' edit mode may have left read-only.
            TextBox17.ReadOnly = False
            TextBox2.ReadOnly = False
            TextBox3.ReadOnly = False
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TxtMoneda2.ReadOnly = False

            HabilitarBotones()
            cmdNuevo.Focus()
            ' Set before the branch so that the VerificarDatos call in the Else path queries the
            ' order code list again instead of reusing dtCodigo.
            CargarDatos = True

            'si se esta modificando el dato
            If cmdGrabar.Text = "&Grabar Mod." Then
                'reestablecer el boton e inicializar linea a cero
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                'reestablece los valores del detalle
                EstadoDetalle = 0
                Try
                    ' UnSelect can throw when the grid has no usable current row, and the empty
                    ' Catch lets the cancel finish anyway.
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception

                End Try
            Else
                'limpiar los datos del encabezado
                limpiar()
                ' Header and detail are cleared first; VerificarDatos then reloads dtCodigo
                ' because CargarDatos was set to True above.
                limpiarDetalle()
                VerificarDatos()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Deletes the order shown, but only if two gates pass: the order must not be tied to a
    ''' replenishment, and the user must confirm.
    ''' </summary>
    Private Sub Eliminar()

        ' Looks up order codes recorded in the detail of the replenishment whose number is in
        ' TextBox5; a non-empty result means the replenishment already references an order, so
        ' deletion is refused. Apostrophes are doubled so that a number containing one stays
        ' inside the SQL string literal.
        If funcion.ExecuteScalar("SELECT MAX(CODORDENCOMPRA) FROM ORDENREPOSICIONDETALLE RD 
INNER JOIN ORDENREPOSICION REP ON REP.CODREPOSICION = RD.CODREPOSICION 
WHERE REP.NUMREPOSICION = '" & Replace(TextBox5.Text, "'", "''") & "' ") <> "" Then

            Principal.Mensaje("Esta Orden de Compra no puede ser eliminado porque esta ligada a una Reposicion.", WinPopup1)
            cmdNuevo.Focus()
            Return
        End If

        'confirmar si desea eliminar el registro
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Orden de Compra") = MsgBoxResult.Yes Then
            ' The order code comes from TextBox1 through Val, so a blank code becomes 0. The
            ' header keys are read from the Tag values that the bindings placed on the branch,
            ' currency and voucher type fields, and the current detail collection is passed along
            ' with the amounts.
            If sentOrdenCompra.Eliminar(Val(TextBox1.Text), EmpCodigo, UsuCodigo, CType(TextBox17.Tag, Long), CType(TextBox6.Tag, Long), CType(TextBox4.Text, String), Fecha1.FechaCadena, CType(TextBox3.Tag, Long), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detOrdenCompra, TxtMoneda12.TxtMonedaBase) = True Then
                Principal.Mensaje("Registro eliminado correctamente", WinPopup1)

                'limpiar los datos
                limpiar()

                'si trabaja con dataview , establecemos esta variable a true el cual ejecutara la carga de nuevo en VerificarDatos
                CargarDatos = True

                'asignar los elemento de la fuente de datos a los controles del formulario
                VerificarDatos()
                Principal.Mensaje("Registro Eliminado", WinPopup1)
            Else
                ' On failure the form stays as it was and the list is not reloaded.
                Principal.Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        ' Reached on both Yes and No, so focus returns to Nuevo after every outcome; the refusal
        ' above sets focus itself before returning.
        cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Each navigation method follows the same order: reset the detail state, reload the code list
    ''' if flagged, move the position, then rebind the header from the new current code.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        ' The position is held by the CurrencyManager of dtCodigo, the same source TextBox1 is
        ' bound to, so moving it changes the code that AsignarDataBinds reads.
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' CurrencyManager keeps Position within 0..Count-1, so Siguiente on the last record stays
        ' there and the record is simply rebound.
        BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        ' At the first record the -1 is clamped back to 0.
        BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 addresses the last row; with five codes loaded it is 4.
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Lazy reload: dtCodigo is queried again only while CargarDatos is True, and the flag is
    ''' dropped afterwards. Repeated navigation clicks therefore reuse the loaded list until a
    ''' caller raises the flag again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then

            'limpia los datos del dataset para evitar que siga acumulando mas columnnas
            dtCodigo.Rows.Clear()

            'carga los datos a dtCodigo
            dtCodigo = sentOrdenCompra.DsRecorrerCodigo(EmpCodigo)
            'Asigna los binds
            AsignarDataBinds()
            'CargarDatos lo establece false para que no siga actualizando el dataview a menos que una nueva fila sea insertada o eliminada
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the header to the order at the current dtCodigo position. TextBox1 gets the code,
    ''' that code fetches dtDescripcion, and each header control is bound to one of its columns.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        'datbind encabezado
        'asignar el binds a el dataview, donde aparecera el codigo, en el text del textbox1
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODORDENCOMPRA"))

        'limpia el dataset antes de asignar los valores
        dtDescripcion.Rows.Clear()
        ' TextBox1.Text already holds the bound code here; Val turns a blank or non-numeric value
        ' into 0.
        dtDescripcion = sentOrdenCompra.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        ' With no current order (code 0), the header controls get no new bindings and no detail is
        ' loaded.
        If Val(TextBox1.Text) = 0 Then Exit Sub
        'datbind encabezado
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "PLAZO"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMORDENCOMPRA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAORDEN"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODREPOSICION"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMREPOSICION"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAREPOSICION"))
        CheckBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "TIPOPROVEEDOR"))
        ' The checkbox is driven from its Tag rather than bound directly: a TIPOPROVEEDOR of 0
        ' unchecks it, and any other value, such as 1, checks it. The same checkbox decides in
        ' TextBox2_KeyPress whether laboratories or suppliers are searched.
        If Val(CheckBox2.Tag) = 0 Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If

        'Datos de la Moneda
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        ' Called only after TextBox6 is bound, because DecimalMoneda looks up the decimals of the
        ' currency number now shown there.
        DecimalMoneda()
        DecimalCotizacion()

        'Datos del Transporte
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTRANSPORTE"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSPORTE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTRANSPORTE"))

        'Dato del Estado
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        'Dato de la Cotizacion
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        'datos de la sucursal
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        ' The printer is looked up by branch, voucher type and this machine's IP, so this must run
        ' after the sucursal and comprobante Tags are bound; the tags are concatenated into the
        ' condition text as they stand.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        'datbind detalle
        LimpiarDatabinds()
        ' Bindings are dropped a second time only after every lookup above has read the bound
        ' values.
        LimpiarDatabindsMoneda()

        'Poner el separador decimal 
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        'cargar el detalle
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Search variant of AsignarDataBinds. It adds no binding on TextBox1, so the order code comes
    ''' from whatever the caller wrote there, and the dtCodigo position does not move.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        'datbind encabezado
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Dispose()

        'cargar los datos en el dataset
        dtDescripcion.Clear()
        dtDescripcion = sentOrdenCompra.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        ' A code of 0 ends here with no header bindings added, as in AsignarDataBinds.
        If Val(TextBox1.Text) = 0 Then Exit Sub
        'datbind encabezado
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "PLAZO"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMORDENCOMPRA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAORDEN"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODREPOSICION"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMREPOSICION"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAREPOSICION"))
        CheckBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "TIPOPROVEEDOR"))
        If Val(CheckBox2.Tag) = 0 Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If

        'Datos de la Moneda
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()

        'Datos del Transporte
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTRANSPORTE"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSPORTE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTRANSPORTE"))

        'Dato del Estado
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        'Dato de la Cotizacion
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))


        'datos de la sucursal
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        'datbind detalle
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        'Poner el separador decimal 
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        'cargar el detalle
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Fills the currency fields with the company's default currency, which Predeterminado chooses
    ''' using the PRIORIDAD column. It then sets the decimals and loads that currency's exchange
    ''' rates.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            'Moneda Padrón
            Dim dtmondedapredeterminado As New DataSet
            dtmondedapredeterminado = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            ' Adding a binding to the Table member copies the first row's values into the
            ' controls. Clearing the bindings right after keeps those values while detaching the
            ' controls from the temporary dataset.
            Label21.DataBindings.Add(New Binding("Text", dtmondedapredeterminado, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dtmondedapredeterminado, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dtmondedapredeterminado, "Table.CODMONEDA"))

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            'decimales
            DecimalCotizacion()
            ' TextBox6 must be filled first, because DecimalMoneda reads its Text and
            ' MonedaCotizacion reads its Tag.
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            ' Any failure in the lookup or in the follow-up calls leaves the currency blank with a
            ' Tag of 0.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads the two sale rates of the currency in TextBox6.Tag for the order date into the rate
    ''' fields, using the same bind-then-clear copy as MonedaPredeterminada.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtmondedapredeterminado As New DataSet
            ' CType of an empty or non-numeric Tag throws here, and the exception lands in the
            ' empty Catch.
            dtmondedapredeterminado = funcion.Moneda_Cotizacion(EmpCodigo, CType(TextBox6.Tag, Long), Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtmondedapredeterminado, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtmondedapredeterminado, "Table.Cotizacion2Venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            'Poner el separador decimal 
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch ex As Exception

        Finally
            ' Placed in Finally so the missing-rate warning appears whenever either rate field
            ' ends up empty, including after an exception.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Product-line counterpart of MonedaCotizacion: the currency comes from TextBox10.Tag, and
    ''' only the first sale rate is copied into TxtMoneda15. There is no Try, so a failing lookup
    ''' propagates to the caller.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()

        Dim dtmondedapredeterminado As New DataSet
        dtmondedapredeterminado = funcion.Moneda_Cotizacion(EmpCodigo, CType(TextBox10.Tag, Long), Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dtmondedapredeterminado, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()

        'Poner el separador decimal 
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    ''' <summary>
    ''' Any nonzero DECIMALES value for the currency number in TextBox6 switches the three amount
    ''' fields to CANDECIMALESIMPORTE places; a 0, blank or non-numeric value gives whole amounts.
    ''' For example, DECIMALES 2 yields CANDECIMALESIMPORTE places, not 2.
    ''' </summary>
    Public Sub DecimalMoneda()

        decimales = Val(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo))
        If decimales = 0 Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub

    ''' <summary>
    ''' Rate precision is a company-wide setting from DecimalPrincipal, independent of the currency
    ''' chosen.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub

    Public Sub DecimalCotizacionProducto()
        ' The DECIMALES text looked up for the product currency is converted to Boolean, so a
        ' nonzero number selects CANDECIMALESIMPORTE for both product rate fields and 0 selects no
        ' decimals.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0

        End If
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()

    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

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

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        'si el txtfocus.text = linea , asigna a True la propiedad volcando yq ue se esta en cargando los datos del RowEnter de la clase PropertiesDatagrid
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Opens the generic search over the company's purchase orders, listing each as number /
    ''' voucher type with its branch and its date in dd/mm/yyyy form (SQL Server style 103); the
    ''' chosen CODORDENCOMPRA is the key.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("ORDENCOMPRA OC INNER JOIN TIPOCOMPROBANTE TC ON OC.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OC.CODSUCURSAL = S.CODSUCURSAL", "CAST(OC.NUMORDENCOMPRA AS VARCHAR)+' / '+ TC.NUMTIPOCOMPRO", "CODORDENCOMPRA", "CONVERT(VARCHAR(10), FECHAORDEN, 103)", "Orden de Compra", "OC.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "")
        ' A key of 0 means nothing was selected, and the form stays as it was.
        If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            AsignarDataBindsBuscar(CLng(MdBuscador.Campo_clave_tablas))

            ' Set so the next navigation reloads dtCodigo, since the found order was loaded
            ' outside the navigation list.
            CargarDatos = True
            CargarDetalle()
            LinkLabel8.Visible = False
            ' LinkLabel8 is shown only when the order's replenishment has no order codes in its
            ' detail; the same check blocks Eliminar.
            If funcion.ExecuteScalar("SELECT MAX(CODORDENCOMPRA) FROM ORDENREPOSICIONDETALLE RD 
INNER JOIN ORDENREPOSICION REP ON REP.CODREPOSICION = RD.CODREPOSICION 
WHERE REP.NUMREPOSICION = '" & Replace(TextBox5.Text, "'", "''") & "' ") <> "" Then
                LinkLabel8.Visible = False
            Else
                LinkLabel8.Visible = True

            End If

        End If
    End Sub

    ''' <summary>
    ''' Hover swap: moving over the idle image hides it and shows the active one, whose MouseLeave
    ''' restores the idle image.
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
    ''' Same hover swap for the delete-line button pair.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Filters keys typed in the supplier field: characters missing from StringCadena are
    ''' swallowed, Enter moves to the replenishment field, and '*' opens the supplier search.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim resp As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in StringCadena; setting resp to 0 later
        ' marks the key as handled, so it never reaches the textbox.
        If InStr(StringCadena, Chr(resp)) = 0 Then

            'Si no es numero, letra o la letra ñ, no pasa nada
            resp = 0

        Else

            ' Enter is 13 and only reaches this point if StringCadena contains it.
            If resp = 13 Then
                TextBox5.Focus()

            End If

            ' 42 is '*'; the search only opens while the field is editable.
            If resp = 42 And TextBox2.ReadOnly = False Then
                ''Buscar Proveedores
                If CheckBox2.Checked = True Then
                    MdBuscador.Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
                    ' tipoproveedor records which table the chosen key belongs to: 1 for
                    ' laboratories, 0 for suppliers.
                    tipoproveedor = 1
                Else
                    MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
                    tipoproveedor = 0
                End If

                ' The chosen key goes to Tag, the number to Text and the name to Label19, the same
                ' split the header bindings use for these controls.
                If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label19.Text = MdBuscador.Campo_descripcion_tablas
                End If

                ' Set to 0 so the '*' itself is not typed into the field.
                resp = 0

            End If
        End If

        If resp = 0 Then
            e.Handled = True

        End If
    End Sub
End Class
End Namespace
