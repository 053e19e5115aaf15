' Runs the start-up, background painting, colour saving and form-reset logic of a sales form that
' handles invoice lines, instalments and payments by cash, cheque, card and credit note. On load
' it fills NumeroCaja1, then Texto sets captions, fonts, decimal places and hidden fields and
' hooks the Escape and Alt+P key handlers, and then Nuevo runs. The two colour pickers paint a
' diagonal gradient background, and their names are written to ElriVo.xml when the form closes.
' limpiar resets the whole form, while the smaller Limpiar methods reset one section each.
' HabilitarBotones and DeshabilitarBotones switch the toolbar between browsing and editing, and
' Salir reads that state.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports MetroFramework.Forms
Imports Stock.Funciones
Imports Stock.Reportes
Imports Stock.Funcion
Imports System.Drawing.Drawing2D

Namespace Stock
Partial Public Class VentasPresupuesto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Color1 and Color2 hold the colour names that _Closing writes back. Configuraciones reads
    ''' them with AColor on the next load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh makes OnPaintBackground redraw at once, reading the pickers directly, so the
        ' repaint does not depend on the two fields set below.
        Me.Refresh()
        ' Color.Name returns a known colour name such as "Red", or an eight-digit hex ARGB string
        ' for a custom colour, and that exact text is what _Closing writes to the file.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background fill with a gradient that is rebuilt on every paint from the
    ''' current picker colours and client size.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            Try
                ' ForwardDiagonal runs from the upper-left to the lower-right corner.
                ' LinearGradientBrush throws when the rectangle has zero width or height, for
                ' example while the form is minimised. The empty Catch then leaves that paint
                ' undrawn.
                brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            Catch

            End Try
        Finally
            ' brush is still Nothing if the constructor threw, so the check stops Dispose being
            ' called on nothing. Finally frees the brush even when FillRectangle fails.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Any exception from MakeDataStyle is discarded, so a resize never stops with an error
        ' dialog and the repaint below always runs.
        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try
        ' The gradient is sized to ClientRectangle, so it has to be repainted after every size
        ' change or the old gradient would show stretched or cut off.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the two background colours from ElriVo.xml in the executable's folder, under
    ''' configuration/Usuario. Every "add" entry must have "key" and "value" attributes. Any other
    ''' entry is ignored.
    ''' </summary>
    Private Sub Configuraciones()
        Dim oFileInfo As FileInfo
        Dim oXmlDocument As XmlDocument
        Dim oXmlElement As XmlElement
        Dim oXmlNode As XmlNode
        Dim Assem As Assembly = Assembly.GetExecutingAssembly()
        Dim Ruta As String = Assem.Location
        Dim Nombre As String
        Nombre = Ruta
        ' GetDirectoryName strips the executable's file name, so the settings file is looked up
        ' next to the running assembly and not in the current working directory.
        Nombre = Path.GetDirectoryName(Ruta)

        oFileInfo = New FileInfo(Nombre & "\ElriVo.xml")
        oXmlDocument = New XmlDocument()
        oXmlDocument.Load(oFileInfo.FullName)
        ' Item returns Nothing when either element is missing, and the For Each below then fails
        ' with a NullReferenceException. Nothing here catches it.
        oXmlElement = oXmlDocument.Item("configuration").Item("Usuario")
        ' Enumerating an XmlElement walks its child nodes, including comments and whitespace
        ' nodes. Their names start with "#", so the "add" test skips them.
        For Each oXmlNode In oXmlElement
            If (oXmlNode.Name = "add") Then
                If oXmlNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(oXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                ' Both key tests run for every node, so a node whose key matches neither is simply
                ' passed over. If a key appears twice, the later entry wins.
                If oXmlNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(oXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Label40.Text is read here before Texto restyles that label, so whatever text it holds at
        ' load time is what Validar_Tabla receives, together with the company code.
        NumeroCaja1 = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", Label40.Text, CStr(EmpCodigo))
        ' Texto must come first: it creates dtCodigo and dtDescripcion, sets the decimal places of
        ' the amount boxes and attaches the key handlers before Nuevo runs.
        Texto()
        Nuevo()
    End Sub
    ''' <summary>
    ''' Runs every time the form closes, including the Me.Close in Salir. It rewrites the colour
    ''' entries first and then clears any pending authorisations.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim oFileInfo As FileInfo
        Dim oXmlDocument As XmlDocument
        Dim oXmlElement As XmlElement
        Dim oXmlNode As XmlNode
        Dim Assem As Assembly = Assembly.GetExecutingAssembly()
        Dim Ruta As String = Assem.Location
        Dim Nombre As String
        Nombre = Ruta
        Nombre = Path.GetDirectoryName(Ruta)

        oFileInfo = New FileInfo(Nombre & "\ElriVo.xml")
        oXmlDocument = New XmlDocument()
        oXmlDocument.Load(oFileInfo.FullName)
        oXmlElement = oXmlDocument.Item("configuration").Item("Usuario")
        ' Only the value attribute of the two matching entries is changed. Every other entry and
        ' attribute is saved back unchanged.
        For Each oXmlNode In oXmlElement
            If (oXmlNode.Name = "add") Then
                If oXmlNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    oXmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oXmlNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    oXmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file in place. A load or save error here is not caught, so it
        ' propagates out of the Closing handler.
        oXmlDocument.Save(oFileInfo.FullName)

        ' Or, unlike OrElse, evaluates all three flags. A value of 1 in any one of them is enough
        ' to clear this machine's authorisations for the current company, branch and user.
        If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
            ' A failed Limpiar only shows a message. e.Cancel is never set, so the form still
            ' closes.
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) = False Then Mensaje("Ha ocurrido un error al tratar de modificar")
        End If

    End Sub
    ''' <summary>
    ''' Attached to KeyPress by AddHandler in Texto. It reacts only to character 27, the ASCII
    ''' Escape code, and ignores every other key.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then
            ' cmdCancelar is enabled only in the editing state set by DeshabilitarBotones. While
            ' editing, Escape cancels the edit. While browsing, closing the form needs an
            ' authorised user.
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                ' Using disposes the dialog when this block ends, after its Tag and TextBox1.Tag
                ' have been read.
                Using oAcceso As New AccesoAutorizado
                oAcceso.ShowDialog()
                If oAcceso.Tag = True Then
                    ' The shared ModuloCodigo field is overwritten with "ELIMINAR" and is not
                    ' restored afterwards, so later code sees this value.
                    ModuloCodigo = "ELIMINAR"
                    ' The user code comes from the dialog's TextBox1.Tag. A result of 0 means the
                    ' user lacks the option, so the form stays open and a denial message is shown.
                    Dim fun As Long = sentFuncion.Entrar_OpciondeMenu(CLng(oAcceso.TextBox1.Tag), ModuloCodigo, EmpCodigo, NumSistemas)
                    If fun = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede Salir de esta Operacion Verifique con el Administrador !!!", MsgBoxStyle.Critical, "Control de Acceso")
                        Exit Sub
                    Else
                        Me.Close()
                    End If
                End If
                End Using
            End If
        End If
    End Sub
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Comparison binds tighter than And, so this reads as Alt pressed and key P. Alt together
        ' with another letter does nothing.
        If e.Alt And e.KeyCode = Keys.P Then
            ' DeshabilitarPaneles disables LinkLabel1, so the shortcut works only when the link
            ' itself is usable. The KeyEventArgs is passed on as the click's event argument.
            If LinkLabel1.Enabled = True Then CargarPresupuestoVenta_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Returns the whole form to an empty state: detail and read-only state first, then every entry
    ''' box, grid, backing table, running total and status flag. TextBox8 and TextBox5 are left for
    ''' LimpiarPresupuestoVenta.
    ''' </summary>
    Sub limpiar()
        limpiarDetalle()
        QuitarLectura()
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
        TextBox23.Text = ""
        TextBox24.Text = ""
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        TextBox32.Text = ""
        TextBox31.Text = ""
        TextBox33.Text = ""
        TextBox21.Text = ""
        Label64.Text = ""
        listaprecio = 0
        ' Each grid's table styles are cleared before it is unbound, so the next binding starts
        ' without column styles left over from the previous document.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing
        ' Rows.Clear empties the backing tables but keeps their columns, so the same DataTable
        ' objects can be filled and bound again without being rebuilt.
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtPresupuestoVenta.Rows.Clear()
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
        ' These amount boxes are reset to zero through TextoSQL(0) rather than to blank text,
        ' unlike the boxes around them that get an empty string.
        TxtMoneda17.TextoSQL(0)
        TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)
        TxtMoneda25.TextoSQL(0)
        TxtMoneda27.TextoSQL(0)
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        TxtMoneda33.Text = ""
        NumericUpDown1.Value = 0
        TextBox22.Text = ""
        TextBox25.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label48.Text = ""
        Label45.Text = ""
        Label55.Text = ""
        Label51.Text = ""
        Label56.Text = ""
        ' Labels 38, 39, 61 and 74 are set to "0" rather than emptied. Texto gives three of them a
        ' 40-point font.
        Label38.Text = "0"
        Label39.Text = "0"
        Label61.Text = "0"
        Label74.Text = "0"
        Label63.Text = ""
        ' A new document starts as Contado with CheckBox1 unchecked and the cobro button enabled
        ' again.
        RadioButton1.Checked = True
        CheckBox1.Checked = False
        cmdCobro.Enabled = True
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        Panel1.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        PictureBox1.Image = Nothing

        ' The cotizacion and importe fields are reset through TextoSQL(0), the same way as the
        ' zeroed amount boxes above.
        cotizacion.TextoSQL(0)
        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)
        importeFactura.TextoSQL(0)
        importeFormaCobro.TextoSQL(0)
        ' All running payment figures return to 0 so that totals and change for the next document
        ' are not carried over from this one.
        importeAuxiliar = 0
        importeIngresado = 0
        importeTotal = 0
        vuelto = 0
        ' CargarFormaPago goes back to 3 and every EstadoDetalle flag to 0, which is the state
        ' limpiar leaves for the next entry.
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        FlatCheckBox1.Checked = False
        TextBox2.ReadOnly = False
        codventaBase = 0

    End Sub
    ''' <summary>
    ''' Clears only the three payment entry fields. LimpiarDetallepago clears the same three and
    ''' also the instalment rows and grid.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        ' Clearing detCobranza along with the grid's style and source leaves no instalment rows
        ' visible and none held in memory.
        detCobranza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Clears only the entry fields and labels of the payment-method section. Rows already added to
    ''' dtFormaCobro are kept.
    ''' </summary>
    Sub LimpiarFormaCobro()
        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        Label48.Text = ""
        Label45.Text = ""
    End Sub
    ''' <summary>
    ''' Clears the cheque entry fields and their two labels. dtCheque rows are kept.
    ''' </summary>
    Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        Label55.Text = ""
        Label51.Text = ""
    End Sub
    ''' <summary>
    ''' Clears the card entry fields and their label. dtTarjeta rows are kept.
    ''' </summary>
    Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        Label56.Text = ""
    End Sub
    Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub
    ''' <summary>
    ''' Empties the lookup fields and the grid of loaded documents. TextBox8 and TextBox5 are
    ''' cleared only here and never by limpiar.
    ''' </summary>
    Private Sub LimpiarPresupuestoVenta()
        TextBox8.Text = ""
        TextBox5.Text = ""
        dtPresupuestoVenta.Rows.Clear()
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Removes the bindings of the amount boxes so that later assignments no longer write through
    ''' to a data source. A Binding added again for the same property while the old one remains
    ''' throws ArgumentException. TxtMoneda24, 26, 28 to 30 and 33 are not in this list, so they
    ''' keep their bindings.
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
    ''' Removes the bindings of the header fields, labels, check boxes and picture, so the next
    ''' record can be bound to the same properties. TextBox14 is not in this list.
    ''' </summary>
    Sub LimpiarDatabinds()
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
        TextBox21.DataBindings.Clear()
        Label64.DataBindings.Clear()
        PictureBox1.DataBindings.Clear()
    End Sub
    Private Sub Texto()
        ' Each call creates new, empty CODIGO and DESCRIPCION tables, replacing whatever the
        ' fields held before.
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
        Label10.Text = "Cantidad"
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

        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"

        Label47.Text = "Tipo"
        Label46.Text = "Moneda"
        Label44.Text = "Cotización"
        Label42.Text = "Importe"

        Label54.Text = "Banco"
        Label53.Text = "Número"
        Label52.Text = "Estado"
        Label50.Text = "Librador"
        Label49.Text = "Vencimiento"

        Label58.Text = "Tipo"
        Label57.Text = "Número"
        Label59.Text = "Número"
        Label65.Text = "Lista de Precio"

        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"

        ' The quantity-type boxes take their number of decimals from CANDECIMALESCANTIDAD, while
        ' TxtMoneda16 is fixed at 0 decimals.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda16.TxtMonedaDecimales = 0
        ' Hidden boxes still hold values, and limpiar and the Limpiar methods still clear them, so
        ' code can keep reading and writing them out of sight.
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

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label63.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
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
        Label42.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label40.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label40.ForeColor = Color.IndianRed
        Label41.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label41.ForeColor = Color.IndianRed
        Label60.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label60.ForeColor = Color.IndianRed

        Label9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label9.ForeColor = Color.IndianRed
        Label21.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label21.ForeColor = Color.IndianRed

        Dim Estilo1 As New FontStyle
        ' Bold has the value 1 and Underline 4, so Or combines them into 5. Labels 36 and 39 are
        ' drawn bold and underlined, while their neighbours are only bold.
        Estilo1 = FontStyle.Bold Or FontStyle.Underline
        Label33.Font = New Font("Microsoft Sans Serif", 40, FontStyle.Bold)
        Label36.Font = New Font("Microsoft Sans Serif", 40, Estilo1)
        Label37.Font = New Font("Microsoft Sans Serif", 40, FontStyle.Bold)
        Label37.ForeColor = Color.IndianRed
        Label38.Font = New Font("Microsoft Sans Serif", 40, FontStyle.Bold)
        Label39.Font = New Font("Microsoft Sans Serif", 40, Estilo1)
        Label61.Font = New Font("Microsoft Sans Serif", 40, FontStyle.Bold)
        Label61.ForeColor = Color.IndianRed

        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        TxtMoneda25.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda27.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda28.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda33.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdSalirFormaCobro.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdCobro.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdImprimir.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' The handlers are added here rather than with Handles. Texto is called once from _Load,
        ' and each further call would add another subscription, so Salir would then run once per
        ' subscription for each key press.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub
    ''' <summary>
    ''' Browsing state: new, print, delete, search and record navigation are on; save, cancel and
    ''' the payment accept and delete buttons are off; the Volcar and Borrar controls are hidden.
    ''' Because cmdCancelar is off, Escape in Salir asks for authorisation to close.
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
        cmdAceptaFormaCobro.Enabled = False
        cmdEliminaFormaCobro.Enabled = False

        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Editing state, the reverse of HabilitarBotones: save and cancel are on, navigation and
    ''' search are off, and Volcar and Borrar are shown. The payment accept and delete buttons are
    ''' not changed here.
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

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub
    ''' <summary>
    ''' Locks the header fields, the first amount boxes and Panel2 after a document is set.
    ''' Disabling LinkLabel1 also turns off the Alt+P shortcut in Opciones.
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

        LinkLabel1.Enabled = False

    End Sub
End Class
End Namespace
