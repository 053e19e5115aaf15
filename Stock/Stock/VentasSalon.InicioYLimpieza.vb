' Supports a sales entry form: it paints the gradient background, loads and saves its two colours,
' sets up labels, fonts and shortcut keys on load, and switches controls between browsing and
' editing. The TopLeftColor and BottomRightColor pickers drive OnPaintBackground. Configuraciones
' reads the VentasColor1/VentasColor2 entries of ElriVo.xml into those pickers, ColorChanged
' copies each picker's colour name into Color1/Color2, and _Closing writes them back. limpiar and
' its smaller variants empty fields, grids and shared DataTables. The currency routines bind a
' DataSet row to a control and then remove the binding, so the control keeps only a copy of the
' value.
Imports Funcion.inventario
Imports System.Math
Imports Microsoft.VisualBasic
Imports BD.dbsql
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.IO
Imports WinPopup
Imports SentAuditoria.Auditoria
Imports System.Xml


Namespace Stock
Partial Public Class VentasSalon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Color1 and Color2 are only set here. They are what _Closing writes back to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Refresh background when color is changed
        Me.Refresh()
        'Grabar Color1 y Color2
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor (top-left corner) to
    ''' BottomRightColor (bottom-right corner). The brush is built again on each paint, so it always
    ''' matches the current size.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' LinearGradientBrush throws when the rectangle has zero width or height, for example
        ' while the form is minimized. The empty Catch skips painting in that case instead of
        ' failing the paint event.
        Try
            Using backbrush As Brush = _
            New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(backbrush, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Each resize rebuilds the grid styles through MakeDataStyle and ignores any failure. It then
    ''' forces a full repaint, so the gradient is drawn again across the new client area rather than
    ''' only over the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the saved background colours into the two pickers. Setting a picker raises
    ''' ColorChanged, which also updates Color1/Color2 and repaints.
    ''' </summary>
    Private Sub Configuraciones()
        'CARGAR XML 
        Dim asm As Assembly = Assembly.GetExecutingAssembly()

        ' ElriVo.xml is read from the folder of the running assembly, not from the working
        ' directory.
        Dim File As New FileInfo(Path.GetDirectoryName(asm.Location) + "\ElriVo.xml")

        'Crear el documento xml.
        Dim xmlDoc As New XmlDocument()
        ' Nothing is caught here, so a missing or malformed ElriVo.xml raises an exception to the
        ' caller.
        xmlDoc.Load(File.FullName)

        Dim nodo As XmlNode

        ' Walks the children of configuration/Usuario. If either element is missing, Item returns
        ' Nothing and the loop throws.
        For Each nodo In xmlDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                ' Every "add" node needs a "key" attribute, or GetNamedItem returns Nothing and
                ' .Value throws. If a key appears twice, the later node wins because both Ifs are
                ' checked on every node.
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next nodo
    End Sub

    ''' <summary>
    ''' Texto runs first. It creates the dtCodigo/dtDescripcion tables, sets captions and fonts, and
    ''' attaches the Escape and Alt+P handlers, and only then is Nuevo called.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'CArga el Texto de Cada Control dentro del Formulario
        Texto()
        Nuevo()

    End Sub

    ''' <summary>
    ''' Writes Color1/Color2 back into the same ElriVo.xml that Configuraciones reads. Only existing
    ''' "add" nodes with the two keys are updated, and missing keys are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly()

        Dim File As New FileInfo(Path.GetDirectoryName(asm.Location) + "\ElriVo.xml")


        Dim xmlDoc As New XmlDocument()
        ' The load is not guarded, so a missing file makes this closing handler throw.
        xmlDoc.Load(File.FullName)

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

        Next nodo

        ' Overwrites the file in place. Any other entries under configuration are saved back
        ' unchanged.
        xmlDoc.Save(File.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. cmdCancelar is enabled only in edit mode (see
    ''' DeshabilitarBotones), so Escape first cancels an edit, and a second Escape in browse mode
    ''' closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then 'ESCAPE
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If

    End Sub

    Private Sub Opciones(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' In VB, = binds tighter than And, so this reads as e.Alt And (KeyCode = P). The quotation
        ' loader runs only while Panel2 is enabled, which HabilitarPaneles/DeshabilitarPaneles
        ' control.
        If e.Alt And e.KeyCode = Keys.P Then 'P
            If Panel2.Enabled = True Then
                CargarPresupuestoVenta_Click(sender, e)
            End If
        End If

    End Sub

#Region "Funciones"
    ''' <summary>
    ''' Returns the form to an empty state for header, detail lines, payments and quotations. The
    ''' detail is cleared first through limpiarDetalle, and then actualizaDetalle is set.
    ''' </summary>
    Public Sub limpiar()
        limpiarDetalle()
        actualizaDetalle = True
        TextBox1.Text = "" 'cod cliente 
        TextBox2.Text = "" ' cod sucursal
        TextBox3.Text = "" ' comprobante 
        TextBox4.Text = "" 'numero
        Fecha1.ResetText() 'fecha 
        Fecha1.Refresh()
        TextBox6.Text = "" 'cod Moneda
        TextBox7.Text = "" ' cotizacion 
        TextBox9.Text = "" 'cod producto
        TextBox10.Text = ""
        TextBox11.Text = "" 'cantidadbruta
        TextBox12.Text = "" 'cantidadneta

        TextBox14.Text = "" 'cod iva
        TextBox15.Text = "" 'moneda cotizacion
        TextBox16.Text = "" 'moneda cotizacion

        TextBox17.Text = "" 'descuento

        TextBox18.Text = "" 'presupuesto
        ' Table styles are removed before DataSource is set to Nothing, so MakeDataStyle can build
        ' them again for the next source.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing

        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing

        ' Only the rows are removed. The DataTables and their columns stay, so grids bound to them
        ' later still find the same schema.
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
        ' Some amount fields are reset through TextoSQL(0) instead of being blanked, so they show
        ' a zero value rather than being blank.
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
        TxtMoneda26.TextoSQL(0)
        TxtMoneda28.TextoSQL(0)
        TxtMoneda29.TextoSQL(0)
        TxtMoneda30.TextoSQL(0)


        NumericUpDown1.Value = 0
        TextBox22.Text = ""
        TextBox25.Text = ""
        Label19.Text = ""
        Label20.Text = "" ' descuento total
        Label29.Text = "" ' descuento total
        Label31.Text = "" ' devolucion

        Label63.Text = ""
        RadioButton1.Checked = True
        CheckBox1.Checked = False

        cmdGrabar.Text = ""

        TextBox6.Enabled = True 'moneda
        Panel1.Visible = False
        Panel4.Visible = False

        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)

        ' The payment mode and every EstadoDetalle flag go back to their starting values, and
        ' other routines read these as their state.
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        EstadoDetalle9 = 0
        Label9.Text = ""
        TextBox2.ReadOnly = False

    End Sub
    ''' <summary>
    ''' Clears only the payment totals and change. Limpiardetallepago below also empties the
    ''' collected-payments table and its grid.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        TxtMoneda16.Text = "" ' Saldo a Pagar
        TxtMoneda13.Text = "" 'Sub Total
        TextBox25.Text = "" ' vuelto
    End Sub

    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = "" ' Saldo a Pagar
        TxtMoneda13.Text = "" 'Sub Total
        TextBox25.Text = "" ' vuelto

        detCobranza.Rows.Clear()

        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing


    End Sub
    Private Sub LimpiarPresupuestoVenta()
        TextBox8.Text = "" 'numero
        TextBox5.Text = "" 'cliente 

        dtPresupuestoVenta.Rows.Clear()
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing

    End Sub
    ''' <summary>
    ''' Detaches the amount fields from any data source, so later edits no longer write into it. Not
    ''' every TxtMoneda is included: 24, 26, 28–30, 33 and 34 keep their bindings.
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
    ''' Same for the header and detail controls. TextBox14 is not in the list and keeps any binding
    ''' it has.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        'Cabecera
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        ''detalle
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
        Label9.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Creates new, empty dtCodigo/dtDescripcion tables on every call, which replaces any earlier
    ''' ones. It also adds the KeyPress/KeyDown handlers on every call, so a second call would make
    ''' Escape and Alt+P run their handlers twice.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        'Capiceras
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
        Label44.Text = "Peso Total"

        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"

        ' Quantity-type fields take their decimals from Principal.CANDECIMALESCANTIDAD, while
        ' TxtMoneda16 is forced to whole numbers.
        TxtMoneda33.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD


        TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda34.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda16.TxtMonedaDecimales = 0

        ' These controls stay hidden. Other routines use them to hold values such as codes, rates
        ' and tags.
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

        'Fuentes
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label63.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Dim fs As FontStyle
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

        fs = FontStyle.Bold Or FontStyle.Underline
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
        Label9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label9.ForeColor = Color.IndianRed


        'Escape
        AddHandler Me.KeyPress, AddressOf Salir
        'Opciones
        AddHandler Me.KeyDown, AddressOf Opciones

    End Sub
    ''' <summary>
    ''' Browse mode, the exact mirror of DeshabilitarBotones: navigation, new, print, delete and
    ''' search are on, save and cancel are off, and the Volcar/Borrar buttons are hidden.
    ''' </summary>
    Public Sub HabilitarBotones()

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
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub
    ''' <summary>
    ''' Edit mode. Enabling cmdCancelar here is also what makes Escape cancel instead of close.
    ''' </summary>
    Public Sub DeshabilitarBotones()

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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True


    End Sub
    ''' <summary>
    ''' Locks the header and detail inputs. Turning off Panel2 also blocks the Alt+P quotation
    ''' shortcut in Opciones.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox17.Enabled = False
        TextBox3.Enabled = False 'comprobante
        TextBox4.Enabled = False 'numero factura
        TextBox6.Enabled = False 'moneda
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
    End Sub
    ''' <summary>
    ''' The exact reverse of DeshabilitarPaneles, covering the same controls.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox17.Enabled = True
        TextBox3.Enabled = True 'comprobante
        TextBox4.Enabled = True 'numero factura
        TextBox6.Enabled = True 'moneda
        Fecha1.Enabled = True
        TxtMoneda17.Enabled = True 'carga 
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
    End Sub
    ''' <summary>
    ''' txtFocus.Text is used as a state flag, not as user input. "linea" is rewritten to
    ''' "agregarNuevoDetalle()", so the second If also matches. In that one focus event,
    ''' agregarDetalle runs and then agregarNuevoDetalle, unless it refused the line. "nolimpia" moves focus back to the
    ''' product code.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' agregarDetalle signals that it refused the line by changing txtFocus.Text. In that
            ' case the handler leaves without adding a new line or moving focus.
            If txtFocus.Text <> "agregarNuevoDetalle()" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox6 to the first row of the default currency: Text shows NUMMONEDA and Tag holds
    ''' CODMONEDA. The Tag is read into codmoneda before the decimal settings and the rate lookup
    ''' run. MonedaCotizacion reads TextBox6.Tag, so it must come after the binding.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag

            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        Catch
        Finally
            ' Runs even after a swallowed exception, so the user is warned whenever no currency
            ' ended up bound.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Gets the two sale rates for the currency in TextBox6.Tag on the date in Fecha1. Each binding
    ''' is added and then removed at once: adding it copies the row's value into Text, and removing
    ''' it stops later edits from going back to the DataSet. TextoSQL then applies the value again
    ''' through the control.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            ' TextBox15/16 keep their Tag bindings to this DataSet until LimpiarDatabinds clears
            ' them.
            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))
        Catch
        Finally
            ' Or evaluates both sides, so the warning appears if either rate is empty, including
            ' after a failed lookup.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same bind-and-detach copy to put the rate of the given currency into the hidden
    ''' TxtMoneda24. Nothing is caught here, so lookup errors reach the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same as CotizacionMonedaPrecio, but the currency comes from TextBox10.Tag and the rate goes
    ''' into the hidden TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
#End Region

End Class
End Namespace
