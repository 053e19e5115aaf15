' Collects filter values for a sales report, checks each value against its database table, and
' opens the report in a viewer window. The Load handler clears the fields, sets captions, reads
' the window layout, loads the default currency with its rate, and sets the decimal count. Each
' field accepts a typed code, or opens a lookup dialog when the user presses '*'; the field's
' Validated handler then fills a description label beside it. Pressing the show button validates
' the ranges, has ArmarCondicion build SQL fragments into the three condition fields, and passes
' those fragments, the raw texts and the labels to informe.infResumenVentasProvLab. The lookups
' return their results through shared variables such as Campo_clave_tablas, which the handlers
' read straight after each dialog closes.
Imports System.Xml

Namespace Stock
''' <summary>
''' This selection form gathers branch, date, laboratory, currency, rate and payment filters for the
''' supplier and laboratory sales summary. It also keeps its window state and gradient colours in
''' ElriVo.xml.
''' </summary>
Partial Public Class RangoResumenVentaProvLab
    ''' <summary>
    ''' These hold the colour names written back to ElriVo.xml on closing. They are assigned only
    ''' in ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' ArmarCondicion fills these three SQL fragments on every run. Supplier ranges go to
    ''' condicionesProv, laboratory ranges go to condicionesLab, and every other filter goes to
    ''' condiciones. Each fragment starts with "AND", so the report query can append it to an
    ''' existing WHERE clause.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesProv As String = ""
    Dim condicionesLab As String = ""
    Dim proveedor As String
    ''' <summary>
    ''' This is set by DecimalMoneda, which runs on Load and in the TextBox7 and TxtMoneda1
    ''' Validated handlers. It is passed to the report as the decimal count.
    ''' </summary>
    Dim canDecimales As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Repainting makes the gradient show the new colours at once. Storing the colour names here is
    ''' what the Closing handler later writes back to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
                              ByVal e As EventArgs) _
     Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a horizontal gradient that runs from TopLeftColor to
    ''' BottomRightColor, replacing the default plain background. The empty Catch lets painting pass
    ''' silently when the brush cannot be built. For example, a minimized form has an empty client
    ''' rectangle, and LinearGradientBrush rejects an empty rectangle.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lg_gradiente As Brush

        Try
            lg_gradiente = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(lg_gradiente, Me.ClientRectangle)
        Catch
        Finally
            ' lg_gradiente stays Nothing when the constructor throws, so this check keeps Dispose
            ' from being called on a missing brush.
            If Not lg_gradiente Is Nothing Then
                lg_gradiente.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A resize only repaints the newly exposed strip by default, which would leave the old
    ''' gradient stretched wrong. Refreshing redraws the whole gradient over the new client
    ''' rectangle.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the saved window state
    ''' and gradient colours for this form. The file is read fresh on each call, and a missing file
    ''' makes Load throw.
    ''' </summary>
    Public Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly
        ensamblado = Reflection.Assembly.GetExecutingAssembly
        Dim archivo As IO.FileInfo
        archivo = New IO.FileInfo(IO.Path.GetDirectoryName(ensamblado.Location) & "\ElriVo.xml")
        Dim myXmlDocument As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' With no resolver, the document does not fetch external DTDs or entities while loading.
        myXmlDocument.XmlResolver = Nothing
        myXmlDocument.Load(archivo.FullName)
        Dim child As XmlNode
        ' The loop walks the "add" elements under configuration/Usuario. If either of these
        ' elements is missing, the indexer returns Nothing and the For Each throws.
        For Each child In myXmlDocument("configuration")("Usuario").ChildNodes
            If child.Name = "add" Then
                ' The key is the form's Name. A value of "1" means maximized, and any other value
                ' gives a normal window.
                If child.Attributes.GetNamedItem("key").Value = Me.Name Then
                    If child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour entries use the form name plus "Color1" or "Color2". Color.FromName turns
                ' the stored name back into a Color.
                If child.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and colour names back into the same "add" entries and saves
    ''' the file on every close. Only entries whose keys already exist are updated; no new elements
    ''' are created, so a form with no entries saves nothing of its own.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly
        ensamblado = Reflection.Assembly.GetExecutingAssembly
        Dim archivo As IO.FileInfo
        archivo = New IO.FileInfo(IO.Path.GetDirectoryName(ensamblado.Location) & "\ElriVo.xml")
        Dim myXmlDocument As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        myXmlDocument.XmlResolver = Nothing
        myXmlDocument.Load(archivo.FullName)
        Dim child As XmlNode
        For Each child In myXmlDocument("configuration")("Usuario").ChildNodes
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = Me.Name Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        child.Attributes.GetNamedItem("value").Value = "1"
                    Else : child.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
                    child.Attributes.GetNamedItem("value").Value = Color1
                End If
                If child.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
                    child.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        'guardar datos en el xml y salir
        myXmlDocument.Save(archivo.FullName)
    End Sub

    ''' <summary>
    ''' Character code 27 is Escape. Texto attaches this handler to the form's KeyPress event, so it
    ''' is active only after Texto has run.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the captions and tooltips in code rather than in the designer. Each call also attaches
    ''' another Salir handler, so calling it twice attaches Salir twice.
    ''' </summary>
    Public Sub Texto()
        Me.Label2.Text = "Desde Sucursal"
        Me.Label1.Text = "Hasta Sucursal"
        Me.Label16.Text = "Desde Fecha"
        Me.Label14.Text = "Hasta Fecha "
        Me.Label3.Text = "Desde Proveedor"
        Me.Label4.Text = "Hasta Proveedor"
        Me.Label20.Text = "Desde Moneda"
        Me.Label22.Text = "Hasta Moneda"
        Me.Label11.Text = "Moneda"
        Me.Label12.Text = "Cotización"
        Me.Label26.Text = "Desde Comprobante"
        Me.Label25.Text = "Hasta Comprobante"
        Me.GroupBox1.Text = "Ventas"
        Me.FlatRadioButton1.Text = "Todos"
        Me.FlatRadioButton2.Text = "Contado"
        Me.FlatRadioButton3.Text = "Crédito"
        Me.GroupBox2.Text = "Tipo"
        Me.FlatRadioButton4.Text = "Detallado"
        Me.FlatRadioButton5.Text = "Resumido"
        Me.Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Me.Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub
    ''' <summary>
    ''' Resets every filter to its default. Fecha1 is left empty and Fecha2 is set to today, which
    ''' makes the date range open at the start and end today. The payment choice goes back to all
    ''' payments and the report type to summarized. The default currency and its rate are reloaded.
    ''' </summary>
    Public Sub limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox7.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha2.Text = Now.ToShortDateString
        Me.TextBox12.Text = ""
        Me.TextBox13.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.Label7.Text = ""
        Me.Label17.Text = ""
        Me.Label21.Text = ""
        Me.Label23.Text = ""
        Me.Label15.Text = ""
        Me.Label5.Text = ""
        Me.Label6.Text = ""
        Me.Label24.Text = ""
        Me.Label19.Text = ""
        Me.Label8.Text = ""
        Me.Label13.Text = ""
        ' MonedaPredeterminada already ends by calling MonedaCotizacion. This second call fetches
        ' the rate again for the same currency.
        Me.MonedaPredeterminada()
        Me.MonedaCotizacion()
        Me.FlatRadioButton1.Checked = True
        Me.FlatRadioButton5.Checked = True
        Me.TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' funcion.Predeterminado returns the default currency chosen by PRIORIDAD, and the code binds
    ''' its number, description and code to TextBox7 and Label15. The Tag binding supplies
    ''' CODMONEDA, which MonedaCotizacion and DecimalMoneda read. The bindings are cleared first,
    ''' because binding the same property twice throws. Any error is swallowed, and the Finally
    ''' block reports a missing default whenever TextBox7 ends up empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        'funcion que carga la moneda predeterminada, sino existe pide ingresarla
        Try
            Dim dataset As New DataSet
            dataset = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox7.DataBindings.Clear()
            Me.Label15.DataBindings.Clear()
            Me.Label15.DataBindings.Add(New Binding("Text", dataset, "Table.DESMONEDA"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", dataset, "Table.NUMMONEDA"))
            Me.TextBox7.DataBindings.Add(New Binding("Tag", dataset, "Table.CODMONEDA"))
            Me.MonedaCotizacion()
        Catch
        Finally
            If Me.TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the selling rate of the currency in TextBox7.Tag for today's date. The code relies
    ''' on the binding having copied Cotizacion1Venta into Text before the second Clear removes it.
    ''' After that, the box holds a plain value that the user can edit. Errors are swallowed, and an
    ''' empty box afterwards produces the message.
    ''' </summary>
    Private Sub MonedaCotizacion()
        'funcion que devuelve la moneda cotizacion
        Try
            Dim dataset As New DataSet
            dataset = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox7.Tag, Now.ToShortDateString)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dataset, "Table.Cotizacion1Venta"))
            Me.TxtMoneda1.DataBindings.Clear()
            ' The Decimal conversion works as a numeric check. Empty or non-numeric text throws
            ' here and skips TextoSQL.
            Dim precio As Decimal = CType(Me.TxtMoneda1.Text, Decimal)
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Catch ex As Exception
        Finally
            If Me.TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Now.ToShortDateString & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets the decimal count from the DECIMALES column of the selected currency. For example, a
    ''' stored "0" gives 0 decimals, while any other result, including an empty one, gives the
    ''' shared CANDECIMALESIMPORTE value. It must run after TextBox7.Tag holds the currency code.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox7.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CType(CANDECIMALESIMPORTE, Integer)
        End If
    End Sub

    ''' <summary>
    ''' Selects all text in the box and focuses it, so Validaciones can highlight the field that
    ''' broke a range rule and the user can retype it directly.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        'funcion para seleccionar el tecto de un textbox 
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text stays inside a SQL string literal. For example,
    ''' "O'Brien" becomes "O''Brien".
    ''' </summary>
    Private Function EscaparComillas(ByVal texto As String) As String
        Return texto.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The order matters. AsignarEventos and limpiar prepare the fields, Texto sets the captions
    ''' and the Escape handler, and Configuraciones applies the saved layout. The default currency
    ''' must be loaded before DecimalMoneda, because DecimalMoneda reads the currency code from
    ''' TextBox7.Tag.
    ''' </summary>
    Private Sub RangoDocIngresadosProv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'en el load del formulario agregamos todos los eventos 
        AsignarEventos(Me)
        Call limpiar()
        Me.Texto()
        Configuraciones()
        Me.MonedaPredeterminada()
        DecimalMoneda()
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' The report is built only when every range check passes. ArmarCondicion must run before
    ''' infResumenVentasProvLab, because the report call reads the condition fields it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infResumenVentasProvLab()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same reset as the form load, which also reloads the default currency and its rate.
    ''' </summary>
    Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Key filter for the lower bound of the supplier range. Enter moves focus to TextBox4, and '*'
    ''' opens the supplier lookup. Characters outside the allowed set are discarded.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short, cadena As Object
        tecla = Asc(e.KeyChar)
        ' Only letters, Spanish accented vowels, digits, the symbols / & # @, space, '*',
        ' Backspace and Enter pass. A '-' or '.' typed here is dropped.
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox4.Focus()
            End If
        End If

        ' Code 42 is '*', which opens the search dialog instead of being typed.
        If tecla = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            ' The lookup leaves Campo_clave_tablas at "0" when the dialog is cancelled, so the
            ' field and its label are cleared. Otherwise the number and the full name are read
            ' back by the chosen code.
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox3.Tag = 0
                Me.TextBox3.Text = ""
                Me.Label7.Text = ""
            Else
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Me.Label7.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            ' Zeroing tecla marks the '*' as handled, so it never appears in the box.
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Shows the BuscadoresGrilla dialog after storing the table and column names in shared
    ''' variables, which the dialog reads. On OK, the chosen code goes to Campo_clave_tablas. The
    ''' variable is reset to "0" first, so a cancelled dialog reads as "nothing chosen". The orden
    ''' argument is not read.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim B As New BuscadoresGrilla
        Dim objfuncion As New Funcion.Funcion
        Campo_clave_tablas = CType(0, String)
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        B.Text = nombre_tabla         'TITULO DEL FORMULARIO
        B.ShowDialog()
        If B.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = B.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        B.Dispose()
    End Sub

    ''' <summary>
    ''' Same filter and supplier lookup as TextBox3, for the upper bound. Enter moves focus to
    ''' TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short, cadena As Object
        tecla = Asc(e.KeyChar)
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox5.Focus()
            End If
        End If

        If tecla = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox4.Tag = 0
                Me.TextBox4.Text = ""
                Me.Label17.Text = ""
            Else
                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Me.Label17.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency field with no character filter. Enter moves focus to the rate box, and '*' opens
    ''' the currency lookup. Choosing a currency here does not refresh the rate or the decimals;
    ''' TextBox7_Validated does that when focus leaves the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TxtMoneda1.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox7.Tag = 0
                Me.TextBox7.Text = ""
                Me.Label15.Text = ""
            Else
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Me.Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keys.Enter has the value 13, so comparing it with the character code detects Enter. '*'
    ''' shows the date control's message, but it is not suppressed here.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            Me.Fecha2.Focus()
        End If
        If tecla = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' Same behaviour as Fecha1. Enter moves focus on to the laboratory range.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            Me.TextBox5.Focus()
        End If
        If tecla = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Upper bound of the voucher-type range. Enter moves focus to the supplier range, and '*'
    ''' opens the voucher-type lookup.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox3.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox10.Tag = 0
                Me.TextBox10.Text = ""
                Me.Label19.Text = ""
            Else
                Me.TextBox10.Tag = Campo_clave_tablas
                Me.TextBox10.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Me.Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the voucher-type range. Enter moves focus to the upper bound in TextBox10.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox10.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox11.Tag = 0
                Me.TextBox11.Text = ""
                Me.Label24.Text = ""
            Else
                Me.TextBox11.Tag = Campo_clave_tablas
                Me.TextBox11.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Me.Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower bound of the currency range used as a filter. This is separate from the report
    ''' currency in TextBox7. Enter moves focus to TextBox13.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox13.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox12.Tag = 0
                Me.TextBox12.Text = ""
                Me.Label21.Text = ""
            Else
                Me.TextBox12.Tag = Campo_clave_tablas
                Me.TextBox12.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Me.Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the currency range. Enter moves focus to the report currency in TextBox7.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox7.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox13.Tag = 0
                Me.TextBox13.Text = ""
                Me.Label23.Text = ""
            Else
                Me.TextBox13.Tag = Campo_clave_tablas
                Me.TextBox13.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Me.Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the show button. Only a NUL character gives 0, so every other key
    ''' reaches the rate box unfiltered.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.cmdMostrar.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys move focus between the filter fields. Down follows this chain: TextBox2,
    ''' TextBox1, Fecha1, Fecha2, TextBox5, TextBox6, TextBox7, TxtMoneda1, and back to TextBox2.
    ''' The supplier, voucher-type and currency-range boxes jump into that chain from outside it.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down skips past the currency range straight to the laboratory range.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the upper laboratory bound, and Down goes to the rate.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the upper branch bound.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.Fecha2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to the laboratory range.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to the supplier range.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the end date.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the upper supplier bound.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox13.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to the report currency.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps around to the first field, TextBox2.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Validar_Tabla returns 0 when no supplier with this number exists for the company. The box is
    ''' then emptied and refocused, so the user must fix it before moving on. An empty box only
    ''' clears the name label.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If Me.TextBox3.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox3.Text, CType(EmpCodigo, Long)) = 0 Then
                Me.Label7.Text = ""
                Mensaje("Proveedor no esta definido")
                Me.TextBox3.Text = ""
                Me.TextBox3.Focus()
            Else
                Me.Label7.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox3.Text, EmpCodigo)
            End If
        Else
            Me.Label7.Text = ""
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.TextBox4.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox4.Text, CType(EmpCodigo, Long)) = 0 Then
                Me.Label17.Text = ""
                Mensaje("Proveedor no esta definido")
                Me.TextBox4.Text = ""
                Me.TextBox4.Focus()
            Else
                Me.Label17.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox4.Text, EmpCodigo)
            End If
        Else
            Me.Label17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' An unknown or empty currency puts back the default currency and its rate. A valid number
    ''' updates the code in Tag, which the report receives as the currency key, and fetches that
    ''' currency's rate. In every case the decimal count is recomputed afterwards.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If Me.TextBox7.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox7.Text, CType(EmpCodigo, Long)) = 0 Then
                Me.Label15.Text = ""
                Mensaje("Moneda no esta definida")
                Me.TextBox7.Text = ""
                Me.TextBox7.Focus()
                Me.Label15.Text = ""
                Me.MonedaPredeterminada()
                Me.MonedaCotizacion()
            Else
                Me.TextBox7.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox7.Text, EmpCodigo)
                Me.Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox7.Text, EmpCodigo)
                Me.MonedaCotizacion()
            End If
        Else
            Me.TextBox7.Text = ""
            Me.Label15.Text = ""
            Me.MonedaPredeterminada()
            Me.MonedaCotizacion()
        End If
        ' This runs after every branch, so canDecimales always matches the currency left in
        ' TextBox7.
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Shows whatever message the date control reports about its current value.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' The check builds its own filter text, with quotes doubled. Unlike the supplier and currency
    ''' boxes, an unknown voucher type only clears the label, and the typed text stays in the box
    ''' for ArmarCondicion to use.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If Me.TextBox10.Text.Trim.Length > 0 Then
            If funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & EscaparComillas(Me.TextBox10.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) = False Then
                Me.Label19.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Me.Label19.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox10.Text, EmpCodigo)
            End If
        Else
            Me.Label19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox10, for the lower voucher-type bound.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If Me.TextBox11.Text.Trim.Length > 0 Then
            If funcion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & EscaparComillas(Me.TextBox11.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) = False Then
                Me.Label24.Text = ""
                Mensaje("Comprobante no esta definido")
            Else
                Me.Label24.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox11.Text, EmpCodigo)
            End If
        Else
            Me.Label24.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' After a valid currency, the rate is fetched only if the rate box is still empty. A rate the
    ''' user typed is never overwritten here.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If Me.TextBox12.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox12.Text, CType(EmpCodigo, Long)) = 0 Then
                Me.Label21.Text = ""
                Mensaje("Moneda no esta definida")
                Me.TextBox12.Text = ""
                Me.TextBox12.Focus()
            Else
                Me.Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox12.Text, EmpCodigo)
                If Me.TxtMoneda1.Text.Trim.Length = 0 Then Me.MonedaCotizacion()
            End If
        Else
            Me.Label21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox12, for the upper bound of the currency range.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If Me.TextBox13.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox13.Text, CType(EmpCodigo, Long)) = 0 Then
                Me.Label23.Text = ""
                Mensaje("Moneda no esta definida")
                Me.TextBox13.Text = ""
                Me.TextBox13.Focus()
            Else
                Me.Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox13.Text, EmpCodigo)
                If Me.TxtMoneda1.Text.Trim.Length = 0 Then Me.MonedaCotizacion()
            End If
        Else
            Me.Label23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Leaving the rate box without a currency restores the default currency and its rate. Leaving
    ''' it empty with a currency set refetches the rate. Either way, the decimal count is refreshed.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If Me.TextBox7.Text.Trim.Length = 0 Then
            MonedaPredeterminada()
            MonedaCotizacion()
        Else
            If Me.TxtMoneda1.Text.Trim.Length = 0 Then
                MonedaCotizacion()
            End If
        End If
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Checks each range in turn and stops at the first one that is reversed. It shows a message,
    ''' focuses the offending box and returns False. Empty bounds are never checked, so one-sided
    ''' ranges always pass.
    ''' </summary>
    Public Function Validaciones()

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            ' TextBox2 is the lower branch bound and TextBox1 the upper one, as ArmarCondicion
            ' uses them. The comparison is on text, so "10" counts as lower than "9".
            If Me.TextBox1.Text.Trim < Me.TextBox2.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                SeleccionaTexto(Me.TextBox1)
                Return False
            End If
        End If
        ' The dates are compared as real dates via FechaDate, and only when both have a value.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La Fecha Desde debe ser menor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If

        ' TextBox11 is the lower voucher-type bound and TextBox10 the upper one.
        If Me.TextBox11.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            If Me.TextBox11.Text.Trim > Me.TextBox10.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique....")
                SeleccionaTexto(Me.TextBox10)
                Return False
            End If
        End If

        ' The supplier numbers are compared as trimmed text.
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            If Me.TextBox3.Text.Trim > Me.TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique....")
                SeleccionaTexto(Me.TextBox4)
                Return False
            End If
        End If

        ' The currency-range numbers are compared as trimmed text.
        If Me.TextBox12.Text.Trim.Length <> 0 And Me.TextBox13.Text.Trim.Length <> 0 Then
            If Me.TextBox12.Text.Trim > Me.TextBox13.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique....")
                SeleccionaTexto(Me.TextBox13)
                Return False
            End If
        End If
        ' The laboratory bounds are compared without trimming.
        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
            If Me.TextBox6.Text < Me.TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al Desde. Favor Verifique...")
                Me.TextBox6.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the three condition fields from scratch on each call. Every range follows one
    ''' pattern: both bounds give an inclusive between test, and one bound gives an open-ended test.
    ''' For example, supplier "100" with no upper bound gives " AND PR.NUMPROVEEDOR &gt;= '100' ".
    ''' The values are compared as quoted text in SQL.
    ''' </summary>
    Public Sub ArmarCondicion()
        'funcion que arma la condicion segun los datos seleccionados en cada caso
        condiciones = ""
        condicionesProv = ""
        condicionesLab = ""
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condicionesProv = condicionesProv & " AND PR.NUMPROVEEDOR >= '" & EscaparComillas(Me.TextBox3.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & EscaparComillas(Me.TextBox4.Text.Trim) & "' "
        End If
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
            condicionesProv = condicionesProv & " AND PR.NUMPROVEEDOR >= '" & EscaparComillas(Me.TextBox3.Text.Trim) & "' "
        End If
        If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condicionesProv = condicionesProv & " AND PR.NUMPROVEEDOR <= '" & EscaparComillas(Me.TextBox4.Text.Trim) & "' "
        End If

        If Me.TextBox12.Text.Trim.Length <> 0 And Me.TextBox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA >= '" & EscaparComillas(Me.TextBox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & EscaparComillas(Me.TextBox13.Text.Trim) & "' "
        End If
        If Me.TextBox12.Text.Trim.Length <> 0 And Me.TextBox13.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA >= '" & EscaparComillas(Me.TextBox12.Text.Trim) & "' "
        End If
        If Me.TextBox12.Text.Trim.Length = 0 And Me.TextBox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND M.NUMMONEDA <= '" & EscaparComillas(Me.TextBox13.Text.Trim) & "' "
        End If
        ' TextBox2 holds the lower branch bound and TextBox1 the upper one.
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & EscaparComillas(Me.TextBox2.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(Me.TextBox1.Text.Trim) & "' "
        End If
        If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox1.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & EscaparComillas(Me.TextBox2.Text.Trim) & "' "
        End If
        If Me.TextBox2.Text.Trim.Length = 0 And Me.TextBox1.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND S.NUMSUCURSAL <= '" & EscaparComillas(Me.TextBox1.Text.Trim) & "' "
        End If
        If Me.TextBox11.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & EscaparComillas(Me.TextBox11.Text.Trim) & "' AND TC.NUMTIPOCOMPRO <= '" & EscaparComillas(Me.TextBox10.Text.Trim) & "' "
        End If
        If Me.TextBox11.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >= '" & EscaparComillas(Me.TextBox11.Text.Trim) & "' "
        End If
        If Me.TextBox11.Text.Trim.Length = 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND TC.NUMTIPOCOMPRO <= '" & EscaparComillas(Me.TextBox10.Text.Trim) & "' "
        End If


        ' The Text of the date boxes decides whether a bound exists, but the value inserted into
        ' the SQL comes from FechaCadena, wrapped in CAST to DATE.
        If Me.Fecha1.Text.Trim.Length <> 0 And Me.Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATE) AND V.FECHAVENTA <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATE) "
        End If
        If Me.Fecha1.Text.Trim.Length <> 0 And Me.Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATE) "
        End If
        If Me.Fecha1.Text.Trim.Length = 0 And Me.Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATE) "
        End If

        ' These checks use the untrimmed length, so a box holding only spaces still adds a
        ' condition with an empty trimmed value, such as ">= ''".
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
            condicionesLab = condicionesLab & " AND L.NUMLABORATORIO >= '" & EscaparComillas(Me.TextBox5.Text.Trim) & "' AND L.NUMLABORATORIO <= '" & EscaparComillas(Me.TextBox6.Text.Trim) & "' "
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length = 0 Then
            condicionesLab = condicionesLab & " AND L.NUMLABORATORIO >= '" & EscaparComillas(Me.TextBox5.Text.Trim) & "' "
        End If
        If Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length <> 0 Then
            condicionesLab = condicionesLab & " AND L.NUMLABORATORIO <= '" & EscaparComillas(Me.TextBox6.Text.Trim) & "' "
        End If

        If Me.FlatRadioButton1.Checked = False Then
            If Me.FlatRadioButton2.Checked = True Then
                ' A NULL MODALIDADPAGO counts as cash (0). In SQL, 0 is cash and 1 is credit.
                condiciones = condiciones & " AND ISNULL(V.MODALIDADPAGO, 0) = 0"
            ElseIf Me.FlatRadioButton3.Checked = True Then
                condiciones = condiciones & " AND ISNULL(V.MODALIDADPAGO, 0) = 1"
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the chosen report from the current field texts, labels and condition fragments, then
    ''' shows it in a new maximized VerInformes window. Validaciones and ArmarCondicion must have
    ''' run first, or the fragments left from an earlier run are used.
    ''' </summary>
    Public Sub infResumenVentasProvLab()
        Ver = New VerInformes
        Dim modalidadPago As Integer
        ' This byte has its own coding: 0 for all payments, 1 for cash and 2 for credit. It
        ' differs from the MODALIDADPAGO values that ArmarCondicion writes into the SQL.
        If Me.FlatRadioButton1.Checked Then
            modalidadPago = 0
        ElseIf Me.FlatRadioButton2.Checked Then
            modalidadPago = 1
        ElseIf Me.FlatRadioButton3.Checked Then
            modalidadPago = 2
        End If
        ' If neither radio button is checked, the shared reporte keeps whatever object it held
        ' before.
        If Me.FlatRadioButton4.Checked Then
            reporte = New Reportes.infComprasIVA
        ElseIf Me.FlatRadioButton5.Checked Then
            reporte = New Reportes.infResumenVentasProvLab
        End If
        ' The arguments are the branch range, supplier range, dates and currency range, each with
        ' its labels, then the report currency, the rate, the decimals and the general fragment.
        ' CType of an empty or non-numeric rate throws here, and nothing in this method catches
        ' it.
        reporte.SetDataSource(informe.infResumenVentasProvLab( _
                                               Me.TextBox2.Text, Me.TextBox1.Text, Me.Label6.Text, Me.Label5.Text _
                                             , Me.TextBox3.Text, Me.TextBox4.Text, Me.Label7.Text, Me.Label17.Text _
                                             , Me.Fecha1.Text, Me.Fecha2.Text, Me.Label21.Text, Me.Label23.Text _
                                             , CType(Me.TextBox7.Tag, Long), Me.TextBox7.Text, Me.Label15.Text _
                                             , CType(TxtMoneda1.Text, Decimal), canDecimales, condiciones, Me.Label24.Text, Me.Label19.Text, CType(modalidadPago, Byte), Me.TextBox5.Text, Me.TextBox6.Text, Me.Label8.Text, Me.Label13.Text _
                                             , Me.condicionesProv, Me.condicionesLab))
        ' The group tree is hidden, the viewer is maximized and shown modelessly, and each click
        ' opens another viewer window.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Lower branch bound. It uses the same character filter as the supplier boxes, and '*' opens
    ''' the branch lookup. Enter moves focus to TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short, cadena As Object
        tecla = Asc(e.KeyChar)
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox1.Focus()
            End If
        End If
        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox2.Tag = 0
                Me.TextBox2.Text = ""
                Me.Label6.Text = ""
            Else
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Me.Label6.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper branch bound. Enter moves focus to the start date.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short, cadena As Object
        tecla = Asc(e.KeyChar)
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.Fecha1.Focus()
            End If
        End If
        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                Me.TextBox1.Tag = 0
                Me.TextBox1.Text = ""
                Me.Label5.Text = ""
            Else
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Me.Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up wraps around to the rate box, the last field in the arrow-key chain.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An unknown branch number empties the box and its label, but focus is not forced back to it.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Me.TextBox2.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, CType(EmpCodigo, Long)) = 0 Then
                Me.Label6.Text = ""
                Mensaje("Sucursal no esta definido")
                Me.TextBox2.Text = ""
            Else
                Me.Label6.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, EmpCodigo)
            End If
        Else
            Me.Label6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox2, for the upper branch bound.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If Me.TextBox1.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox1.Text, CType(EmpCodigo, Long)) = 0 Then
                Me.Label5.Text = ""
                Mensaje("Sucursal no esta definido")
                Me.TextBox1.Text = ""
            Else
                Me.Label5.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", Me.TextBox1.Text, EmpCodigo)
            End If
        Else
            Me.Label5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Laboratory lower bound, filtered by the shared StringCadena set instead of the local list.
    ''' Enter moves focus to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox6.Focus()
            End If
        End If
        If tecla = 42 Then
            Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike the other lookups, a cancelled laboratory search leaves the field and label
            ' as they were. A chosen laboratory is filled from the number and description that the
            ' lookup leaves in shared variables.
            If CDbl(Campo_clave_tablas) <> 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label8.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper laboratory bound. Enter moves focus to the report currency.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox7.Focus()
            End If
        End If
        If tecla = 42 Then
            Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label13.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Marking the arrow keys as handled stops the text box from also moving its caret after focus
    ''' has left it.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' funcion.descripcion_rango fills Label8 from the number and returns a message, which is
    ''' shown. A non-empty number then has its laboratory code stored in Tag.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox5, Me.Label8, "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))
        If Me.TextBox5.Text <> "" Then
            Me.TextBox5.Tag = funcion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", Me.TextBox5.Text, EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox5, for the upper laboratory bound and Label13.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox6, Me.Label13, "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))
        If Me.TextBox6.Text <> "" Then
            Me.TextBox6.Tag = funcion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", Me.TextBox6.Text, EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens while the text changes. Lookups and checks run only in the Validated
    ''' handlers.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
End Class
End Namespace
