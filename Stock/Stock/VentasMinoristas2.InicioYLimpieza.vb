' Handles the sales form's gradient background and the saved gradient colours, its start-up, its
' keyboard shortcuts, and the routines that reset, unbind, enable and disable its controls.
' ColorChanged records the two colour-picker names in Color1 and Color2, and _Closing writes those
' names back into the same add entries of ElriVo.xml that Configuraciones reads. On load, Texto
' sets captions, decimal places and fonts and hooks the Escape and Alt+P handlers, and then Nuevo
' runs. The button and panel toggles come in mirrored pairs, and the enabled states of cmdCancelar
' and Panel2 decide what Escape and Alt+P do. Giving focus to txtFocus with a text marker drives
' adding a detail line, the credit-limit check and starting the next line.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Color.Name is stored because Configuraciones reads it back with AColor.
    ''' Refresh repaints the gradient at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' The order here does not matter for painting, because OnPaintBackground reads the
        ' pickers' colours directly and does not read Color1 or Color2.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from the top-left picker colour to
    ''' the bottom-right picker colour, filled over the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, as happens when
        ' the form is minimised. The empty Catch then skips painting for that pass instead of
        ' failing.
        Try
            b = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is created inside the Try, so it can still be Nothing here if the
            ' constructor threw. The check avoids disposing a brush that was never built.
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Any exception from MakeDataStyle is swallowed so that a resize never fails. The repaint
        ' below still runs either way.
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        ' The gradient depends on ClientRectangle, so the whole client area is invalidated and
        ' repainted at the new size, not only the strips the resize uncovered.
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the two gradient colours from ElriVo.xml beside the assembly. A missing file, a
    ''' missing configuration/Usuario element or an add node without key or value throws. When a key
    ''' appears twice, the last one wins.
    ''' </summary>
    Private Sub Configuraciones()
        ' The configuration file is looked for in the directory of the running assembly, not in
        ' the current working directory.
        Dim elEnsamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim laUbicacion As String
        laUbicacion = elEnsamblado.Location()
        Dim AppPath As String = laUbicacion
        AppPath = Path.GetDirectoryName(laUbicacion)
        Dim fi As FileInfo = New FileInfo(AppPath & "\" & "ElriVo.xml")
        Dim xmldoc As XmlDocument = New XmlDocument
        xmldoc.Load(fi.FullName)

        '=============================================================================
        'Las configuraciones que se levantan al iniciar el sistema
        '=============================================================================
        For Each sNode As XmlNode In xmldoc("configuration")("Usuario")
            ' Only elements named add are read. Any other child of Usuario, including comment
            ' nodes whose Name is #comment, is skipped.
            If sNode.Name = "add" Then
                If sNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(sNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If sNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(sNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto runs first, so the captions, decimal settings, the two DataTables and the key handlers
    ''' are in place before Nuevo runs.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Writes the current colour names into the file before the form closes. It reloads ElriVo.xml
    ''' from disk instead of keeping the copy Configuraciones read.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim elEnsamblado As Assembly = Assembly.GetExecutingAssembly()

        Dim laUbicacion As String

        laUbicacion = elEnsamblado.Location()

        Dim AppPath As String = laUbicacion

        AppPath = Path.GetDirectoryName(laUbicacion)

        Dim fi As FileInfo = New FileInfo(AppPath & "\" & "ElriVo.xml")

        Dim xmldoc As XmlDocument = New XmlDocument

        xmldoc.Load(fi.FullName)

        ' Only existing add entries keyed VentasColor1 or VentasColor2 are updated. If either key
        ' is absent, nothing is added for it and that colour is not saved.
        For Each sNode As XmlNode In xmldoc("configuration")("Usuario")
            If sNode.Name = "add" Then
                If sNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    sNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If sNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    sNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The whole document is saved back even when neither key matched, so the file is rewritten
        ' on every close.
        xmldoc.Save(fi.FullName)

    End Sub

    ''' <summary>
    ''' Texto attaches this handler to the form's KeyPress event. Only Escape is acted on, and every
    ''' other key passes through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim kecha As Short

        ' Asc of the Escape character gives 27, which equals the numeric value of Keys.Escape, so
        ' the comparison below works on the character code.
        kecha = Asc(e.KeyChar)

        ' Escape closes the innermost open layer first: Panel1, then Panel3, then Panel4. With no
        ' panel open, it cancels the edit while cmdCancelar is enabled, meaning after
        ' DeshabilitarBotones, and otherwise it closes the form.
        If kecha = Keys.Escape Then
            If Me.Panel1.Visible = True Then
                btCancelar_Click(Nothing, Nothing)
            ElseIf Me.Panel3.Visible = True Then
                cmdCancelarEnvase_Click(Nothing, Nothing)
            ElseIf Me.Panel4.Visible = True Then
                cmdCancelarPresupuestoVenta_Click(Nothing, Nothing)

            Else
                If Me.cmdCancelar.Enabled = True Then
                    Cancelar()
                Else
                    Me.Close()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Texto attaches this handler to KeyDown. The = comparison binds before And, so the test is
    ''' Alt held together with P.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Alt And e.KeyCode = Keys.P Then
            ' Panel2 is enabled only by HabilitarPaneles, so Alt+P loads a budget only while the
            ' header and detail panels are editable.
            If Panel2.Enabled = True Then
                CargarPresupuestoVenta_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to an empty sale. It clears the detail entry through limpiarDetalle, then
    ''' the header boxes, grids, tables, amount boxes and state counters.
    ''' </summary>
    Sub limpiar()
        limpiarDetalle()

        actualizaDetalle = True

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha1.Refresh()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""

        ' Each grid's TableStyles are cleared and its DataSource detached before its table is
        ' emptied below. The rows are therefore cleared while no grid is attached.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing


        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing

        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing

        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dtPresupuestoVenta.Rows.Clear()
        dtEnvase.Rows.Clear()
        dtTicket.Rows.Clear()

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda16.Text = ""
        ' Some amount boxes are reset through TextoSQL(0) instead of being set to empty text, so
        ' those boxes are not left blank the way the others are.
        TxtMoneda17.TextoSQL(0)
        TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)
        TxtMoneda25.TextoSQL(0)
        TxtMoneda27.TextoSQL(0)
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda36.TextoSQL(0)
        TxtMoneda37.TextoSQL(0)
        TxtMoneda38.TextoSQL(0)
        TxtMoneda39.TextoSQL(0)

        NumericUpDown1.Value = 0
        TextBox22.Text = ""
        TextBox25.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label63.Text = ""
        Label42.Text = ""
        Label51.Text = ""

        GroupBox4.Enabled = False
        ' By the captions Texto sets, RadioButton2 is the Crédito option, so a cleared sale starts
        ' as a credit sale. txtFocus_GotFocus checks the credit limit only in that mode.
        RadioButton2.Checked = True
        CheckBox1.Checked = False
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        Panel1.Visible = False
        Panel4.Visible = False

        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)

        ' Resets the payment-form selector and every EstadoDetalle state counter to their starting
        ' values, so the next load or edit begins from a known state.
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0 'inicializa la variable del estado del dgEnvase
        EstadoDetalle8 = 0
        EstadoDetalle9 = 0
        Label45.Text = ""
        Label51.Text = ""

        ' CodTicket returns to 0, and TextBox2 is made editable again in case an earlier step
        ' locked it.
        CodTicket = 0
        TextBox2.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Clears only the amount, cash and change fields. The payment rows are kept;
    ''' Limpiardetallepago is the variant that also empties them.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        TxtMoneda16.Text = "" 'Importe
        TxtMoneda13.Text = "" 'Efectivo
        TextBox25.Text = "" 'Vuelto

    End Sub

    ''' <summary>
    ''' Same three fields as LimpiaFormaPago, and in addition empties detCobranza and detaches the
    ''' instalments grid.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = "" 'Importe
        TxtMoneda13.Text = "" 'Efectivo
        TextBox25.Text = "" 'Vuelto

        detCobranza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
    End Sub

    Private Sub LimpiarPresupuestoVenta()
        TextBox8.Text = ""
        TextBox5.Text = "" 'Usuario
        dtPresupuestoVenta.Rows.Clear()
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' The product and quantity boxes have their Tag reset to 0 as well as their Text, so any value
    ''' held in Tag is cleared too.
    ''' </summary>
    Private Sub LimpiarEnvase()
        TextBox13.Text = "" 'Producto
        TextBox13.Tag = 0
        TextBox19.Text = "" ' Cantidad
        TextBox19.Tag = 0
        TxtMoneda26.Text = "" ' Cantidad
        TxtMoneda28.Text = "" ' codigo del Producto
        TxtMoneda29.Text = "" ' Cantidad Bruta
        TxtMoneda30.Text = "" ' Cantidad Neta
        Label21.Text = "" ' Producto
        Label39.Text = "" ' Producto
        dtEnvase.Rows.Clear()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Removes the bindings from TxtMoneda1 to 23, 25, 27, 31 and 32. The boxes from 33 upward keep
    ''' theirs.
    ''' </summary>
    Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda27.DataBindings.Clear()
        TxtMoneda31.DataBindings.Clear()
        TxtMoneda32.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' WinForms throws when a second binding is added for a property that is already bound. These
    ''' controls must therefore be unbound here before they are bound to a new record.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        Label45.DataBindings.Clear()
        Label51.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Runs once from _Load. It also attaches the KeyPress and KeyDown handlers, so calling it
    ''' again would register Salir and Opciones twice and run each one twice for every key.
    ''' </summary>
    Private Sub Texto()

        ' The two DataTables are created here, so any use of dtCodigo or dtDescripcion must come
        ' after Texto has run.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label32.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha*"
        Label1.Text = "Cliente*"
        Label28.Text = "Vendedor*"
        Label34.Text = "Envíar a"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotización"
        Label30.Text = "% Descuento"
        Label8.Text = "Producto*"
        Label41.Text = "Cantidad Bruta"
        Label10.Text = "Cantidad neta"

        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Total Exenta/Gravada"
        Label15.Text = "Sub Total"
        Label17.Text = "Total Iva"
        Label16.Text = "Total Descuento"
        Label18.Text = "Total Factura"
        Label35.Text = "Total Cobrado"
        Label7.Text = "Vuelto"
        Label44.Text = "Peso Bruto Total"

        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"

        'Control rBtnContado
        RadioButton1.Text = "Contado"
        'Controladores rBtnCredito
        RadioButton2.Text = "Crédito"

        ' Quantity and amount boxes get Principal.CANDECIMALESCANTIDAD decimal places.
        ' TxtMoneda16, commented elsewhere as the amount, and TxtMoneda28, the product code, are
        ' set to zero decimals.
        TxtMoneda33.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda16.TxtMonedaDecimales = 0
        'Caracteristicas de la moneda de envase
        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda28.TxtMonedaDecimales = 0
        TxtMoneda29.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda30.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        'Caracteristicas de la moneda de Presupuesto Venta
        TxtMoneda34.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda35.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD 'Cantidad

        ' These controls stay on the form but are hidden from the user.
        TextBox1.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False 'Total Descuento
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda31.Visible = False
        TxtMoneda32.Visible = False
        TxtMoneda35.Visible = False

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label63.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label42.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        GroupBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label15.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label17.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label35.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label27.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label44.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Dim oFontStyle As FontStyle = Nothing
        oFontStyle = FontStyle.Bold Or FontStyle.Underline
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda25.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda27.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda34.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        cmdImprimir.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label45.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label45.ForeColor = Color.IndianRed
        Label50.Font = New Font("Microsoft Sans Serif", 7, FontStyle.Bold)
        Label50.ForeColor = Color.Blue
        Label51.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Label51.ForeColor = Color.Blue

        ' The handlers are attached at the end, after the controls have been set up. They fire for
        ' the form's own key events.
        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Browse mode: record navigation, new, print and delete are enabled, while save, cancel and
    ''' import are disabled and the Volcar and Borrar controls are hidden. Salir reads the disabled
    ''' cmdCancelar as a signal to close the form on Escape.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdImprimir.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

        cmdImportacion.Enabled = False


        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the exact mirror of HabilitarBotones. Enabling cmdCancelar here is what makes
    ''' Escape cancel the edit instead of closing the form.
    ''' </summary>
    Sub DeshabilitarBotones()

        cmdNuevo.Enabled = False
        cmdImprimir.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        cmdImportacion.Enabled = True


        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' Locks the header fields, the entry boxes, Panel2 and the detail grid. Disabling Panel2 also
    ''' switches off the Alt+P shortcut in Opciones.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox17.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox6.Enabled = False
        Fecha1.Enabled = False
        TxtMoneda17.Enabled = False
        TextBox2.Enabled = False
        TextBox7.Enabled = False
        TextBox18.Enabled = False

        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda5.Enabled = False
        TxtMoneda6.Enabled = False

        Panel2.Enabled = False
        dgDetalle.Enabled = False


    End Sub

    ''' <summary>
    ''' Mirror of DeshabilitarPaneles, covering the same controls. It is the only routine here that
    ''' turns the Alt+P shortcut back on.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox17.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda17.Enabled = True
        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox18.Enabled = True

        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True

        Panel2.Enabled = True
        dgDetalle.Enabled = True

    End Sub


    ''' <summary>
    ''' txtFocus.Text acts as a command marker. "linea" adds a detail and checks the limit,
    ''' "agregarNuevoDetalle()" starts a new line, and "nolimpia" only moves focus back to
    ''' TextBox9.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' The marker is switched before agregarDetalle runs. If agregarDetalle leaves it
            ' unchanged, the block at the end starts a new line; if it sets "nolimpia", the
            ' handler stops at once, without the limit check or a focus move.
            txtFocus.Text = "agregarNuevoDetalle()"

            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub

            TextBox9.Focus()

            ' The credit limit is checked only when Principal.CONTROLLIMITE is 1 and Crédito is
            ' selected. A TxtMoneda39 value of -150, for example, counts as over the limit; CDec
            ' throws if the box holds text that is not a number.
            If Principal.CONTROLLIMITE = 1 And RadioButton2.Checked = True Then
                If CDec(TxtMoneda39.Text) < 0 Then
                    ' Users at level 1 may keep the line: answering Yes falls through, and the new
                    ' line is started below. Answering No removes the line just added and returns.
                    If Principal.UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido." & vbCrLf & _
                                  "¿Desea Continuar?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Venta Salón") = MsgBoxResult.No Then

                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    Else
                        ' Other users get a message with only an OK button, so the result is
                        ' always Ok. The last line is always removed and the handler returns
                        ' without starting a new line.
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido." & vbCrLf & _
                                    "Se eliminará el ultimo detalle...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta Salón") = MsgBoxResult.Ok Then

                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    End If ' Principal.UsuNivel
                End If
            End If
        End If
        ' This runs only if the marker still holds this value, meaning either txtFocus received
        ' focus with it set or the "linea" path finished with no line removed.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

End Class
End Namespace
