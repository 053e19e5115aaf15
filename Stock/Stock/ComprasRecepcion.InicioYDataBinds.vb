' Handles the purchase-reception form's look and its record loading. A gradient drawn from the
' TopLeftColor and BottomRightColor pickers forms the whole background. Configuraciones reads the
' window state and both colours from ElriVo.xml beside the executable, and closing writes them
' back. Header loading binds controls to the datasets held in dsRecorrer and
' dsMoverComprasRecepcion, then detaches the bindings and calls CargaDetalle, which rebuilds
' detRecepcion and the dgRecepcion grid. Option Compare Text makes every string comparison here
' case-insensitive, including the XML key tests, the type-name tests and the "0" test in Mensaje.
Option Compare Text

Imports System.Xml
Imports System.IO
Imports System.Reflection

Namespace stock
Partial Public Class ComprasRecepcion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The base method is never called, so this gradient is the only background painted. Any
    ''' exception is swallowed and the paint is skipped. This covers brush creation with an empty
    ''' client area, as when the form is minimised.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush = Nothing
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if its constructor throws, so the check keeps the Finally
            ' block from failing. Disposing here releases the GDI brush on every paint, whether or
            ' not it succeeded.
            If lgBrush IsNot Nothing Then lgBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Refresh repaints the background with the new pair of colours. Color1 and Color2 keep the
    ''' colour names because the Closing handler writes those strings into ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' The settings are rewritten in ElriVo.xml beside the executable. Only existing "add" entries
    ''' with matching keys are updated, and missing keys are never created. A missing file,
    ''' configuration element or Usuario element throws here, during closing.
    ''' </summary>
    Private Sub ComprasRecepcion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' working directory.
        Dim MiAsm As Assembly = Assembly.GetExecutingAssembly
        Dim MiStringApp As String = MiAsm.Location
        Dim MiStringDir As String
        MiStringDir = MiStringApp
        MiStringDir = System.IO.Path.GetDirectoryName(MiStringApp)
        'archivo XML ----------------------
        Dim fi As FileInfo = New FileInfo(MiStringDir + "\ElriVo.xml")
        Dim vxmlDoc As XmlDocument = New XmlDocument
        vxmlDoc.Load(fi.FullName)
        ' Indexing a missing element yields Nothing, so the loop would throw. Only direct children
        ' of Usuario are visited.
        For Each Ivacion As XmlNode In vxmlDoc("configuration")("Usuario")
            If Ivacion.Name = "add" Then
                ' Each "add" node is tested against all three keys. Any "add" node without a key
                ' or value attribute throws here.
                If Ivacion.Attributes.GetNamedItem("key").Value = "ComprasRecepcion" Then
                    ' Any state other than maximised, minimised included, is saved as "0". A
                    ' minimised form therefore reopens as Normal.
                    If WindowState = FormWindowState.Maximized Then
                        Ivacion.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Ivacion.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Ivacion.Attributes.GetNamedItem("key").Value = "ComprasRecepcionColor1" Then
                    Ivacion.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Ivacion.Attributes.GetNamedItem("key").Value = "ComprasRecepcionColor2" Then
                    Ivacion.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back over the same file, so other entries keep their
        ' loaded values.
        vxmlDoc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle. Without a full repaint on resize, only newly
    ''' exposed areas would be redrawn and the gradient would show seams.
    ''' </summary>
    Private Sub ComprasRecepcion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, not nested containers, so controls inside a
    ''' GroupBox need their own call with that container. Each child gets the Esc handler, then a
    ''' font and colour picked by its short type name. A derived control whose class has a different
    ''' name is not restyled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim Funcion As New Funcion.Funcion

        ' Each configured size is raised by a quarter point. For example, a TAMANO1 of 8 gives
        ' 8.25-point text.
        Dim tamano1 As Single = Principal.TAMANO1 + 0.25
        Dim tamano2 As Single = Principal.TAMANO2 + 0.25
        Dim tamano3 As Single = Principal.TAMANO3 + 0.25
        Dim tamano4 As Single = Principal.TAMANO4 + 0.25

        ' elControl itself gets the Esc handler but keeps its own font and colours. Each call adds
        ' a further handler.
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each ctlcontrol As System.Windows.Forms.Control In elControl.Controls

            AddHandler ctlcontrol.KeyPress, AddressOf Salir

            ' The match is on GetType.Name only, so any class named TxtConta or TxtMoneda matches
            ' regardless of its namespace.
            If ctlcontrol.GetType.Name = "TextBox" Or
                       ctlcontrol.GetType.Name = "RadioButton" Or
                       ctlcontrol.GetType.Name = "TxtConta" Or
                       ctlcontrol.GetType.Name = "ComboBox" Or
                       ctlcontrol.GetType.Name = "TxtMoneda" Or
                       ctlcontrol.GetType.Name = "DataGrid" Then

                ctlcontrol.Font = New Font("Microsoft Sans Serif", tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

                ctlcontrol.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR1), Funcion.ColorGreen(Principal.CONCOLOR1), Funcion.ColorBlue(Principal.CONCOLOR1))

            End If

            If ctlcontrol.GetType.Name = "Label" Or
                    ctlcontrol.GetType.Name = "GroupBox" Then

                ctlcontrol.Font = New Font("Microsoft Sans Serif", tamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

                ctlcontrol.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR2), Funcion.ColorGreen(Principal.CONCOLOR2), Funcion.ColorBlue(Principal.CONCOLOR2))

            End If

            If ctlcontrol.GetType.Name = "CheckBox" Then

                ctlcontrol.Font = New Font("Microsoft Sans Serif", tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

                ctlcontrol.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR4), Funcion.ColorGreen(Principal.CONCOLOR4), Funcion.ColorBlue(Principal.CONCOLOR4))

            End If

            If ctlcontrol.GetType.Name = "Button" Then

                ctlcontrol.Font = New Font("Microsoft Sans Serif", tamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

                ctlcontrol.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR3), Funcion.ColorGreen(Principal.CONCOLOR3), Funcion.ColorBlue(Principal.CONCOLOR3))

            End If

        Next ctlcontrol

    End Sub

    ''' <summary>
    ''' Character code 27 is Esc. Closing the form this way still raises the Closing handler, so
    ''' settings are saved as on any other close.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The string "0" means there is nothing to show, so a caller can pass a status result straight
    ''' through.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads only while CargarDatos is True, then clears the flag. Later calls do nothing until
    ''' something sets it again. The old dataset is emptied before the reference is replaced.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentComprasRecepcion.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing a binding leaves the last pushed value in the control's Text and Tag. The loaded
    ''' record stays visible but is no longer tied to any dataset.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox6.DataBindings.Clear()

        Label21.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label30.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Resets the detail entry fields and empties detRecepcion and the grid, so CargaDetalle
    ''' rebuilds the detail from nothing.
    ''' </summary>
    Private Sub limpiarDetalle()

        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TxtMoneda3.Text = ""

        detRecepcion.Rows.Clear()
        dgRecepcion.TableStyles.Clear()
        dgRecepcion.DataSource = Nothing

    End Sub

    ''' <summary>
    ''' Adding the TextBox1 binding immediately pushes CODRECEPCION from the current row of dslocal
    ''' into its text. The next statement reads that text as the key for the description query. Val
    ''' turns empty or non-numeric text into 0.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODRECEPCION"))

        ' The previous description dataset is disposed and emptied before the reference is
        ' replaced by the new query result.
        dsMoverComprasRecepcion.Dispose()
        dsMoverComprasRecepcion.Clear()

        dsMoverComprasRecepcion = sentComprasRecepcion.DsRecorrerDescripcion(Val(TextBox1.Text))

        ' Each code field binds its visible number to Text and its internal code to Tag. The label
        ' beside it takes the description, and every value comes from the first row of the new
        ' dataset.
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverComprasRecepcion, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.PROVEEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dsMoverComprasRecepcion, "Table.CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverComprasRecepcion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMRECEPCION"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.FECHARECEPCION"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverComprasRecepcion, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.DESMONEDA"))

        ' Both calls run once the currency fields are filled and before the two quote fields are
        ' bound.
        decimalmoneda()
        DecimalCotizacion()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.COTIZACION2"))


        ' Every binding made above, including TextBox1's, is detached here. The values remain as
        ' plain text, so edits no longer flow back into either dataset, and moving through
        ' dsRecorrer no longer updates the controls.
        LimpiarDatabinds()

        CargaPorcentajePrecio()
        ' CargaDetalle reads the reception code from TextBox1.Text, so it must run after TextBox1
        ' has been filled above.
        CargaDetalle()

    End Sub

    ''' <summary>
    ''' Same sequence as AsignarDataBinds, but the header is fetched by the given code and TextBox1
    ''' is left untouched. CargaDetalle still keys on TextBox1.Text, so the caller must already have
    ''' put the matching code there.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()

        dsMoverComprasRecepcion.Dispose()
        dsMoverComprasRecepcion.Clear()

        dsMoverComprasRecepcion = sentComprasRecepcion.DsRecorrerDescripcion(Val(parametro_busqueda))

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverComprasRecepcion, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.PROVEEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dsMoverComprasRecepcion, "Table.CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverComprasRecepcion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMRECEPCION"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.FECHARECEPCION"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverComprasRecepcion, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.DESMONEDA"))

        decimalmoneda()
        DecimalCotizacion()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverComprasRecepcion, "Table.COTIZACION2"))


        LimpiarDatabinds()

        CargaPorcentajePrecio()
        CargaDetalle()

    End Sub

    ''' <summary>
    ''' Rebuilds the detail for the reception in TextBox1. Each reader row is first loaded into the
    ''' entry fields, then turned into a grid row by MakeDataSetRecepcion and AgregarNuevaRecepcion,
    ''' which run last for each row. A read error propagates after the Finally block has closed the
    ''' reader and set up the grid.
    ''' </summary>
    Public Sub CargaDetalle()

        limpiarDetalle()

        dr = sentComprasRecepcion.DrRecorrerDetalle(Val(TextBox1.Text))
        Try
            While dr.Read
                TextBox7.Tag = dr.Item("CODCOMPROBANTE")
                TextBox7.Text = dr.Item("NUMCOMPROBANTE")
                TextBox11.Tag = dr.Item("CODCOMPRA")
                TextBox11.Text = dr.Item("NUMCOMPRA")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("OBSERVACION")

                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))
                Dim unidades As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("COSTOPRORRATEADO"))
                TxtMoneda19.TextoSQL(dr.Item("PRECIOMAY"))
                TxtMoneda21.TextoSQL(dr.Item("PRECIOMIN"))
                TxtMoneda7.TextoSQL(dr.Item("COSTOBRUTO"))


                ' The line amount is the prorated cost times the quantity, placed by IVA. For
                ' example, cost 10.50 and quantity 4 give 42. With IVA 21, TxtMoneda6 shows 42 and
                ' TxtMoneda5 shows 0. With IVA 0, the two are swapped.
                Dim gravada As Decimal = TxtMoneda4.Text 'importe sin iva
                If dr.Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(gravada * unidades)
                Else
                    TxtMoneda5.TextoSQL(gravada * unidades)
                    TxtMoneda6.Text = 0
                End If

                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)

                TxtMoneda17.Text = dr.Item("IVA")
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))

                ' The product's currency code must sit in TextBox10.Tag before the two quote calls
                ' below, which both read it.
                TextBox10.Tag = dr.Item("CODMONEDA")

                'cotizacion de moneda
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                MakeDataSetRecepcion()
                AgregarNuevaRecepcion()

            End While

        Finally

            ' The reader is closed even when a row fails. The grid is then bound and the cursor
            ' placed on the last detail row, and errors in this grid setup are swallowed.
            dr.Close()
            MakeDataStyleRecepcion()

            Try

                If detRecepcion.Rows.Count <> 0 Then
                    Me.dgRecepcion.DataSource = myDataSet.Tables("detRecepcion")

                    Dim rownum As Integer = detRecepcion.Rows.Count - 1

                    Dim CellActual As New DataGridCell(rownum, 0)
                    dgRecepcion.CurrentCell = CellActual
                Else
                    dgRecepcion.TableStyles.Clear()
                    dgRecepcion.DataSource = Nothing
                End If

            Catch ex As Exception

            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Loads the lines of the purchase invoice whose code the caller has placed in TextBox11.Tag.
    ''' Unlike CargaDetalle, it does not empty detRecepcion, so these lines are added to rows
    ''' already in the grid.
    ''' </summary>
    Public Sub CargaDetalleFactura()

        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TxtMoneda3.Text = ""

        ' TextBox11.Tag is read once for the query here. Inside the loop it is overwritten with
        ' each row's CODCOMPRA.
        dr = sentComprasRecepcion.drDetalleFactura(TextBox11.Tag)
        Try
            While dr.Read
                TextBox7.Tag = dr.Item("CODCOMPROBANTE")
                TextBox7.Text = dr.Item("NUMCOMPROBANTE")
                TextBox11.Tag = dr.Item("CODCOMPRA")
                TextBox11.Text = dr.Item("NUMCOMPRA")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox9.Tag = dr.Item("codproducto")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = ""

                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))
                Dim unidades As Decimal = TxtMoneda3.Text

                TxtMoneda4.TextoSQL(dr.Item("COSTOPRORRATEADO"))

                TxtMoneda19.TextoSQL(dr.Item("PRECIOMAY"))
                TxtMoneda21.TextoSQL(dr.Item("PRECIOMIN"))
                TxtMoneda7.TextoSQL(dr.Item("COSTOBRUTO"))

                Dim gravada As Decimal = TxtMoneda4.Text 'importe sin iva
                If dr.Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(gravada * unidades)
                Else
                    TxtMoneda5.TextoSQL(gravada * unidades)
                    TxtMoneda6.Text = 0
                End If
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)


                TxtMoneda17.Text = dr.Item("IVA")
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))

                TextBox10.Tag = dr.Item("CODMONEDA")

                'cotizacion de moneda
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                ' The quantity is replaced by the figure from DevuelveCantidad for this purchase
                ' and product. Only MakeDataSetRecepcion is skipped when that figure is not above
                ' zero. AgregarNuevaRecepcion is still called for every row.
                TxtMoneda3.TextoSQL(sentComprasRecepcion.DevuelveCantidad(TextBox11.Tag, TextBox9.Tag))
                If TxtMoneda3.Text > 0 Then
                    MakeDataSetRecepcion()
                End If

                AgregarNuevaRecepcion()

            End While
        Finally

            dr.Close()
            MakeDataStyleRecepcion()

            Try

                If detRecepcion.Rows.Count <> 0 Then
                    Me.dgRecepcion.DataSource = myDataSet.Tables("detRecepcion")

                    Dim rownum As Integer = detRecepcion.Rows.Count - 1

                    Dim CellActual As New DataGridCell(rownum, 0)
                    dgRecepcion.CurrentCell = CellActual
                Else
                    ' This message appears whenever detRecepcion is empty after the load,
                    ' including when the invoice returned no lines at all.
                    Mensaje("Esta Factura ya fue recepcionada en su totalidad")
                    dgRecepcion.TableStyles.Clear()
                    dgRecepcion.DataSource = Nothing
                End If

            Catch ex As Exception

            End Try

        End Try

        ' The entry fields and TextBox11.Tag are reset after the load, so another invoice must be
        ' picked before calling again. The loaded rows stay in detRecepcion.
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TxtMoneda3.Text = ""

        TextBox11.Tag = 0

    End Sub

    ''' <summary>
    ''' The lookup of the DECIMALES column in MONEDA for the currency in TextBox10.Tag returns a
    ''' Boolean. True gives TxtMoneda15 the company's import decimals, and False gives it whole
    ''' numbers.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()

        Dim aux As Boolean
        aux = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo, True)
        If aux Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
        End If

    End Sub

    ''' <summary>
    ''' Fetches the quote for the company, the product currency in TextBox10.Tag and the reception
    ''' date in TextBox5.Text.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()

        Dim DsLocalcotizacionmoneda As DataSet
        DsLocalcotizacionmoneda = New DataSet

        DsLocalcotizacionmoneda = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        ' Adding the binding pushes Cotizacion1Venta from the first row into Text, and the
        ' immediate Clear detaches it again. This reads a single value without keeping TxtMoneda15
        ' tied to the dataset.
        TxtMoneda15.DataBindings.Add(New Binding("Text", DsLocalcotizacionmoneda, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()

        ' Passes the bound text back through TextoSQL so the value is reformatted using the
        ' decimals set by DecimalCotizacionProducto.
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    ''' <summary>
    ''' Browse mode: record navigation and the New, Modify, Delete and Search commands are enabled,
    ''' Save and Cancel are disabled, and the Volcar and Borrar controls are hidden.
    ''' DeshabilitarBotones sets the exact opposite of each value.
    ''' </summary>
    Public Sub HabilitarBotones()

        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = False

    End Sub


    ''' <summary>
    ''' Edit mode: only Save and Cancel stay usable, and the Volcar and Borrar controls are shown
    ''' until HabilitarBotones restores browse mode.
    ''' </summary>
    Public Sub DeshabilitarBotones()

        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' Reads the same three keys that the Closing handler writes, but never saves. Any key absent
    ''' from the file leaves the form's current window state or colour unchanged. Only the value "1"
    ''' maximises the window, and any other value gives Normal.
    ''' </summary>
    Public Sub Configuraciones()

        Dim MiAsm As Assembly = Assembly.GetExecutingAssembly
        Dim MiStringApp As String = MiAsm.Location
        Dim MiStringDir As String
        MiStringDir = MiStringApp
        MiStringDir = System.IO.Path.GetDirectoryName(MiStringApp)
        'archivo XML ----------------------
        Dim fi As FileInfo = New FileInfo(MiStringDir + "\ElriVo.xml")
        Dim vxmlDoc As XmlDocument = New XmlDocument
        vxmlDoc.Load(fi.FullName)
        For Each Ivacion As XmlNode In vxmlDoc("configuration")("Usuario")
            If Ivacion.Name = "add" Then
                If Ivacion.Attributes.GetNamedItem("key").Value = "ComprasRecepcion" Then
                    If Ivacion.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If Ivacion.Attributes.GetNamedItem("key").Value = "ComprasRecepcionColor1" Then
                    ' The stored colour name is turned back into a Color by AColor, and setting
                    ' the picker's colour determines the gradient painted next.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Ivacion.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Ivacion.Attributes.GetNamedItem("key").Value = "ComprasRecepcionColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Ivacion.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

End Class

End Namespace
