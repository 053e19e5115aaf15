' Holds the search, record-loading, printing, currency and keyboard-navigation logic of the
' consignment adjustment form. Buscar and VerificarDatos decide which adjustment to show, and both
' reach a binding routine that copies the header row into the controls, sets currency decimals and
' loads the detail lines. The shared flag CargarDatos ties them together: a successful search sets
' it, and the next VerificarDatos call reloads the list of adjustment codes and then clears it.
' Printing resolves a printer per branch, voucher type and machine IP before sending the report.
' The remaining handlers forward toolbar clicks, swap hover images and move focus on Enter.
Imports BD.Conexion
Imports System.Data.SqlClient
Imports System.Drawing.Color
Namespace Stock
Partial Public Class AjusteConsignacion
    Inherits System.Windows.Forms.Form

#Region "Metodos Abm"
#Region "Buscar"
    ''' <summary>
    ''' Opens the shared search dialog over adjustments joined to voucher type, concept, branch and
    ''' supplier, filtered by company. The list shows type, date and branch columns, and the type
    ''' column maps TIPOAJUSTE 0 to "MENOS (-)" and any other value to "MAS (+)".
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla(
        "AJUSTE A" + _
        " INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE" + _
        " INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO" + _
        " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL" + _
        " INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = A.CODPROVEEDOR",
        "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE) + ' - ' + RTRIM(C.DESCONCEPTO)",
        "CODAJUSTE",
        "RTRIM(NUMAJUSTE)",
        "Buscar Ajuste",
        "A.CODEMPRESA = ",
        "",
        "",
        "(CASE WHEN TIPOAJUSTE = 0 THEN 'MENOS (-)' ELSE 'MAS (+)' END)",
        "Tipo",
        "CONVERT(VARCHAR(10),FECHAAJUSTE,103)",
        "Fecha",
        "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)",
        "Sucursal",
        "", "", "")
        ' The dialog leaves "0" in Campo_clave_tablas when nothing is picked, so the form is
        ' untouched in that case. Otherwise the chosen CODAJUSTE is loaded, and CargarDatos is
        ' raised so the next VerificarDatos rebuilds the navigation list.
        If Not MdBuscador.Campo_clave_tablas = "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
#End Region

#Region "VerificarDatos"
    Sub VerificarDatos()
        ' Runs only after a search has raised the flag. It reloads the company's adjustment codes
        ' into dtCodigo and rebinds, and lowering the flag afterwards stops later calls from
        ' repeating the reload.
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentAjustes.DsRecorrerCodigoCons(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the header controls from the adjustment whose code is in TextBox1. Each control is
    ''' bound to dtDescripcion so it takes the row's value, and then every binding is removed so the
    ''' controls keep plain values that can be edited without writing back to the table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        'esto funciona como un clear
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 is bound to the code list before dtDescripcion is queried, because the query
        ' reads its key from TextBox1.Text.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODAJUSTE"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustes.DsRecorrerDescripcionCons(Val(TextBox1.Text))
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
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))
        'CargarDecimalesMoneda
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        ' Checked follows TIPOAJUSTE, so a zero (the "MENOS (-)" case in the search list) leaves
        ' RadioButton1 unchecked. The branch below then selects RadioButton2 so that one option of
        ' the pair always shows.
        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOAJUSTE"))

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        If RadioButton1.Checked Then
        Else
            RadioButton2.Checked = True
        End If
        ' Clearing the bindings here detaches the controls from dtDescripcion, and TextoSQL then
        ' reformats the copied rate and amount texts with the decimals set above.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
        'estos radiobutton no se pueden modificar y solo agregar
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub
    ''' <summary>
    ''' Performs the same header load as AsignarDataBinds, reading the key from TextBox1.Text, but
    ''' leaves TextBox1 itself unbound to the navigation list because Buscar has just written the
    ''' selected code into it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        'esto funciona como un clear
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustes.DsRecorrerDescripcionCons(Val(TextBox1.Text))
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
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))
        'CargarDecimalesMoneda
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOAJUSTE"))

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        If RadioButton1.Checked Then
        Else
            RadioButton2.Checked = True
        End If
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
        'estos radiobutton no se pueden modificar y solo agregar

        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub
#End Region

#End Region

#Region "Metodos"
    ''' <summary>
    ''' Asks before printing, then keeps looking up the configured printer for this branch, voucher
    ''' type and machine IP until it names a valid printer or the user cancels. It relies on
    ''' codSucursalPertenece and nomImpresora already holding values from earlier steps.
    ''' </summary>
    Private Sub ImprimirComprobante()
        If (MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes) Then
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If (MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", vbCritical + vbOKCancel, "Impresión de Comprobante") = vbOK) Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim pd As New System.Drawing.Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    ' Printer names are checked through PrinterSettings.IsValid. An invalid name
                    ' is reset to "" so the loop prompts again.
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If
            End While
            ' Reached either with a valid printer or after Cancel. An empty name here means the
            ' user gave up, so nothing is printed.
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
                Exit Sub
            End If
            Mensaje("Imprimiendo comprobante", WinPopup1)
            reporte = New Reportes.impAjuste
            ' The report data comes from the adjustment in TextBox1 and uses Candecimales, so
            ' amounts print with the same decimals DecimalMoneda chose for the screen.
            reporte.SetDataSource(informe.ImpAjuste(Val(TextBox1.Text), Candecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' Prints one copy, uncollated, over the full page range, and then the report is closed
            ' and disposed before the method exits.
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Close()
            reporte.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Unlike ImprimirComprobante, this method resolves the branch and printer itself before asking
    ''' the user, so it works for a record loaded from the database.
    ''' </summary>
    Private Sub ReimprimirComprobante()
        'cargar sucursal
        If txtNumSucursal.Text <> "" Then
            ' A branch can point to a parent branch whose printer setup applies. ISNULL turns a
            ' missing parent into 0, and 0 falls back to the branch's own code. For example, with
            ' a null parent and Tag 5, codSucursalPertenece becomes 5.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(txtNumSucursal.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = CLng(txtNumSucursal.Tag)
        End If
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        Dim pd As New System.Drawing.Printing.PrintDocument
        pd.PrinterSettings.PrinterName = nomImpresora
        ' The printer is validated up front, so the loop below prompts only when no valid printer
        ' was found.
        If Not pd.PrinterSettings.IsValid Then
            Mensaje("La impresora especificada no es válida", WinPopup1)
            nomImpresora = ""
        End If
        pd.Dispose()
        If (MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes) Then
            While nomImpresora = ""
                If (MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok) Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim pdx As New System.Drawing.Printing.PrintDocument
                    pdx.PrinterSettings.PrinterName = nomImpresora
                    If Not pdx.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    pdx.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
                Exit Sub
            End If
            Mensaje("Imprimiendo comprobante", WinPopup1)
            reporte = New Reportes.impAjuste
            reporte.SetDataSource(informe.ImpAjuste(Val(TextBox1.Text), Candecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Close()
            reporte.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Loads the company's default currency from MONEDA ordered by PRIORIDAD and takes the first
    ''' row. Any failure, including a table with no rows, shows a message and cancels the edit. On
    ''' success the exchange rates for the current date are loaded.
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
    ''' Sets two independent precisions. The rate fields follow the company-wide DecimalPrincipal
    ''' setting, while the amount fields and Candecimales follow the selected currency's DECIMALES
    ''' column. For example, if DECIMALES reads "0", TxtMoneda4, TxtMoneda6 and TxtMoneda12 show
    ''' whole numbers and the printout does too.
    ''' </summary>
    Private Sub DecimalMoneda()
        'Decimales
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            'no se cargan decimales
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
    ''' Fetches the selling rates of the currency in TextBox6.Tag for the date in Fecha1. Decimals
    ''' are set first so the rates are formatted with the right precision.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsTemp As New DataSet
            DecimalMoneda()
            dsTemp = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' Each binding is added and removed at once. This copies the rate from the first row
            ' of "Table" into the text box without keeping a link to the temporary DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsTemp, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsTemp, "Table.Cotizacion2venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
            ' On any error, such as an empty result or a missing column, both rates are forced to
            ' "0" so the warning in Finally reports the missing rate.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
        Finally
            ' Any error above sets both rates to "0". This warning runs either way, but it only
            ' fires when a rate reads "0".
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads only the first selling rate of the product's currency (TextBox10.Tag) for the date in
    ''' Fecha1, using the same bind-then-clear copy. There is no Try here, so a failed lookup
    ''' reaches the caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim dsTemp As New DataSet
        dsTemp = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsTemp, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Sets the decimals of the product rate and its related amount field from the DECIMALES value
    ''' of the product's currency, choosing between CANDECIMALESIMPORTE and zero.
    ''' </summary>
    Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

#End Region

#Region "Eventos Botonera"
    ''' <summary>
    ''' Each toolbar handler only forwards to the matching record operation, so any change in
    ''' behaviour belongs in those methods rather than here.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Buscar()
    End Sub

#End Region

#Region "Detalles"
    ''' <summary>
    ''' The marker "linea" is written before Focus, so it is already in txtFocus when that control
    ''' receives focus.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Each button is a pair of controls that swap visibility: moving over the normal one shows the
    ''' hover one. Only Borrar2 and Volcar2 handle Click, so clicks act on the hover version, which
    ''' appears as soon as the pointer moves over the button.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Leaving the hover control restores the normal one, which keeps exactly one control of the
    ''' pair visible.
    ''' </summary>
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

#Region "KeyPress"
    ''' <summary>
    ''' Enter (13) jumps to the observation box. An asterisk (42) opens the concept search and, when
    ''' something is chosen, copies its key, number and description. Setting Handled keeps the
    ''' asterisk from being typed into the field.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox7.Tag = (MdBuscador.Campo_clave_tablas)
                TextBox7.Text = (MdBuscador.Campo_numero_tablas)
                Label29.Text = (MdBuscador.Campo_descripcion_tablas)
            End If
            e.Handled = True
        End If
        ' Asc of a null key char gives 0. Such keys are marked handled so the text box ignores
        ' them.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        ' The branch search opens only while the field is editable, so a read-only branch cannot
        ' be changed through the asterisk shortcut.
        If KeyAscii = 42 And Not txtNumSucursal.ReadOnly Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                txtNumSucursal.Tag = (MdBuscador.Campo_clave_tablas)
                txtNumSucursal.Text = (MdBuscador.Campo_numero_tablas)
                lblDescripSucursal.Text = (MdBuscador.Campo_descripcion_tablas)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the observation box, and an asterisk opens the voucher-type search, filling
    ''' the Tag with the key that the printer lookups later concatenate into their filter.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox3.Tag = (MdBuscador.Campo_clave_tablas)
                TextBox3.Text = (MdBuscador.Campo_numero_tablas)
                Label20.Text = (MdBuscador.Campo_descripcion_tablas)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Setting KeyAscii to 0 marks the Enter as handled, so it moves focus to the supplier
        ' field instead of reaching the observation text. The other handlers do not zero the key
        ' and let Enter through.
        If KeyAscii = 13 Then
            TextBox5.Focus()
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the adjustment number to the date. Together with the other handlers this
    ''' forms the tab order: branch, voucher type, observation, supplier, and number, date, concept.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

End Class
End Namespace
