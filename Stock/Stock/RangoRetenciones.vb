' Collects report filters, checks them and opens the resulting report in a viewer. The filters are
' a date range, a low/high client-or-supplier number range, a low/high currency range, a report
' currency with its exchange rate, and a Compras/Ventas/Todas choice. Clicking Mostrar runs
' Validaciones, sets tipoBusqueda, has ArmarCondicion turn the text boxes into SQL condition
' fragments held in fields, and then infRetenciones passes those fragments and the display texts
' to informe.InfRetenciones. Lookups triggered by '*' return their picks through the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values. ElriVo.xml stores
' the window state and gradient colours: they are read on load and written back on closing.
#Region "Imports "
Imports System.IO
Imports System.Xml
Imports System.Reflection
#End Region

Namespace Stock
Partial Public Class RangoRetenciones
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Colour names recorded by ColorChanged. They are set only there, and _Closing writes them
    ''' into ElriVo.xml as the saved gradient colours.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' SQL fragments rebuilt by ArmarCondicion on every Mostrar and read by infRetenciones. Each
    ''' one starts with " AND ", so it can only be appended after an existing condition.
    ''' condicionesCobrador is reset but never appended to, so it is always passed empty.
    ''' </summary>
    Private condicionesContado As String = ""
    Private condicionesCredito As String = ""
    Private condicionesCobrador As String = ""
    Private condicionesCompra As String = ""

#End Region

#Region " Propiedades "

    ''' <summary>
    ''' Number of decimals for the report currency: 0 when the MONEDA row's DECIMALES column is "0",
    ''' otherwise CANDECIMALESIMPORTE. DecimalMoneda sets it after the currency or rate box is
    ''' validated.
    ''' </summary>
    Private canDecimales As Integer

    ''' <summary>
    ''' Chooses the column family in ArmarCondicion: 0 filters the Desde/Hasta boxes on
    ''' CL.NUMCLIENTE, and any other value filters them on P.NUMPROVEEDOR. The value is also passed
    ''' on to the report.
    ''' </summary>
    Private tipoBusqueda As Long

#End Region

#Region " Métodos "

    ''' <summary>
    ''' Repaints so the new gradient shows, and keeps the colour names for _Closing. Color.Name
    ''' gives a known colour's name, or the hex ARGB text for other colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' If the brush cannot be built, for example when the client area has zero width or height, the
    ''' empty Catch leaves the background unpainted and no error is raised.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            ' The brush is disposed on both the success and the failure path, so a GDI+ object is
            ' not left behind on each repaint.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so a resize must trigger a full repaint, or the
    ''' old gradient would be stretched or only partly redrawn.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub


    ''' <summary>
    ''' This reads ElriVo.xml from the folder of the running assembly. It uses the add entries
    ''' under configuration/Usuario. A missing file throws from Load, and a missing configuration or
    ''' Usuario node throws when the loop starts. An add element without key or value attributes
    ''' throws on GetNamedItem(...).Value.
    ''' </summary>
    Public Sub Configuraciones()
        'Obtener el directorio en el cual se está ejecutando
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Asm.Location
        Dim Lista As String = Ruta
        Dim Directorio As String
        Directorio = Path.GetDirectoryName(Ruta)
        'Crear el objeto FileInfo para trabajar con el archivo  como tal
        Dim FicheroXML As New FileInfo(Directorio + "\ElriVo.xml")

        'Crear el documento XML que cargará el archivo
        Dim DocumentoXML As New XmlDocument

        'Cargar el archivo
        DocumentoXML.Load(FicheroXML.FullName)

        Dim Nodo As XmlNode

        'Obtener la lista de nodos hijos del nodo Usuario
        For Each Nodo In DocumentoXML("configuration")("Usuario")
            ' Only add elements count. Every key is compared separately, so an entry matching none
            ' of the three keys is skipped.
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenCobranzas" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        ' A value of "1" means maximized. Any other value, including "0", opens
                        ' the window normal.
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenCobranzasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenCobranzasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones but writes instead of reads. It walks the same add entries, updates
    ''' the three keys in place and saves the whole document back over ElriVo.xml. Other entries
    ''' keep their values, and a key that is absent from the file is not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Obtener el directorio en el cual se está ejecutando
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Asm.Location
        Dim Lista As String = Ruta
        Dim Directorio As String
        Directorio = Path.GetDirectoryName(Ruta)
        'Crear el objeto FileInfo para trabajar con el archivo  como tal
        Dim FicheroXML As New FileInfo(Directorio + "\ElriVo.xml")

        'Crear el documento XML que cargará el archivo
        Dim DocumentoXML As New XmlDocument

        'Cargar el archivo
        DocumentoXML.Load(FicheroXML.FullName)

        Dim Nodo As XmlNode

        'Obtener la lista de nodos hijos del nodo Usuario
        For Each Nodo In DocumentoXML("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenCobranzas" Then
                    ' Minimized counts as not maximized, so it is saved as "0" and the form
                    ' reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"

                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenCobranzasColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoResumenCobranzasColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If
        Next
        ' Save rewrites the entire file. A missing file or node throws here during closing, as in
        ' Configuraciones.
        DocumentoXML.Save(FicheroXML.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form on Esc (ASCII 27). It is attached by Texto with AddHandler rather than a
    ''' Handles clause, so each call to Texto attaches it once more.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 27
                Me.Close()
        End Select

    End Sub


    Public Sub Texto()
        Label16.Text = "Desde Fecha"
        Label14.Text = "Hasta Fecha "
        Label26.Text = "Desde Cliente/Proveedor"
        Label25.Text = "Hasta Cliente/Proveedor"
        Label20.Text = "Desde Moneda"
        Label22.Text = "Hasta Moneda"
        Label11.Text = "Moneda"
        Label12.Text = "Cotización"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Resets every criterion to its start state. Fecha1 is left empty and Fecha2 is set to today,
    ''' so with no further input ArmarCondicion adds only an "up to the end of today" date filter.
    ''' The Tags of the Desde/Hasta client boxes go back to 0. The Tags of TextBox12 and TextBox13
    ''' are not touched, but the filters read only their Text.
    ''' </summary>
    Public Sub limpiar()
        Fecha1.Text = ""
        Fecha2.Text = Now.ToShortDateString
        TextBox11.Text = ""
        TextBox10.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox7.Text = ""
        TxtMoneda1.Text = ""
        Label24.Text = ""
        Label19.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label15.Text = ""
        TextBox11.Tag = 0
        TextBox10.Tag = 0
        GroupBox1.Text = "Retenciones de:"
        RadioButton1.Text = "Compras"
        RadioButton2.Text = "Ventas"
        RadioButton3.Text = "Todas"
        ' Compras is the default. tipoBusqueda 0 set below is only a start value; Mostrar sets it
        ' from these buttons.
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        ' MonedaPredeterminada already ends by calling MonedaCotizacion, so the rate is fetched
        ' twice here. The second fetch uses the same TextBox7.Tag.
        MonedaPredeterminada()
        MonedaCotizacion()
        tipoBusqueda = 0
    End Sub

    ''' <summary>
    ''' Loads the company's default currency and binds its description, number and code to
    ''' Label15.Text, TextBox7.Text and TextBox7.Tag through the first row of the DataSet table
    ''' "Table". Then it loads that currency's rate. Any error is swallowed, and the Finally block
    ''' warns only when TextBox7 ended up empty, for example when no default row came back.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim TablaMAE As New DataSet
            TablaMAE = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings are cleared first, because adding a second binding for the same
            ' property of a control throws. This method runs again on load, on clear and after
            ' validation.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", TablaMAE, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", TablaMAE, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", TablaMAE, "Table.CODMONEDA"))

            MonedaCotizacion()
        Catch
        Finally
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)

            End If
        End Try
    End Sub


    ''' <summary>
    ''' Fetches today's rate for the currency whose code is in TextBox7.Tag. The query always uses
    ''' Now, whatever Fecha2 holds, although the warning text quotes Fecha2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim TablaMAE As New DataSet
            TablaMAE = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Now.ToShortDateString)
            TxtMoneda1.DataBindings.Clear()
            ' The binding is added and then cleared at once, so TxtMoneda1 keeps the text the
            ' binding pushed in but is no longer tied to the DataSet. Later edits by the user are
            ' then not overwritten.
            TxtMoneda1.DataBindings.Add(New Binding("Text", TablaMAE, "Table.Cotizacion1Venta"))

            TxtMoneda1.DataBindings.Clear()

            ' Converting the text to Decimal throws when the text is empty or not numeric. The
            ' exception lands in the empty Catch, so TextoSQL is skipped, and the Finally block
            ' then warns if the box is empty.
            Dim cotizacion As Decimal = TxtMoneda1.Text


            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        Catch ex As Exception
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.Text & " , por favor ingrese una", Nothing)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the DECIMALES column of the currency whose code is in TextBox7.Tag, and stores the
    ''' result in canDecimales.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Selects all of the text and focuses the box, so the user's next keystroke replaces the
    ''' rejected value. Validaciones uses it to point at the bad Hasta box.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As System.Windows.Forms.TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a typed value stays inside its SQL string literal. For example,
    ''' O'Neil becomes O''Neil and is written as 'O''Neil'.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

#End Region

#Region " Eventos "
    ''' <summary>
    ''' Order matters here. AsignarEventos runs first, limpiar sets the defaults and the first
    ''' currency, and Texto sets the captions and attaches Salir. Configuraciones then applies the
    ''' saved window state and colours, and MonedaPredeterminada reloads the default currency
    ''' binding once more.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        limpiar()
        Texto()
        Configuraciones()
        MonedaPredeterminada()
    End Sub

    ''' <summary>
    ''' Opens the BuscadoresGrilla dialog after placing the table and column names in the shared
    ''' search fields it reads. Campo_clave_tablas is reset to 0 first, so a cancelled dialog leaves
    ''' 0, which callers treat as "nothing picked". The KeyPress handlers below use Buscar_Tabla
    ''' rather than this method.
    ''' </summary>
    Public Sub Buscar(ByVal nombre_tabla As String, _
                      ByVal nombre_campo_descripcion As String, _
                      ByVal nombre_campo_codigo As String, _
                      ByVal nombre_campo_numcodigo As String, _
                      Optional ByVal orden As Long = 0)
        Dim fBusc As New BuscadoresGrilla
        Dim FuncionB As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        fBusc.Text = nombre_tabla
        fBusc.ShowDialog()
        If fBusc.DialogResult = DialogResult.OK Then
            Dim Findex As parametros = CType(fBusc.ResultadoBusqueda, parametros)
            Campo_clave_tablas = Findex.CodBuscar
        End If
        fBusc.Dispose()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' When a check fails, Validaciones has already shown its message and moved focus, so no
        ' conditions are built and no report opens.
        If Validaciones() = True Then
            ' ArmarCondicion must run before infRetenciones. It reads tipoBusqueda to choose
            ' client or supplier columns, so tipoBusqueda is first set from the radio buttons,
            ' the same way infRetenciones sets it.
            If RadioButton1.Checked = True Then tipoBusqueda = 1 Else tipoBusqueda = 0
            ArmarCondicion()

            infRetenciones()
        End If
    End Sub

    Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub


    ''' <summary>
    ''' Enter moves on to Fecha2, and '*' (ASCII 42) shows the message the date control provides.
    ''' The Select only moves focus and does not mark the key handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 13
                Fecha2.Focus()

        End Select
        If KeyAscii = 42 Then

            Mensaje(Fecha1.Mensaje, Nothing)

            Exit Sub

        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 13
                TextBox11.Focus()

        End Select
        If KeyAscii = 42 Then

            Mensaje(Fecha2.Mensaje, Nothing)

            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' Keys missing from StringCadena are dropped by marking the event handled. Enter and '*'
    ''' therefore act here only if StringCadena contains them. '*' asks whether to search clients
    ''' (Yes) or suppliers (No). When a record is picked, its code goes to Tag, its number to Text
    ''' and its name to Label24. When nothing is picked, the box keeps its previous values, unlike
    ''' the currency boxes, which clear.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case 13
                    TextBox10.Focus()

            End Select
            If KeyAscii = 42 Then
                Dim resp As DialogResult

                resp = MessageBox.Show("¿Desea Buscar Clientes?", "Buscar Registros", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If resp = DialogResult.Yes Then
                    Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")
                    If Campo_clave_tablas <> 0 Then
                        TextBox11.Tag = Campo_clave_tablas
                        TextBox11.Text = Campo_numero_tablas
                        Label24.Text = Campo_descripcion_tablas
                    End If
                Else
                    Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedores", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")
                    If Campo_clave_tablas <> 0 Then
                        TextBox11.Tag = Campo_clave_tablas
                        TextBox11.Text = Campo_numero_tablas
                        Label24.Text = Campo_descripcion_tablas
                    End If
                End If
                ' Setting KeyAscii to 0 makes the last line mark the event handled, so the '*'
                ' itself never reaches the text.
                KeyAscii = 0

            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filtering and lookup as TextBox11, but for the Hasta box. Enter moves to TextBox12, and
    ''' the picked name is shown in Label19.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case 13
                    TextBox12.Focus()

            End Select
            If KeyAscii = 42 Then
                Dim resp As DialogResult

                resp = MessageBox.Show("¿Desea Buscar Clientes?", "Buscar Registros", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If resp = DialogResult.Yes Then
                    Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")
                    If Campo_clave_tablas <> 0 Then
                        TextBox10.Tag = Campo_clave_tablas
                        TextBox10.Text = Campo_numero_tablas
                        Label19.Text = Campo_descripcion_tablas
                        ' A lookup from this box sets tipoBusqueda until Mostrar sets it from the
                        ' radio buttons. The Desde box never does, so its Tag may belong to the
                        ' other table.
                        tipoBusqueda = 0
                    End If
                Else
                    Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedores", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")
                    If Campo_clave_tablas <> 0 Then
                        TextBox10.Tag = Campo_clave_tablas
                        TextBox10.Text = Campo_numero_tablas
                        Label19.Text = Campo_descripcion_tablas
                        tipoBusqueda = 1
                    End If
                End If
                KeyAscii = 0

            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' No character filter here. Enter moves to TextBox13, and '*' opens the MONEDA search. Unlike
    ''' the client boxes, a cancelled search (code 0) clears the Tag, the text and Label21. A picked
    ''' code is turned into its NUMMONEDA and DESMONEDA through two table lookups.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Select Case KeyAscii
            Case 13
                TextBox13.Focus()

        End Select
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label21.Text = ""
            Else
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta currency box. It works like TextBox12 but fills Label23, and Enter moves to TextBox7.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Select Case KeyAscii
            Case 13
                TextBox7.Focus()

        End Select
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox13.Tag = 0
                TextBox13.Text = ""
                Label23.Text = ""
            Else
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Report currency box. A picked code goes into Tag, and MonedaCotizacion and DecimalMoneda
    ''' read it from there. The rate is not refreshed here; TextBox7_Validated refreshes it when
    ''' focus leaves the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Select Case KeyAscii
            Case 13
                TxtMoneda1.Focus()

        End Select
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label15.Text = ""
            Else
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the Mostrar button, so a keyboard user can finish the form with Enter alone.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Select Case KeyAscii
            Case 13
                cmdMostrar.Focus()


        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up/Down arrows move focus around a ring: Fecha1, Fecha2, TextBox11, TextBox10, TextBox12,
    ''' TextBox13, TextBox7, TxtMoneda1, then back to Fecha1. Up from Fecha1 goes to TxtMoneda1.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Down from the last box wraps around to Fecha1, which closes the arrow-key ring.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Shows Fecha1.Mensaje each time the date box passes validation, whatever the control put
    ''' there.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated

    End Sub

    ''' <summary>
    ''' A typed currency number is checked against MONEDA. When it is unknown, the box is emptied
    ''' and refocused. When it is known, only the description label is updated. Tag is not changed,
    ''' because ArmarCondicion reads only Text. MonedaCotizacion reads TextBox7.Tag, so the rate
    ''' shown stays that of the report currency.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo) = 0 Then
                Label21.Text = ""
                Dim msg As String = "Moneda no esta definida"
                Mensaje(msg, Nothing)
                TextBox12.Text = ""
                TextBox12.Focus()
            Else
                Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            Label21.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Hasta currency counterpart of TextBox12_Validated, with Label23 as its description.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo) = 0 Then
                Label23.Text = ""
                Dim msg As String = "Moneda no esta definida"
                Mensaje(msg, Nothing)
                TextBox13.Text = ""
                TextBox13.Focus()
            Else
                Label23.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            Label23.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Keeps TextBox7.Tag in step with a typed number by looking up CODMONEDA, because the rate and
    ''' decimal lookups use the Tag. An unknown or empty number falls back to the company default
    ''' through MonedaPredeterminada, which rebinds Text and Tag. In every case DecimalMoneda then
    ''' runs for whichever currency ended up in the Tag.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = 0 Then
                Label15.Text = ""
                Dim msg As String = "Moneda no esta definida"
                Mensaje(msg, Nothing)
                TextBox7.Text = ""
                TextBox7.Focus()
                Label15.Text = ""
                MonedaPredeterminada()
                MonedaCotizacion()
            Else
                TextBox7.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            TextBox7.Text = ""
            Label15.Text = ""
            MonedaPredeterminada()
            MonedaCotizacion()
        End If
        DecimalMoneda()
    End Sub


    ''' <summary>
    ''' A rate the user typed is kept. The rate is reloaded only when the box is empty, and both the
    ''' currency and the rate are reset when the currency box is empty.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            MonedaPredeterminada()
            MonedaCotizacion()
        Else
            If TxtMoneda1.Text.Trim.Length = 0 Then
                MonedaCotizacion()
            End If

        End If
        DecimalMoneda()
    End Sub

#End Region

    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and focusing the box to
    ''' fix. Dates are compared as dates. Codes are compared as trimmed strings, not numbers, so
    ''' Desde "9" and Hasta "10" fail because "9" sorts after "1". Each range is checked only when
    ''' both ends are filled, and one open end always passes.
    ''' </summary>
    Public Function Validaciones()
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Dim msg As String = "La fecha Desde debe ser menor"
                Mensaje(msg, Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If


        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox11.Text.Trim > TextBox10.Text.Trim Then
                Dim msg As String = "El Hasta no puede ser menor al Desde. Favor Verifique..."
                Mensaje(msg, Nothing)
                SeleccionaTexto(TextBox10)
                Return False
            End If
        End If

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            If TextBox12.Text.Trim > TextBox13.Text.Trim Then
                Dim msg As String = "El Hasta no puede ser menor al Desde. Favor Verifique..."
                Mensaje(msg, Nothing)
                SeleccionaTexto(TextBox13)
                Return False
            End If
        End If

        Return True

    End Function


    ''' <summary>
    ''' Each range is handled in three cases: both ends give &gt;= and &lt;=, only Desde gives
    ''' &gt;=, and only Hasta gives &lt;=. When both ends are empty, nothing is added for that
    ''' range. The same text goes into the three fragments, except for the date column:
    ''' CI.FECINGRESO for contado, C.FECHACOBRO for credit and PR.FECHA for purchases.
    ''' </summary>
    Public Sub ArmarCondicion()
        condicionesContado = ""
        condicionesCredito = ""
        condicionesCobrador = ""
        condicionesCompra = ""

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            condicionesContado += " AND M.NUMMONEDA >= '" & SqlTexto(TextBox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & SqlTexto(TextBox13.Text.Trim) & "' "
            condicionesCredito += " AND M.NUMMONEDA >= '" & SqlTexto(TextBox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & SqlTexto(TextBox13.Text.Trim) & "' "
            condicionesCompra += " AND M.NUMMONEDA >= '" & SqlTexto(TextBox12.Text.Trim) & "' AND M.NUMMONEDA <= '" & SqlTexto(TextBox13.Text.Trim) & "' "
        End If

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
            condicionesContado += " AND M.NUMMONEDA >= '" & SqlTexto(TextBox12.Text.Trim) & "' "
            condicionesCredito += " AND M.NUMMONEDA >= '" & SqlTexto(TextBox12.Text.Trim) & "' "
            condicionesCompra += " AND M.NUMMONEDA >= '" & SqlTexto(TextBox12.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
            condicionesContado += " AND M.NUMMONEDA <= '" & SqlTexto(TextBox13.Text.Trim) & "' "
            condicionesCredito += " AND M.NUMMONEDA <= '" & SqlTexto(TextBox13.Text.Trim) & "' "
            condicionesCompra += " AND M.NUMMONEDA <= '" & SqlTexto(TextBox13.Text.Trim) & "' "
        End If

        ' The start date is widened to 00:00:00 and the end date to 23:59:59, so the last day
        ' counts in full. For example, D1 to D2 becomes BETWEEN D1 00:00:00 AND D2 23:59:59. Date
        ' text is inserted as FechaCadena gives it, without SqlTexto.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionesContado += " AND CI.FECINGRESO BETWEEN CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
            condicionesCredito += " AND C.FECHACOBRO BETWEEN CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
            condicionesCompra += " AND PR.FECHA BETWEEN CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesContado += " AND CI.FECINGRESO >= CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) "
            condicionesCredito += " AND C.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) "
            condicionesCompra += " AND PR.FECHA >= CAST('" & Fecha1.FechaCadena & " 00:00:00' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesContado += " AND CI.FECINGRESO <= CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
            condicionesCredito += " AND C.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
            condicionesCompra += " AND PR.FECHA <= CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "
        End If

        ' The client/supplier column is chosen by tipoBusqueda, not by the radio buttons directly,
        ' so cmdMostrar must set it before this runs. Every fragment, including the purchases one,
        ' gets CL.NUMCLIENTE or P.NUMPROVEEDOR.
        If tipoBusqueda = 0 Then
            If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condicionesContado += " AND CL.NUMCLIENTE >= '" & SqlTexto(TextBox11.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
                condicionesCredito += " AND CL.NUMCLIENTE >= '" & SqlTexto(TextBox11.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
                condicionesCompra += " AND CL.NUMCLIENTE >= '" & SqlTexto(TextBox11.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
            End If

            If TextBox10.Text.Trim.Length = 0 And TextBox11.Text.Trim.Length <> 0 Then
                condicionesContado += " AND CL.NUMCLIENTE >= '" & SqlTexto(TextBox11.Text.Trim) & "' "
                condicionesCredito += " AND CL.NUMCLIENTE >= '" & SqlTexto(TextBox11.Text.Trim) & "' "
                condicionesCompra += " AND CL.NUMCLIENTE >= '" & SqlTexto(TextBox11.Text.Trim) & "' "
            End If
            If TextBox10.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length = 0 Then
                condicionesContado += " AND CL.NUMCLIENTE <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
                condicionesCredito += " AND CL.NUMCLIENTE <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
                condicionesCompra += " AND CL.NUMCLIENTE <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
            End If
        Else
            If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condicionesContado += " AND P.NUMPROVEEDOR >= '" & SqlTexto(TextBox11.Text.Trim) & "' AND P.NUMPROVEEDOR <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
                condicionesCredito += " AND P.NUMPROVEEDOR >= '" & SqlTexto(TextBox11.Text.Trim) & "' AND P.NUMPROVEEDOR <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
                condicionesCompra += " AND P.NUMPROVEEDOR >= '" & SqlTexto(TextBox11.Text.Trim) & "' AND P.NUMPROVEEDOR <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
            End If

            If TextBox10.Text.Trim.Length = 0 And TextBox11.Text.Trim.Length <> 0 Then
                condicionesContado += " AND P.NUMPROVEEDOR >= '" & SqlTexto(TextBox11.Text.Trim) & "' "
                condicionesCredito += " AND P.NUMPROVEEDOR >= '" & SqlTexto(TextBox11.Text.Trim) & "' "
                condicionesCompra += " AND P.NUMPROVEEDOR >= '" & SqlTexto(TextBox11.Text.Trim) & "' "
            End If
            If TextBox10.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length = 0 Then
                condicionesContado += " AND P.NUMPROVEEDOR <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
                condicionesCredito += " AND P.NUMPROVEEDOR <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
                condicionesCompra += " AND P.NUMPROVEEDOR <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
            End If
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' Maps the radio buttons to the report arguments. Compras gives tipo 0 and tipoBusqueda 1,
    ''' while Ventas and Todas both give tipo 1 and tipoBusqueda 0. When none is checked, tipo stays
    ''' 0 and tipoBusqueda keeps its earlier value. versaldos is never assigned, so it is passed as
    ''' 0.
    ''' </summary>
    Public Sub infRetenciones()
        Dim versaldos As Integer
        Dim tipo As Long

        'Compras
        If RadioButton1.Checked = True Then
            tipo = 0
            tipoBusqueda = 1
            'Ventas
        ElseIf RadioButton2.Checked = True Then
            tipo = 1
            tipoBusqueda = 0
            'Todas
        ElseIf RadioButton3.Checked = True Then
            tipo = 1
            tipoBusqueda = 0
        End If

        Ver = New VerInformes
        reporte = New Reportes.infRetenciones
        ' The report gets display texts (the date boxes, the Desde/Hasta name labels and the
        ' currency labels) together with the currency code in TextBox7.Tag, the rate text and the
        ' fragments ArmarCondicion built. Those fragments are stale unless ArmarCondicion ran
        ' first.
        reporte.SetDataSource(informe.InfRetenciones(Fecha1.Text, Fecha2.Text, Label24.Text, Label19.Text, Label21.Text, Label23.Text, TextBox7.Tag, Label15.Text, TxtMoneda1.Text, condicionesContado, condicionesCredito, condicionesCobrador, condicionesCompra, versaldos, tipo, tipoBusqueda))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' The viewer is shown modeless, so this form stays usable, and each Mostrar opens a new
        ' maximized viewer with a new report object.
        Ver.Show()

    End Sub


    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub


    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

End Class
End Namespace
