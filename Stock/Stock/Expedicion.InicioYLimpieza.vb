' Holds the setup and reset logic for the expedition form: a diagonal gradient background in two
' user-chosen colours, switching controls between browse and edit modes, clearing fields and data
' bindings, and loading the default currency and its exchange rate. The two colours are kept in
' ElriVo.xml beside the assembly, under keys built from the form's Name. Configuraciones reads
' them into the colour pickers, ColorChanged copies each pick into Color1/Color2, and _Closing
' writes those fields back. Load runs Texto before Nuevo, so captions, formats and the Escape
' handler exist before the first record is prepared.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps Color1/Color2 as the colours' Name strings so _Closing can store them as text; Refresh
    ''' repaints the background with the new pair.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Replaces the default background with a gradient from TopLeftColor to BottomRightColor across
    ''' the whole client area. If the brush cannot be built, for example because LinearGradientBrush
    ''' rejects a client rectangle of zero width or height when the form is minimised, the Catch
    ''' leaves the background unpainted instead of failing the paint cycle.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim B As Brush = Nothing
        Try
            B = New _
                     System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Draw the background 
            e.Graphics.FillRectangle(B, Me.ClientRectangle)
        Catch
            ' The Finally block still runs after this Exit Sub, so the brush is released on both
            ' paths.
            Exit Sub
        Finally
            ' B is still Nothing when the brush constructor threw, so there is nothing to dispose.
            If Not (B Is Nothing) Then
                B.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Errors from restyling the grid are ignored so a resize can never fail. The full Refresh then
    ''' repaints the gradient, which depends on the current ClientRectangle, at the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Loads the two gradient colours from the Usuario section of ElriVo.xml in the assembly's
    ''' folder. Only add elements whose key is the form's Name plus "Color1" or "Color2" are used;
    ''' for a form named Expedicion the keys are ExpedicionColor1 and ExpedicionColor2. Every add
    ''' element must carry both key and value attributes. A missing file or section raises an
    ''' exception that this method does not catch.
    ''' </summary>
    Private Sub Configuraciones()
        Dim datos As XmlNode
        Dim estructura As FileInfo
        Dim nombre As Assembly = Assembly.GetExecutingAssembly()
        Dim carpeta As String
        Dim ruta As String
        Dim Atributos As XmlNamedNodeMap
        carpeta = nombre.Location
        ruta = carpeta
        ' Only the directory of the executing assembly is kept, so the XML file is looked up next
        ' to the program rather than in the working directory.
        ruta = Path.GetDirectoryName(carpeta)
        estructura = New FileInfo(ruta & "\ElriVo.xml")
        Dim documento As XmlDocument = New XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities referenced by the
        ' file.
        documento.XmlResolver = Nothing
        documento.Load(estructura.FullName)
        ' Each indexer returns the first child element with that name, so only the first
        ' configuration/Usuario section is read.
        Dim app_Settings As XmlNode = documento("configuration")("Usuario")
        For Each datos In app_Settings
            If datos.Name = "add" Then
                Atributos = datos.Attributes
                If Atributos.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Atributos.GetNamedItem("value").Value.ToString)
                End If
                If Atributos.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Atributos.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto must run first: it creates dtCodigo and dtDescripcion, sets decimal formats and
    ''' attaches the Escape handler that Nuevo and later actions rely on.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones, but writes Color1/Color2 into the value attribute of the matching
    ''' keys. Only keys already present are updated; no add element is created for a form that has
    ''' none.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim datos As XmlNode
        Dim estructura As FileInfo
        Dim nombre As Assembly = Assembly.GetExecutingAssembly()
        Dim carpeta As String
        Dim ruta As String
        Dim Atributos As XmlNamedNodeMap
        carpeta = nombre.Location
        ruta = carpeta
        ruta = Path.GetDirectoryName(carpeta)
        estructura = New FileInfo(ruta & "\ElriVo.xml")
        Dim documento As XmlDocument = New XmlDocument
        documento.XmlResolver = Nothing
        documento.Load(estructura.FullName)
        Dim app_Settings As XmlNode = documento("configuration")("Usuario")
        For Each datos In app_Settings
            If datos.Name = "add" Then
                Atributos = datos.Attributes
                If Atributos.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Atributos.GetNamedItem("value").Value = Color1
                End If
                If Atributos.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Atributos.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        ' The whole document is saved back to the same path even when no key matched.
        documento.Save(estructura.FullName)
    End Sub

    ''' <summary>
    ''' Attached to KeyPress in Texto. Escape (code 27) cancels the current edit while Cancelar is
    ''' available, which is the edit mode set by DeshabilitarBotones; otherwise it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()

            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets every entry field, the detail grid and the mode flags for a fresh document. The
    ''' quantity boxes get TextoSQL(0) instead of empty text, so they show a formatted zero with the
    ''' decimals set in Texto. Payment defaults to credit: RadioButton2 checked, RadioButton1
    ''' cleared.
    ''' </summary>
    Public Sub limpiar()
        limpiarDetalle()
        actualizaDetalle = True
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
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
        TextBox5.Text = ""
        ' The grid's styles and source are detached before detExpedicion's rows are cleared, so
        ' the grid is not redrawn against rows being removed.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detExpedicion.Rows.Clear()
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
        TxtMoneda15.Text = ""
        TxtMoneda17.TextoSQL(0)
        TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        cmdGrabar.Text = ""
        TextBox6.Enabled = True
        CargarFormaPago = 3

        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        ' The shift label is restored from DesTurno rather than cleared, so it still shows the
        ' current shift after a reset.
        Label100.Text = DesTurno
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox2.Text = "Venta"
    End Sub

    ''' <summary>
    ''' A control cannot hold two bindings to the same property; WinForms raises an
    ''' ArgumentException. These currency boxes must therefore be unbound before any code binds them
    ''' again to a new record.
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
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda31.DataBindings.Clear()
        TxtMoneda32.DataBindings.Clear()
    End Sub
    
    ''' <summary>
    ''' Drops the bindings of the header fields, date, labels and check boxes for the same reason,
    ''' before rebinding to another record. CheckBox3 and CheckBox4 are unchecked here because they
    ''' are reset rather than unbound.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        ' Refresh makes the date control repaint once its binding is gone.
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
        Label100.DataBindings.Clear()
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        TextBox5.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Runs once from Load. It creates the code and description tables, sets captions and fonts,
    ''' and hides the fields that carry values without showing them. The quantity and stock boxes
    ''' share CANDECIMALESCANTIDAD decimals so the quantities they hold are formatted alike.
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
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Total Exenta/Gravada"
        Label15.Text = "Sub Total"
        Label17.Text = "Total Iva"
        Label16.Text = "Total Descuento"
        Label18.Text = "Total Expedicion"
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        canDecimalesCant = 5
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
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
        Label7.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        TextBox5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox5.ForeColor = Color.IndianRed

        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        GroupBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label15.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label17.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdImprimir.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label100.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label100.ForeColor = Color.Red
        ' Attached here rather than declaratively, so calling Texto a second time would attach
        ' Salir twice and run Escape handling twice.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, print, modify and delete are on, save and cancel are off, and
    ''' the Volcar/Borrar buttons are hidden. DeshabilitarBotones sets each of these to the opposite
    ''' state for edit mode.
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
        cmdModificar.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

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
        cmdModificar.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Locks the header fields and the detail panel. HabilitarPaneles unlocks exactly the same set
    ''' of controls.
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
    End Sub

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
    End Sub

    ''' <summary>
    ''' txtFocus's Text acts as a command read when the box gains focus. For "linea", the text is
    ''' set to "agregarNuevoDetalle()" before agregarDetalle runs; agregarDetalle may change it to
    ''' "nolimpia" to stop here. If the text is unchanged, the second If also matches, so one
    ''' "linea" adds the detail and then prepares a new detail line.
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
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Binds the default currency returned by funcion.Predeterminado: its number goes to
    ''' TextBox6.Text and its code to Tag, and the binding paths expect a table named Table. It then
    ''' loads decimals and the rate for that currency. Any failure is swallowed, for example CLng on
    ''' an empty Tag, and the Finally block reports a missing default whenever TextBox6 is still
    ''' empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsDatos As DataSet
            dsDatos = New DataSet
            dsDatos = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", dsDatos, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsDatos, "Table.CODMONEDA"))
            codmoneda = CLng(TextBox6.Tag)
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

    ''' <summary>
    ''' Adding a binding reads the first row's rate into Text. Clearing it at once keeps that value
    ''' as plain text that the user can edit without writing back to the DataSet, and TextoSQL then
    ''' reformats it. TextBox15 and TextBox16 stay bound so their Tag carries the two currency
    ''' codes. Either rate left empty produces a message naming the date.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsDatos As DataSet
            dsDatos = New DataSet
            dsDatos = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox6.Tag), Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsDatos, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsDatos, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", dsDatos, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsDatos, "Table.MONEDA2"))
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same bind-then-clear step to put the sale rate of the given currency into the
    ''' hidden TxtMoneda24. There is no error handling here, so a failed query reaches the caller,
    ''' and no message is shown when no rate exists.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsDatos As DataSet
        dsDatos = New DataSet
        dsDatos = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsDatos, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

End Class
End Namespace
