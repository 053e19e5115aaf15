' A data-entry form for production intake records: it browses, searches and shows their header and
' detail data, and paints its background as a colour gradient. Navigation moves the BindingContext
' position on dtCodigo, and AsignarDataBinds or AsignarDataBindsBuscar then copy one record into
' the controls. They bind the controls to dtDescripcion and then remove those bindings, so the
' values stay as plain text. HabilitarBotones and DeshabilitarBotones switch between browse mode
' and edit mode. Buscar sets CargarDatos, which makes the next navigation reload the code list.
' The two gradient colours are kept per form in ElriVo.xml.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Namespace Stock
Partial Public Class IngresoPastaProductosTerminados
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. Color1 and Color2 keep the names that
    ''' _Closing writes to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' The base method is not called, so the default background is never drawn and the gradient
    ''' covers the whole client area. An exception from building or using the brush is swallowed and
    ''' leaves that paint pass without a background. For example, LinearGradientBrush rejects a
    ''' rectangle of zero width or height, as in a minimized window. Finally disposes the brush only
    ''' if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim bg As Brush = Nothing
        Try
            bg = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bg, Me.ClientRectangle)
        Catch
        Finally
            If Not bg Is Nothing Then
                bg.Dispose()
            End If
        End Try
    End Sub

    Private Sub IngresoPastaProductosTerminados_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' The prompt appears only when control equals 1. Yes shows the cancellation popup and calls
    ''' EliminarOrden before the form closes. No sets e.Cancel, which keeps the form open. Any other
    ''' value of control lets the form close with no prompt.
    ''' </summary>
    Private Sub IngresoPastaProductosTerminados_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If control = 1 Then
            If MsgBox("¿Desea Salir la operación?" & msjCancelar, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ingreso de Producción de Pre-Mezcla para Derivados") = MsgBoxResult.Yes Then
                Mensaje("Operación Cancelada", WinPopup1)
                EliminarOrden()
            Else
                e.Cancel = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' Any exception from MakeDataStyleProduccion is ignored, so resizing never fails. Refresh
    ''' repaints the gradient so that it stretches to the new client size.
    ''' </summary>
    Private Sub IngresoProductosTerminados_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            MakeDataStyleProduccion()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This reads the entries named after the form plus Color1 and Color2 from ElriVo.xml in the
    ''' folder of the executing assembly.
    ''' </summary>
    Private Sub Configuraciones()
        ' Assembly.Location gives the full path of the executing assembly's file, and
        ' GetDirectoryName strips the file name, so the XML file is read from the folder beside
        ' the executable.
        Dim source = Assembly.GetExecutingAssembly
        Dim get_file As String
        get_file = source.Location
        Dim dir = Path.GetDirectoryName(get_file)


        Dim objArch As New FileInfo(dir & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(objArch.FullName)

        Dim nodo As XmlNode
        ' The loop needs a configuration element that holds a Usuario element. Of its children,
        ' only add elements are examined, and each one needs key and value attributes. The keys
        ' are the form's Name followed by Color1 or Color2. For example, a form named
        ' IngresoPastaProductosTerminados matches IngresoPastaProductosTerminadosColor1.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' AColor does not throw on an unknown name. It returns a colour with
                    ' an ARGB value of 0.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' This runs the same lookup as Configuraciones but writes instead of reading. The add entries
    ''' whose keys match get the values that ColorChanged last stored in Color1 and Color2. Only
    ''' existing entries are updated and no new add element is created, so a form without its keys
    ''' in the file does not keep its colours.
    ''' </summary>
    Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


        Dim source = Assembly.GetExecutingAssembly
        Dim get_file As String
        get_file = source.Location
        Dim dir = Path.GetDirectoryName(get_file)


        Dim objArch As New FileInfo(dir & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(objArch.FullName)

        Dim nodo As XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next


        ' The file is saved on every close, even when no value changed.
        doc.Save(objArch.FullName)


    End Sub

    ''' <summary>
    ''' Texto attaches this handler to KeyPress. Asc of the Escape character is 27, which is the
    ''' value of Keys.Escape. While cmdCancelar is enabled, which is edit mode, Escape cancels the
    ''' operation. In browse mode it closes the form.
    ''' </summary>
    Private Sub Salir(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        'SALIR CON LA TECLA ESC
        If tecla = System.Windows.Forms.Keys.Escape Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Texto must run first: it creates dtCodigo, dtDescripcion and dtDatos and attaches the Escape
    ''' handler, and Nuevo then works on those tables.
    ''' </summary>
    Private Sub IngresoProductosTerminados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' The flag is checked at the start of every navigation method. When it is True, the code list
    ''' for EmpCodigo is fetched again, the first record is shown, and the flag is cleared. The
    ''' position change that follows then works on the fresh table.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentIngresoDerivadoProducto.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub
    ''' <summary>
    ''' A control property can hold only one binding, and adding a second one throws. This method
    ''' therefore has to remove every binding that AsignarDataBinds and AsignarDataBindsBuscar add,
    ''' both before they bind and after the values have been copied.
    ''' </summary>
    Public Sub LimpiarDatabinds()

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        Label13.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label30.DataBindings.Clear()
        Label88.DataBindings.Clear()
        Label89.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Only the detail-entry fields are cleared. The header fields and the production grid keep
    ''' their contents.
    ''' </summary>
    Private Sub limpiarDetalle()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
    End Sub

    ''' <summary>
    ''' Browse mode: record navigation, search, new, modify and delete are enabled. Save and cancel
    ''' are disabled, and all four add and delete images are hidden.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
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
    ''' Edit mode is the exact inverse of HabilitarBotones. Both images of each add and delete pair
    ''' become visible, and the hover handlers below then swap them.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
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
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager clamps Position to the valid range, so Siguiente on the last row
        ' stays there, and Anterior on row 0 stays at row 0.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' On an empty table, Count - 1 is -1, and no row becomes current.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Only Load calls this method, so the AddHandler at its end attaches Salir once. Five decimals
    ''' are set on the quantity and cost fields TxtMoneda3, 4, 6 and 7. TextBox1 holds the record
    ''' code and stays hidden.
    ''' </summary>
    Private Sub Texto()
        'CARGAR TEXTO EN LOS CONTROLES
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")


        Label1.Text = "Proveedor"
        Label2.Text = "Comprobante"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda"

        Label6.Text = "Cotización"
        Label8.Text = "Producto"
        Label9.Text = "Cantidad Total"
        Label10.Text = "Cantidad"
        Label11.Text = "Comprobante"
        Label12.Text = "Orden Nº"
        Label15.Text = "Total"
        Label16.Text = "Costo Total"
        Label31.Text = "Sucursal"

        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda6.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5


        TextBox1.Visible = False
        TxtMoneda2.Visible = False

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label88.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed
        Label89.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed

        cmdModificar.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Besides blanking every field, this method empties dtProduccion, detaches the grid and resets
    ''' estado to 0.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        dtProduccion.Rows.Clear()
        dgProduccion.DataSource = Nothing
        Label13.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label30.Text = ""
        Label88.Text = ""
        Label89.Text = ""


        estado = 0
    End Sub
    ''' <summary>
    ''' TextBox1 is bound to dtCodigo, so its Text becomes the current row's CODINGRESOPROTER. For
    ''' example, "15" gives Val 15, which selects the header rows through DsRecorrerDescripcion. The
    ''' other controls are bound to dtDescripcion only until LimpiarDatabinds runs near the end.
    ''' Edits after that point never flow back into the table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODINGRESOPROTER"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentIngresoDerivadoProducto.DsRecorrerDescripcion(Val(TextBox1.Text))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' The handler is called with Nothing arguments, right after the branch values are bound,
        ' so it sees the branch of the loaded record.
        TextBox8_Validated(Nothing, Nothing)
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' The printer lookup condition is built by concatenating codSucursalPertenece with the
        ' comprobante code that was just bound into TextBox3.Tag. ipMaquina is passed as a
        ' separate argument.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", ipMaquina, EmpCodigo)
        CODORDENPRODUCCION = funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "PRODUCCIONPASTAINGRESOPRODUCTODET", "CODINGRESOPROTER", Val(TextBox1.Text))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

        ' The decimal settings are applied after the currency has been bound into TextBox6.
        ' DecimalMoneda looks the currency up by that text, so this order matters.
        DecimalMoneda()
        DecimalCotizacion()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        ' From here on the controls hold detached copies of the values. The rate texts go through
        ' TextoSQL, and CargaDetalle runs once every header control is filled.
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargaDetalle()

    End Sub
    ''' <summary>
    ''' Unlike AsignarDataBinds, the record code comes from the parameter, and TextBox1 is not bound
    ''' to dtCodigo. CODORDENPRODUCCION still reads TextBox1.Text, so Buscar must set it first. The
    ''' comprobante code is concatenated from TextBox3.Tag without Val.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(parametro_busqueda As Long)
        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentIngresoDerivadoProducto.DsRecorrerDescripcion(Val(parametro_busqueda))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox8_Validated(Nothing, Nothing)

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", ipMaquina, EmpCodigo)

        CODORDENPRODUCCION = funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "PRODUCCIONPASTAINGRESOPRODUCTODET", "CODINGRESOPROTER", Val(TextBox1.Text))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPROBANTE"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargaDetalle()
    End Sub


    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>
    ''' The button named cmdModificar runs Imprimir, and Texto gives it the larger bold font.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        AgregarProduccion()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalleProduccion()
    End Sub

    ''' <summary>
    ''' Each add and delete image has a hover twin. Moving the mouse over the first image shows the
    ''' second, and leaving the second restores the first.
    ''' </summary>
    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(sender As Object, e As EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' The search covers intake records joined with comprobante type, provider and branch. It shows
    ''' the provider's name, the comprobante number with its type, and the date converted with style
    ''' 103, which is dd/mm/yyyy, and the branch. It returns IP.CODINGRESOPROTER as the key.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("PRODUCCIONPASTAINGRESOPRODUCTO IP INNER JOIN TIPOCOMPROBANTE T ON IP.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = IP.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = IP.CODSUCURSAL",
                  "LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))",
                  "IP.CODINGRESOPROTER",
                  "RTRIM(IP.NUMCOMPROBANTE) + ' - ' + RTRIM(T.NUMTIPOCOMPRO)",
                  "Buscar Ingreso de Producción de Pre-Mezcla para Derivados", "IP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), IP.FECHACOMPROBANTE, 103)",
                  "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", "", "", "", "", "", "", 0L, "100")
        ' A key of "0" leaves the form unchanged. Any other key is loaded directly. CargarDatos
        ' then makes the next navigation reload dtCodigo, because the record found may not match
        ' the current list position.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))

            CargarDatos = True

        End If
    End Sub

    ''' <summary>
    ''' Binding to the DataSet and then clearing the bindings copies the first row of the default
    ''' currency into TextBox6 and Label13. Errors are swallowed, so both a failed query and a
    ''' missing default reach the check in Finally and show the same message.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label13.DataBindings.Clear()
            Label13.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            TextBox6.DataBindings.Clear()
            Label13.DataBindings.Clear()
            DecimalMoneda()
            MonedaCotizacion()

        Catch

        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)

            End If


        End Try

    End Sub
    ''' <summary>
    ''' The purchase rates come from the currency code in TextBox6.Tag and the text of Fecha1. The
    ''' same bind-then-clear pattern copies them into TxtMoneda1 and TxtMoneda2. An empty first
    ''' rate, whether caused by an error or by a missing rate, shows the message naming that date.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim ds4 As New DataSet

        Try
            ds4 = funcion.Moneda_Cotizacion(EmpCodigo, Val(TextBox6.Tag), Fecha1.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", ds4, "Table.Cotizacion1Compra"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds4, "Table.Cotizacion2Compra"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            DecimalCotizacion()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha1.Text + " , por favor ingrese una", WinPopup1)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' The currency's stored decimal count only decides between two cases. Zero gives 0 rounding
    ''' decimals. Any other value, even 2, gives CANDECIMALESIMPORTE rather than the currency's own
    ''' count.
    ''' </summary>
    Private Sub DecimalMoneda()

        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimalesRedondeo = 0
        Else
            canDecimalesRedondeo = CANDECIMALESIMPORTE
        End If

        TxtMoneda5.TxtMonedaDecimales = canDecimalesRedondeo

    End Sub

    Private Sub DecimalCotizacion()
        'si la empresa prioriza decimales del sistema, aquí almacena la cantidad
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            ' If DecimalPrincipal is False, both exchange rates are shown with no decimal places.
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub


End Class
End Namespace
