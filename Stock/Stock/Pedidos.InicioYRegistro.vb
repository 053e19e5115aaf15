' Windows Forms order-entry form that paints a diagonal gradient background, keeps its window
' state and two gradient colors in OndaNet.xml beside the executing assembly, and resets, labels
' and styles its entry controls. On load, Texto builds lookup tables, captions and hidden helper
' fields; OrdenPrioridad runs next, then Nuevo, which calls limpiar and limpiarDetalle before
' filling defaults for a new order. ColorChanged copies the picker colors into Color1 and Color2,
' and _Closing writes those two values and the window state back to the file. Configuraciones
' reads the same keys from the file, and Modificar switches a saved order into edit mode only
' after checking that nothing downstream uses it.
Imports Funcion.Funcion
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Windows.Forms.Timer

Namespace Stock
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the whole client area with a gradient from TopLeftColor at the top-left to
    ''' BottomRightColor at the bottom-right. Any exception is swallowed by the empty Catch, so a
    ''' failure leaves the background unpainted instead of breaking the paint cycle.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' If the brush constructor threw, brush is still Nothing, so this check keeps Finally
            ' from calling Dispose on Nothing.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Refresh repaints at once with the new gradient. The color names are kept in Color1 and
    ''' Color2 because _Closing saves those strings, not the picker values. Configuraciones reads
    ''' them back with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Dim c1, c2 As String
        Me.Refresh()
        c1 = TopLeftColor.Color.Name.ToString
        c2 = BottomRightColor.Color.Name.ToString
        Color1 = c1
        Color2 = c2
    End Sub
#Region " Asignar botón de acceso y estilo "

    ''' <summary>
    ''' Styles only the direct children of elControl, not controls nested inside them. Each control
    ''' is matched on its exact runtime type name, so a subclass with another name gets no styling.
    ''' Every size is the global base plus 0.25 points; for example, TAMANO1 = 8 gives 8.25. Each
    ''' color channel goes through CByte, so a component outside 0–255 makes the conversion fail.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funGlobal As Funcion.Funcion = New Funcion.Funcion
        Dim tamanoTexto As Single = TAMANO1 + 0.25
        Dim tamanoEtiqueta As Single = TAMANO2 + 0.25
        Dim tamanoBoton As Single = TAMANO3 + 0.25
        Dim tamanoOtro As Single = TAMANO4 + 0.25
        For Each ctrl As Control In elControl.Controls
            ' Text-entry controls, radio buttons and group boxes share the text size and the
            ' CONCOLOR1 color.
            If ctrl.GetType().Name = "TextBox" Or ctrl.GetType().Name = "RadioButton" Or ctrl.GetType().Name = "TxtConta" Or ctrl.GetType().Name = "ComboBox" Or ctrl.GetType().Name = "TxtMoneda" Or ctrl.GetType().Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamanoTexto, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CInt(CByte(funGlobal.ColorRed(CONCOLOR1))), CInt(CByte(funGlobal.ColorGreen(CONCOLOR1))), CInt(CByte(funGlobal.ColorBlue(CONCOLOR1))))
            End If
            If ctrl.GetType().Name = "Label" Or ctrl.GetType().Name = "Panel" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamanoEtiqueta, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CInt(CByte(funGlobal.ColorRed(CONCOLOR2))), CInt(CByte(funGlobal.ColorGreen(CONCOLOR2))), CInt(CByte(funGlobal.ColorBlue(CONCOLOR2))))
            End If
            ' Check boxes use the text size but take their color from CONCOLOR4 instead of
            ' CONCOLOR1.
            If ctrl.GetType().Name = "CheckBox" Or ctrl.GetType().Name = "FlatCheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamanoTexto, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CInt(CByte(funGlobal.ColorRed(CONCOLOR4))), CInt(CByte(funGlobal.ColorGreen(CONCOLOR4))), CInt(CByte(funGlobal.ColorBlue(CONCOLOR4))))
            End If
            If ctrl.GetType().Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamanoBoton, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CInt(CByte(funGlobal.ColorRed(CONCOLOR3))), CInt(CByte(funGlobal.ColorGreen(CONCOLOR3))), CInt(CByte(funGlobal.ColorBlue(CONCOLOR3))))
            End If
        Next ctrl
    End Sub

#End Region
    ''' <summary>
    ''' Setting XmlResolver to Nothing keeps Load from resolving external resources. A missing file
    ''' makes Load throw. A missing configuration or Usuario element, or an add entry without key or
    ''' value, makes the loop throw before the form is configured.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Asm As Assembly = Assembly.GetExecutingAssembly()
        Dim ubicacion As String = Asm.Location
        Dim ruta As String = ubicacion
        ruta = Path.GetDirectoryName(ubicacion)
        Dim fi As FileInfo = New FileInfo(ruta + "\OndaNet.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Pedidos" Then
                    ' Only the exact value "1" maximizes the window; any other value, including an
                    ' empty one, gives the normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PedidosColor1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PedidosColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    
    ''' <summary>
    ''' Uses the same file and keys as Configuraciones but writes instead of reads. It only updates
    ''' add entries that already exist, so a key missing from the file is never created. The whole
    ''' document is saved back, so other entries keep their current values.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Asm As Assembly = Assembly.GetExecutingAssembly()
        Dim ubicacion As String = Asm.Location
        Dim ruta As String = ubicacion
        ruta = Path.GetDirectoryName(ubicacion)
        Dim fi As FileInfo = New FileInfo(ruta + "\OndaNet.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Pedidos" Then
                    ' A minimized window is also stored as "0", so it reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PedidosColor1" Then
                    ' Color1 and Color2 are set in ColorChanged, so they hold the last picker
                    ' colors chosen while the form was open.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PedidosColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Texto must run before Nuevo because it creates the DataTables and hides the helper fields
    ''' that the reset code then fills.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()

        OrdenPrioridad()
        Nuevo()
    End Sub
    ''' <summary>
    ''' Registered on KeyPress in Texto. The Escape character code 27 equals Keys.Escape. When
    ''' cmdGrabar is enabled an entry is in progress, so Escape cancels it; otherwise Escape closes
    ''' the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        Select Case keyAscii
            Case System.Windows.Forms.Keys.Escape
                If cmdGrabar.Enabled Then
                    Cancelar()
                Else
                    Me.Close()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The string "0" means no message, so callers can pass a result code straight through without
    ''' showing a popup. Any other text is shown as a popup that appears and hides on its own.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Clears every entry field. TextBox11 is set to "1" and TxtMoneda19–21 to "0", and Label7
    ''' shows NO FACTURADO at width 216. cmdGrabar is left with no caption here, and Nuevo or
    ''' Modificar sets it afterwards.
    ''' </summary>
    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = "1"
        TextBox12.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        Label39.Text = ""
        TextBox24.Text = ""
        Label43.Text = ""
        Label50.Text = ""
        ' The grid's table styles and data source are removed before the detail rows are cleared.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dtDetalle.Rows.Clear()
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
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda26.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda35.Text = ""
        TextBox35.Text = ""
        TextBox36.Text = ""
        TextBox5.Text = ""
        TextBox5.Tag = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label7.Width = 216
        Label7.Text = "NO FACTURADO"
        cmdGrabar.Text = ""
        RadioButton1.Checked = True
        modalidad = 0
        TextBox6.ReadOnly = False
        ' ModuloCodigo stays set to this module name after limpiar returns.
        ModuloCodigo = "MODIFICAR LISTA DE PRECIO EN PEDIDO"
        ' TextBox5 can be edited only when the permission check for this module returns True for
        ' the current user, system and company.
        If funcion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Ventas.cmdAnterior, Ventas.cmdPrimero, Ventas.cmdSiguiente, Ventas.cmdUltimo, Ventas.cmdEliminar, Ventas.cmdBuscar, Ventas.cmdNuevo, Ventas.cmdModificar, EmpCodigo) Then
            TextBox5.ReadOnly = False
        Else
            TextBox5.ReadOnly = True
        End If
        TextBox2.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Each call replaces the three lookup DataTables with new, empty ones.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtIva = New DataTable("IVA")
        Label1.Text = "Cliente"
        Label2.Text = "Tipo de Comprobante"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda"
        Label6.Text = "Cotizacion"
        Label8.Text = "Producto"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "SubTotal"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Iva"
        Label18.Text = "Total Factura"
        Label28.Text = "Vendedor"
        Label30.Text = "%Desc."
        Label32.Text = "Sucursal"
        Label34.Text = "Dirección de envío"
        Label38.Text = "%Com."
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"

        ' Quantity precision is fixed at 2 decimals here; TxtMoneda3 is set to 3.
        CANDECIMALESCANTIDAD = 2
        TxtMoneda3.TxtMonedaDecimales = 3
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda29.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TextBox1.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox19.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda28.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda24.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False
        TxtMoneda31.Visible = False
        TxtMoneda35.Visible = False
        TextBox35.Visible = False
        TextBox36.Visible = False

        Label50.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label50.ForeColor = Color.IndianRed
        Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label7.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label7.ForeColor = Color.IndianRed
        Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
       
        Label14.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label15.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label17.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        Label33.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda26.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ' The handler is added on every call, so running Texto twice would run Salir twice for
        ' each key press.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The binding lists must be cleared before these controls are bound to another record. Windows
    ''' Forms throws ArgumentException when a second binding targets a property that is already
    ''' bound.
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
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' This list covers the text boxes, labels, date and group box that LimpiarDatabindsMoneda does
    ''' not clear. TxtMoneda28 is cleared here, and TextBox19 is cleared in the other list.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TxtMoneda28.DataBindings.Clear()
        TextBox21.DataBindings.Clear()
        TextBox24.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label39.DataBindings.Clear()
        Label43.DataBindings.Clear()
        Label50.DataBindings.Clear()

        Label7.DataBindings.Clear()
        GroupBox4.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' limpiar and limpiarDetalle run first so the defaults below are not erased. TextBox17 shows
    ''' the branch number looked up for SucCodigo, and its Tag keeps the code itself. Label50 shows
    ''' the current user's description.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Tag = SucCodigo
        Label31.Text = SucDescripcion
        Label50.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        ' A MODIFICAPRECIO of 0 locks the price field; any other value unlocks it.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        Fecha1.Text = Now.ToShortDateString()
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        TextBox11.Text = 1
        DeshabilitarBotones()
        ' The ampersand makes G the access key, and Modificar uses the different caption
        ' "&GrabarMod." for edit mode.
        cmdGrabar.Text = "&Grabar"
        TextBox3.Focus()
    End Sub

    
    ''' <summary>
    ''' Val of an empty or non-numeric TextBox1 is 0, so the method does nothing when no saved order
    ''' is loaded.
    ''' </summary>
    Private Sub Modificar()
        If Val(TextBox1.Text) = 0 Then
            Exit Sub
        End If
        ' The order can't be changed once a sale row for this company references it. The acopio
        ' check below is not filtered by company.
        If funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODPEDIDO", Val(TextBox1.Text), EmpCodigo) > 0 Then
            Mensaje("Este pedido ya fue facturado, no se puede modificar...")
            Exit Sub
        End If
        If funcion.Validar_Tabla_Sin_Empresa("CODACOPIO", "ACOPIODETALLE", "CODPEDIDO", Val(TextBox1.Text)) > 0 Then
            Mensaje("Este pedido ya ingresó a un Acopio, no se puede modificar...")
            Exit Sub
        End If
        If MsgBox("¿Desea modificar este pedido?", MsgBoxStyle.YesNo + vbQuestion, "Pedidos") = MsgBoxResult.No Then Exit Sub

        DeshabilitarBotones()
        cmdGrabar.Text = "&GrabarMod."
        ' TextBox3 is locked in edit mode, and focus starts at TextBox17.
        TextBox3.ReadOnly = True
        TextBox17.Focus()
    End Sub
End Class
End Namespace
