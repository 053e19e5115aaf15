' Sets up, paints, resets and persists state for a sales entry form that handles details,
' installments, quotations and containers. On load, Texto sets captions, decimal places, fonts,
' hidden fields and key handlers, and then Nuevo runs. The background is a diagonal gradient
' between two color pickers. ColorChanged copies their names into Color1 and Color2, and _Closing
' writes them into ElriVo.xml beside the executable. Configuraciones reads the same keys back into
' the pickers. The clearing routines empty fields, grids and backing tables between entries, and
' paired methods switch buttons and input panels between browsing and editing.
Imports System
Imports System.IO
Imports System.XML
Imports BaseDeDatos.ClsConexion
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Stock.Funciones
Imports System.Runtime.InteropServices.Marshal

Imports Stock.General
Namespace Stock
Partial Public Class VentasSalonMayoristas
	Inherits System.Windows.Forms.Form

#Region " colores "

	''' <summary>
	''' Handles either picker. Refresh repaints the gradient through OnPaintBackground. Color1 and
	''' Color2 keep the color names that _Closing later writes under VentasColor1 and VentasColor2.
	''' For an unnamed color, Color.Name gives a hex ARGB string instead of a name.
	''' </summary>
	Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
		Me.Refresh()
		Color1 = TopLeftColor.Color.Name.ToString
		Color2 = BottomRightColor.Color.Name.ToString
	End Sub
	''' <summary>
	''' Replaces the default solid background with a gradient over the whole client rectangle,
	''' running from the top-left picker's color to the bottom-right picker's color.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

		' Create the brush.
		Dim b As Brush
		' The empty Catch lets a paint pass finish without a background when the brush cannot be
		' built. For example, LinearGradientBrush throws when the client rectangle has zero width
		' or height, as when the form is minimized.
		Try
			b = New System.Drawing.Drawing2D.LinearGradientBrush( _
				Me.ClientRectangle, _
				TopLeftColor.Color, _
				BottomRightColor.Color, _
				Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal _
			)

			' Draw the rectangle.
			e.Graphics.FillRectangle(b, Me.ClientRectangle)

			' Dispose of the brush.
		Catch
		Finally
			' b is still Nothing if the constructor threw, so this check keeps Finally from
			' raising a second exception.
			If Not b Is Nothing Then b.Dispose()
		End Try

	End Sub
	''' <summary>
	''' The gradient depends on ClientRectangle, so every resize ends in a Refresh. Without it, the
	''' old gradient would stay stretched or clipped. Any exception from MakeDataStyle is ignored so
	''' the repaint still happens.
	''' </summary>
	Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		Try
			MakeDataStyle()
		Catch ex As Exception
		End Try
		Me.Refresh()
	End Sub
	''' <summary>
	''' Loads the two gradient colors from the add entries under configuration/Usuario. There is no
	''' handler here, so a missing file, a missing section or an add node without a key attribute
	''' raises an exception to the caller.
	''' </summary>
	Private Sub Configuraciones()

		Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
		Dim exePath As String = assembly.Location
		Dim s As String = exePath
		s = Path.GetDirectoryName(exePath)
		' The file name is joined to the assembly's folder with a literal backslash, so the file
		' must sit beside the executable and not in the working directory.
		Dim fileXML As FileInfo = New FileInfo(s + "\ElriVo.xml")
		Dim xmlDoc As XmlDocument = New XmlDocument
		xmlDoc.Load(fileXML.FullName)

		Dim nodo As XmlNode
		' Walks the child nodes of Usuario. The Name check skips comment and text nodes, whose
		' names are not "add". Keys other than the two color keys are ignored.
		For Each nodo In xmlDoc.Item("configuration").Item("Usuario")
			If nodo.Name = "add" Then
				If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
					TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
				End If
				If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
					BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
				End If
			End If
		Next

	End Sub

#End Region

#Region " formatos "

	''' <summary>
	''' Texto runs first, so the code and description tables, the captions, the decimal settings and
	''' the Escape and Alt+P handlers already exist when Nuevo runs.
	''' </summary>
	Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
		Nuevo()
    End Sub

	''' <summary>
	''' Mirrors Configuraciones in reverse. It updates only the add entries already present for the
	''' two color keys and never creates missing ones, then saves the whole document. Any file or
	''' XML error here raises an exception from the Closing handler.
	''' </summary>
	Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
		Dim exePath As String = assembly.Location
		Dim s As String = exePath
		s = Path.GetDirectoryName(exePath)
		Dim fileXML As FileInfo = New FileInfo(s + "\ElriVo.xml")
		Dim xmlDoc As XmlDocument = New XmlDocument
		xmlDoc.Load(fileXML.FullName)
		Dim nodo As XmlNode
		For Each nodo In xmlDoc.Item("configuration").Item("Usuario")
			If nodo.Name = "add" Then
				If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
					nodo.Attributes.GetNamedItem("value").Value = Color1
				End If
				If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
					nodo.Attributes.GetNamedItem("value").Value = Color2
				End If
			End If
		Next
		' Overwrites ElriVo.xml in place, keeping every other entry exactly as it was loaded.
		xmlDoc.Save(fileXML.FullName)
	End Sub

#End Region

#Region " botones "

	''' <summary>
	''' Attached to KeyPress in Texto. Asc of the Escape character is 27, the same as Keys.Escape.
	''' Escape closes the first visible overlay in the order Panel1, Panel3, Panel4. With no overlay
	''' open, it cancels the edit when cmdCancelar is enabled, which DeshabilitarBotones does in
	''' edit mode. Otherwise it closes the form.
	''' </summary>
	Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim X As Short = Asc(e.KeyChar)
        If X = Keys.Escape Then
            If Panel1.Visible = True Then
                btCancelar_Click(Nothing, Nothing)
            ElseIf Panel3.Visible = True Then
                cmdCancelarEnvase_Click(Nothing, Nothing)
            ElseIf Panel4.Visible = True Then
                cmdCancelarPresupuestoVenta_Click(Nothing, Nothing)
            Else
                If cmdCancelar.Enabled = True Then
                    Me.Cancelar()
                Else
                    Me.Close()
                End If
            End If
        End If
	End Sub
	''' <summary>
	''' Alt+P opens the quotation loader only while Panel2 is enabled, and Panel2 follows
	''' HabilitarPaneles and DeshabilitarPaneles. The comparison binds before And, so this reads as
	''' Alt together with KeyCode equal to P.
	''' </summary>
	Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Alt And e.KeyCode = Windows.Forms.Keys.P Then
            If Panel2.Enabled = True Then CargarPresupuestoVenta_Click(sender, e)
        End If

    End Sub

	''' <summary>
	''' Resets the entire entry. Detail state goes through limpiarDetalle, header and total fields
	''' are emptied, and every grid is unbound before its backing table is emptied. Rows.Clear keeps
	''' the tables' columns, so the same tables can be rebound later. Some TxtMoneda fields are
	''' reset with TextoSQL(0) rather than an empty Text. The payment type goes back to
	''' RadioButton1.
	''' </summary>
	Public Sub limpiar()
        limpiarDetalle()
        actualizaDetalle = True
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = "" : Fecha1.ResetText() : Fecha1.Refresh()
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

        ' Grid styles and data sources are dropped here so the next entry can attach fresh styles
        ' and sources. The tables stay alive and are only emptied below.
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
        RadioButton1.Checked = True
        CheckBox1.Checked = False
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        Panel1.Visible = False
        Panel4.Visible = False
        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)

        ' Restarts the payment-loading sequence at START, and the EstadoDetalle counters below
        ' return to zero with it.
        CargarFormaPago = Forma_Pago.START

        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0

        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        EstadoDetalle9 = 0
        Label45.Text = ""
        TextBox2.ReadOnly = False

    End Sub
	''' <summary>
	''' Clears only the three payment input fields and leaves the installment table untouched.
	''' </summary>
	Private Sub LimpiaFormaPago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
	''' <summary>
	''' Same three fields as LimpiaFormaPago. It also empties the installment rows and unbinds
	''' DgCuotas, so no stale installments stay visible.
	''' </summary>
	Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        detCobranza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
    End Sub

	''' <summary>
	''' Resets the quotation lookup: both search fields, the result table rows, and the grid's
	''' styles and source.
	''' </summary>
	Private Sub LimpiarPresupuestoVenta()
		TextBox8.Text = "" : TextBox5.Text = ""
		dtPresupuestoVenta.Rows.Clear()
		dgPresupuestoVenta.TableStyles.Clear()
		dgPresupuestoVenta.DataSource = Nothing
	End Sub
	''' <summary>
	''' Each Tag is set to 0 along with its Text, so code that reads a Tag as a code sees zero and
	''' not the last selected item.
	''' </summary>
	Private Sub LimpiarEnvase()
		TextBox13.Text = "" : TextBox13.Tag = 0 : TextBox19.Text = "" : TextBox19.Tag = 0
		TxtMoneda26.Text = "" : TxtMoneda28.Text = "" : TxtMoneda29.Text = "" : TxtMoneda30.Text = ""
        Label21.Text = "" : Label39.Text = ""
        dtEnvase.Rows.Clear()
		dgEnvase.TableStyles.Clear()
		dgEnvase.DataSource = Nothing
	End Sub
	''' <summary>
	''' Removes bindings from the currency and amount fields so they stop following a previous data
	''' source's current row. A control that already binds a property throws ArgumentException when
	''' a second binding for that property is added, so this must run before rebinding.
	''' </summary>
	Public Sub LimpiarDatabindsMoneda()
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
	''' Same as LimpiarDatabindsMoneda, but for the header text boxes, labels, check boxes and radio
	''' button. Fecha1 is refreshed so its display drops the value it was bound to.
	''' </summary>
	Public Sub LimpiarDatabinds()
		TextBox1.DataBindings.Clear()
		TextBox2.DataBindings.Clear()
		TextBox3.DataBindings.Clear()
		TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear() : Fecha1.Refresh()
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
    End Sub

	''' <summary>
	''' One-time setup called from _Load. Calling it again would add the KeyPress and KeyDown
	''' handlers a second time, so one Escape press would run Salir twice.
	''' </summary>
	Private Sub Texto()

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

        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"

        ' Quantity fields take CANDECIMALESCANTIDAD decimal places, while TxtMoneda16 and
        ' TxtMoneda28 are set to whole numbers with 0.
        TxtMoneda33.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
		TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
		TxtMoneda16.TxtMonedaDecimales = 0
		TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
		TxtMoneda28.TxtMonedaDecimales = 0
		TxtMoneda29.TxtMonedaDecimales = CANDECIMALESCANTIDAD
		TxtMoneda30.TxtMonedaDecimales = CANDECIMALESCANTIDAD
		TxtMoneda34.TxtMonedaDecimales = CANDECIMALESCANTIDAD
		TxtMoneda35.TxtMonedaDecimales = CANDECIMALESCANTIDAD

		' These controls stay on the form but hidden, so they can still hold bound or computed
		' values.
		TextBox1.Visible = False
		TextBox11.Visible = False
		TextBox12.Visible = False
		TextBox14.Visible = False
        TextBox15.Visible = False
		TextBox16.Visible = False

        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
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


        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed
        CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        CheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)

        Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold)
        Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold)

        GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)

        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)

        Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        ' estilo is built as Bold plus Underline, but no control below is given it.
        Dim estilo As New System.Drawing.FontStyle
        estilo = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline

        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TxtMoneda14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)

        TxtMoneda25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TxtMoneda27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        TxtMoneda34.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)

        cmdImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)

        Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold)
        Label45.ForeColor = System.Drawing.Color.IndianRed

        ' Registered by hand rather than with Handles, so Escape and Alt+P work only after Texto
        ' has run.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones

	End Sub

	''' <summary>
	''' Browsing state: navigation, search, print, new and delete are on, save and cancel are off,
	''' and the Volcar and Borrar controls are hidden. DeshabilitarBotones sets the exact opposite,
	''' and Salir reads cmdCancelar to tell the two states apart.
	''' </summary>
	Public Sub HabilitarBotones()
        cmdNuevo.Enabled() = True
		cmdImprimir.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
		cmdPrimero.Enabled() = True
		cmdAnterior.Enabled() = True
		cmdSiguiente.Enabled() = True
		cmdUltimo.Enabled() = True
		Volcar1.Visible = False
		Volcar2.Visible = False
		Borrar1.Visible = False
        Borrar2.Visible = False
	End Sub

	''' <summary>
	''' Editing state. Navigation is locked so the user cannot move to another record while an entry
	''' is unsaved.
	''' </summary>
	Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
		cmdImprimir.Enabled() = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
		Volcar1.Visible = True
		Volcar2.Visible = True
		Borrar1.Visible = True
        Borrar2.Visible = True
	End Sub

	''' <summary>
	''' Locks the header inputs, the detail grid and Panel2. Because Opciones checks Panel2.Enabled,
	''' Alt+P also does nothing while the form is in this state.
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
	''' Exact counterpart of DeshabilitarPaneles over the same controls.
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

#Region "Areas de focus"

	''' <summary>
	''' txtFocus acts as a command relay, and its text chooses the action. Trace for "linea": the
	''' text becomes "agregarNuevoDetalle()" and agregarDetalle runs. If that left the text
	''' unchanged, TextBox9 gets focus, the second check matches and agregarNuevoDetalle also runs.
	''' If agregarDetalle set "nolimpia", the method exits at once and focus stays where
	''' agregarDetalle put it.
	''' </summary>
	Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
		If txtFocus.Text = "linea" Then
			txtFocus.Text = "agregarNuevoDetalle()"
			agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
		End If
		If txtFocus.Text = "agregarNuevoDetalle()" Then
			agregarNuevoDetalle()
            TextBox9.Focus()

        End If
        ' A "nolimpia" value set before focus arrives only returns focus to TextBox9 and adds no
        ' line.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If


    End Sub
#End Region

#End Region

#Region "Moneda y Cotizacion"
	''' <summary>
	''' Binds TextBox6 to the first row of the table named Table returned by Predeterminado, showing
	''' NUMMONEDA with CODMONEDA in Tag. It copies the Tag to codmoneda and then runs the decimal
	''' and exchange-rate setup. Any exception is swallowed. Finally then checks whether TextBox6 is
	''' still empty, for example when no currency row exists, and asks the user to enter one.
	''' </summary>
	Private Sub MonedaPredeterminada()
		Try
			Dim ds As New DataSet
			ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because adding a second Text or Tag binding to TextBox6
            ' would throw.
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()

        Catch

        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If

        End Try
    End Sub
#End Region

End Class
End Namespace
