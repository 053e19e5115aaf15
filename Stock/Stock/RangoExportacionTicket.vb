' Windows form that selects a range of sales documents by branch, document number, date, document
' type and seller, then prints them to a ticket printer, prints them as three-copy self-printed
' invoices, or exports each one to PDF. Each action button runs Validaciones, stores the SQL
' fragment from ArmarCondicion in the condicion field, and then calls a confirm-and-run routine.
' That routine reads the matching rows through Loco.ObtenerFacturas and hands each row to
' Impfactura, ImpfacturaTorvelixAuto or ImpfacturaTorvelixAutoEnvio. The per-row methods report
' failure through the banImprimir and banExportar fields, which the row loops read to decide
' whether to count the document and log it as reprinted or re-exported. The text boxes' Tag
' properties carry the database keys found by the Validated handlers and are reused by the
' condition, the printer lookup and the logging calls. The window state and the gradient colours
' are loaded from, and saved back to, an XML file beside the running assembly.
Namespace Stock
Partial Public Class RangoExportacionTicket
    ''' <summary>
    ''' Set to 1 by ImpfacturaTorvelixAutoEnvio when a PDF export throws. ImprimirAutoEnvio reads it
    ''' after each export and puts it back to 0 before stopping, and Limpiar also clears it.
    ''' </summary>
    Dim banExportar As Int64 = 0
    ''' <summary>
    ''' Reset to 0 at the start of Impfactura and ImpfacturaTorvelixAuto, and set to 1 when the
    ''' cobrador is missing or a copy fails to print. The row loops count and log a document only
    ''' while it is still 0.
    ''' </summary>
    Dim banImprimir As Int64 = 0

    ''' <summary>
    ''' Used only to fetch the rows to process through ObtenerFacturas, with the condicion text and
    ''' the company code.
    ''' </summary>
    Dim Loco As New SentVentas.Ventas

    ''' <summary>
    ''' Colour names captured by ColorChanged and written back to the XML file in _Closing.
    ''' ColorChanged is the only shown code that assigns them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' SQL filter text from ArmarCondicion. Each button handler sets it just before running its
    ''' print or export routine, and that routine passes it on to ObtenerFacturas.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Number of documents handled in the last run. The row loops reset it to 0, and their summary
    ''' messages and Label7 report it.
    ''' </summary>
    Dim Cont As Int64 = 0
    ''' <summary>
    ''' Decimal places for the current row's currency: 0 when the MONEDA row has DECIMALES = 0,
    ''' otherwise CANDECIMALESIMPORTE. It is set just before each per-row print or export call that
    ''' reads it.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Separate instance from Loco, used only to insert reprint and re-export records and to call
    ''' the Deshabilitar methods for each processed sale.
    ''' </summary>
    Dim objVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Line count handed to informe.ImpfacturaTorvelixAutoPDF2 during export. EnviarFactura is the
    ''' only place that assigns it.
    ''' </summary>
    Dim cantidadLineas As Integer

    ''' <summary>
    ''' Platform invoke declaration: the runtime routes calls to the user32 function, so the empty
    ''' body below never runs.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Public Shared Function GetKeyState(ByVal nVirtKey As Integer) As Integer

    End Function

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. The names are kept so that _Closing can
    ''' save them under this form's Color1 and Color2 keys.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient that runs from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right, in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim mi_brocha As Drawing.Brush
        ' LinearGradientBrush throws for a zero-width or zero-height rectangle, as when the form
        ' is minimized. The empty Catch then leaves the background unpainted instead of failing
        ' the paint.
        Try
            mi_brocha = New Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(mi_brocha, ClientRectangle)
        Catch ex As Exception
        Finally
            ' The brush stays Nothing if its constructor threw, so it is disposed only when it was
            ' actually created.
            If Not mi_brocha Is Nothing Then
                mi_brocha.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a resize must repaint the whole form
    ''' rather than only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Refresh()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies this form's saved
    ''' settings from the add elements under configuration/Usuario, matched by key against the
    ''' form's Name. For a form named X, key X with value "1" maximizes it and any other value sets
    ''' it to normal. Key XColor1 sets TopLeftColor and key XColor2 sets BottomRightColor through
    ''' Color.FromName. If the file or either element is missing, Load or the For Each throws out of
    ''' _Load.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Asm As System.Reflection.Assembly
        Dim strRutaAsm As String
        Dim Dir_Raiz2 As String
        Dim MiArchivo As System.IO.FileInfo
        Dim MiXML As System.Xml.XmlDocument
        Dim UnNodo As System.Xml.XmlNode
        Asm = System.Reflection.Assembly.GetExecutingAssembly

        strRutaAsm = Asm.Location
        Dir_Raiz2 = strRutaAsm
        Dir_Raiz2 = System.IO.Path.GetDirectoryName(strRutaAsm)
        MiArchivo = New System.IO.FileInfo(Dir_Raiz2 & "\ElriVo.xml")

        ' Instanciando nuestro documento XML
        MiXML = New System.Xml.XmlDocument
        MiXML.Load(MiArchivo.FullName)

        ' Obtiene el estado y los colores del form
        For Each UnNodo In MiXML("configuration")("Usuario")
            ' Only add elements are considered. Comments and other child nodes under Usuario have
            ' other names and are skipped.
            If UnNodo.Name = "add" Then

                ' The three key tests are independent, so every matching entry is applied no
                ' matter where it appears in the file.
                If UnNodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If UnNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If UnNodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' Color.Name, which ColorChanged saves, gives names such as SteelBlue that
                    ' Color.FromName turns back into the same colour.
                    TopLeftColor.Color = Color.FromName(UnNodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If UnNodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(UnNodo.Attributes.GetNamedItem("value").Value.ToString)

                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the same ElriVo.xml and rewrites the value of this form's three add entries: the
    ''' window state as "1" or "0", then the two colour names. It then saves the whole document back
    ''' over the file. Only keys already present are updated; a missing key is not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Asm As System.Reflection.Assembly
        Dim strRutaAsm As String
        Dim Dir_Raiz2 As String
        Dim MiArchivo As System.IO.FileInfo
        Dim MiXML As System.Xml.XmlDocument
        Dim UnNodo As System.Xml.XmlNode

        Asm = System.Reflection.Assembly.GetExecutingAssembly
        strRutaAsm = Asm.Location
        Dir_Raiz2 = strRutaAsm
        Dir_Raiz2 = System.IO.Path.GetDirectoryName(strRutaAsm)
        MiArchivo = New System.IO.FileInfo(Dir_Raiz2 & "\ElriVo.xml")

        ' Instanciando nuestro documento XML
        MiXML = New System.Xml.XmlDocument
        MiXML.Load(MiArchivo.FullName)

        ' Guarda el estado y los colores del form
        For Each UnNodo In MiXML("configuration")("Usuario")
            If UnNodo.Name = "add" Then
                If UnNodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Any state other than Maximized is stored as "0", so a form closed while
                    ' minimized reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        UnNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        UnNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If UnNodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold Nothing unless ColorChanged ran during this session.
                    UnNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If UnNodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    UnNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Guardamos el XML
        MiXML.Save(MiArchivo.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape (character code 27) closes the form, which
    ''' also raises Closing, so _Closing saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim numero As Short
        numero = Asc(e.KeyChar)
        Select Case numero
            Case 27
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Empties every input and result label and resets both date controls. It re-enables the normal
    ''' print button and disables the giros button until TextBox4_Validated picks a type, clears the
    ''' export failure flag and puts the cursor in the branch box. Tags are left alone, so they keep
    ''' the keys from the last validation until each box is validated again.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label7.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label16.Text = ""
        Label14.Text = ""
        cmdImprimir.Enabled = True
        cmdimpgiros.Enabled = False
        banExportar = 0
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Sets captions, tooltips and label fonts at runtime. It also wires Salir to the form's
    ''' KeyPress, so the Escape shortcut exists only after _Load has called this method.
    ''' </summary>
    Private Sub Texto()

        Label1.Text = "Sucursal" & "*"
        Label3.Text = "Desde Factura*"
        Label4.Text = "Hasta Factura*"
        Label5.Text = "Desde Fecha*"
        Label6.Text = "Hasta Fecha*"
        Label8.Text = "Tipo Comprobante" & "*"
        cmdImprimir.Text = "&Imprimir"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdImprimir, "Imprime el Rango de Facturas")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
        Label14.Text = ""

    End Sub

    ''' <summary>
    ''' Limpiar runs first so the form opens empty. Principal.AsignarEventos is then applied to the
    ''' form, Configuraciones restores state and colours from the XML file, and Texto sets captions
    ''' last and clears Label14.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Limpiar()
        Call Principal.AsignarEventos(Me)
        Configuraciones()
        Call Texto()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click

        Call Limpiar()

    End Sub

    ''' <summary>
    ''' Enter (13) moves to the document type box. The asterisk (42) opens the branch lookup and
    ''' copies the chosen number and description from the shared lookup fields. Setting Handled
    ''' keeps the asterisk itself out of the box. A Campo_clave_tablas of "0" means nothing was
    ''' chosen and leaves the box unchanged, and a description of "0" is shown as blank.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)
        If keyascii = 13 Then
            TextBox4.Focus()
        End If

        If keyascii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
            e.Handled = 1
        End If

        ' A character with code 0 is also swallowed.
        If keyascii = 0 Then
            e.Handled = 1
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to the Hasta Factura box. The asterisk opens the invoice lookup only when a
    ''' document type is entered. The Campo_clave_tablas check below runs either way, so it reads
    ''' whatever the last lookup left there.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)
        If keyascii = 13 Then
            TextBox3.Focus()
        End If

        If keyascii = 42 Then
            If TextBox4.Text.Trim.Length > 0 Then
                ' The lookup shows NUMVENTA as its description column and the sale date formatted
                ' with SQL style 103 (dd/mm/yyyy) as its number column, so the chosen invoice
                ' number comes back in Campo_descripcion_tablas. Rows are limited to the type key
                ' in TextBox4.Tag.
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ")
            End If
            If Campo_clave_tablas <> "0" Then
                TextBox2.Text = Campo_descripcion_tablas
            End If
            e.Handled = 1
        End If

        If keyascii = 0 Then
            e.Handled = 1
        End If


    End Sub
    ''' <summary>
    ''' Same invoice lookup as TextBox2, for the upper end of the range. Enter moves on to the start
    ''' date.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)
        If keyascii = 13 Then
            Fecha1.Focus()
        End If

        If keyascii = 42 Then
            If TextBox4.Text.Trim.Length > 0 Then
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ")
            End If
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_descripcion_tablas
            End If
            e.Handled = 1
        End If

        If keyascii = 0 Then
            e.Handled = 1
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the Desde Factura box. The asterisk opens the document type lookup, fills the
    ''' type code and shows its description in Label9.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)
        If keyascii = 13 Then
            TextBox2.Focus()
        End If

        If keyascii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipos Comprobantes")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = 1
        End If

        If keyascii = 0 Then
            e.Handled = 1
        End If
    End Sub


    ''' <summary>
    ''' Enter moves from the start date to the end date. Lookups are not offered on the date
    ''' controls.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)
        If keyascii = 13 Then
            Fecha2.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = 1
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the end date to the first seller box.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)
        If keyascii = 13 Then
            TextBox11.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = 1
        End If

    End Sub

    ''' <summary>
    ''' The arrow keys follow the same order as Enter: TextBox1, TextBox4, TextBox2, TextBox3,
    ''' Fecha1, Fecha2, TextBox11, TextBox12. Up from the branch box jumps to the end date.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha2.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Arrow navigation for the Desde Factura box, between the type box and the Hasta Factura box.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case System.Windows.Forms.Keys.Down
                Fecha1.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Arrow navigation for the start date, between the Hasta Factura box and the end date.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Down
                Fecha2.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Down from the end date enters the seller range.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox11.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Handles TextBox4.KeyDown and places the type box between the branch box and the Desde
    ''' Factura box in the arrow order.
    ''' </summary>
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Turns the typed branch number into its CODSUCURSAL key and keeps it in TextBox1.Tag for
    ''' ArmarCondicion and the printer lookup. A result of 0 means no branch has that number for
    ''' EmpCodigo, so the box and its description are cleared and focus returns. An empty box only
    ''' shows a reminder and refocuses, leaving any earlier Tag in place.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
            Else
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
        Else

            Mensaje("Ingrese un Código de Sucursal...")
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks that the typed invoice number exists for the selected type. The Tag is refreshed only
    ''' while TextBox4 has text; otherwise the 0 test reads the Tag left by an earlier check.
    ''' ArmarCondicion uses the Text, so the Tag serves this check alone.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then

            If TextBox4.Text.Trim.Length > 0 Then
                ' The company argument is extended with an AND CODCOMPROBANTE clause for the type
                ' key in TextBox4.Tag.
                TextBox2.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            End If

            If TextBox2.Tag = 0 Then
                Mensaje("Número de Factura no existe..")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same existence check as TextBox2_Validated, for the upper end of the invoice range.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        If TextBox3.Text.Trim.Length > 0 Then

            If TextBox4.Text.Trim.Length > 0 Then
                TextBox3.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox3.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            End If


            If TextBox3.Tag = 0 Then
                Mensaje("Número de Factura no existe..")
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the print button before validating the code. The exact texts RC, RCS and GIRC enable
    ''' cmdimpgiros and disable cmdImprimir; any other non-empty text does the reverse. The same
    ''' three texts later choose the giros branch in Imprimir, ImprimirAuto and ImprimirAutoEnvio.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            If TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Or TextBox4.Text = "GIRC" Then
                cmdImprimir.Enabled = False
                cmdimpgiros.Enabled = True
            Else
                cmdImprimir.Enabled = True
                cmdimpgiros.Enabled = False
            End If
            ' The printer loops in ImprimirComprobante and GIROSTIGO run only while nomImpresora
            ' is empty. Clearing it here forces a fresh DETPC lookup for the new document type on
            ' the next print.
            nomImpresora = ""
            ' The CODCOMPROBANTE key kept in Tag feeds ArmarCondicion, the invoice lookups, the
            ' printer lookup, the authorization text query and the reprint and re-export logging
            ' calls.
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE ", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox4.Text = ""
                Label9.Text = ""
                TextBox4.Focus()
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                If Label9.Text = "0" Then
                    Label9.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows whatever Fecha1 exposes in its Mensaje property once the control has been validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        Mensaje(Fecha1.Mensaje)

    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated

        Mensaje(Fecha2.Mensaje)

    End Sub

    ''' <summary>
    ''' Validation must pass before condicion is rebuilt, so a rejected form keeps the condition of
    ''' the previous run untouched.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        If Validaciones() Then
            condicion = ArmarCondicion()
            ImprimirComprobante()
        End If
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message and focuses
    ''' the control concerned. Required: a branch, a document type and a starting seller. Also
    ''' required: a starting invoice number or a start date. When both ends of the invoice or date
    ''' range are given, the start must not come after the end.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Sucursal...")
            TextBox1.Focus()
            Return False
        End If

        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            ' The numbers are compared as strings, character by character. For example, "100"
            ' against "99" compares "1" with "9" first and counts as smaller. This matches the
            ' quoted BETWEEN that ArmarCondicion builds on NUMVENTA.
            If TextBox2.Text > TextBox3.Text Then
                Mensaje("Desde Número debe ser menor que Hasta...")
                TextBox2.Focus()
                Return False
            End If
        End If

        ' An empty FechaCadena means the date was left blank. Only when both dates are set is
        ' their order compared, as DateTime values.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La Fecha debe ser mayor...")
                Fecha2.Focus()
                Return False
            End If
        End If

        If TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante...")
            TextBox4.Focus()
            Return False
        End If

        If TextBox11.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un vendedor...")
            TextBox11.Focus()
            Return False
        End If

        If TextBox1.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un tipo de comprobante... o un vendedor ")
            TextBox1.Focus()
            Return False
        End If

        ' For example, a form with no Desde Factura and only Hasta Fecha filled is rejected,
        ' because only TextBox2 and Fecha1 count as a starting point.
        If TextBox2.Text.Trim.Length = 0 And Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese un número de comprobante... o una fecha ")
            TextBox2.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the WHERE fragment used by every print and export run. Each piece starts with AND,
    ''' and the result is empty when nothing applies. The aliases V and VEN must match the query
    ''' that ObtenerFacturas runs. For example, branch key 3, invoices 100 to 120 and type key 7
    ''' give " AND V.CODSUCURSAL = 3  AND V.NUMVENTA BETWEEN '100' AND '120' AND V.CODCOMPROBANTE =
    ''' 7 ".
    ''' </summary>
    Public Function ArmarCondicion() As String
        Dim strCondicion As String = ""

        If TextBox1.Text.Trim.Length > 0 Then
            ' The branch and type filters use the keys kept in Tag by the Validated handlers, not
            ' the typed numbers.
            strCondicion = strCondicion & " AND V.CODSUCURSAL = " & TextBox1.Tag & " "
        End If

        ' The three invoice cases give a closed range, an upper bound only or a lower bound only.
        ' Single quotes in the text are doubled so they stay inside the SQL string literal.
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            strCondicion = strCondicion & " AND V.NUMVENTA BETWEEN '" & Replace(TextBox2.Text, "'", "''") & "' AND '" & Replace(TextBox3.Text, "'", "''") & "'"
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length > 0 Then
            strCondicion = strCondicion & " AND V.NUMVENTA <= '" & Replace(TextBox3.Text, "'", "''") & "'"
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length = 0 Then
            strCondicion = strCondicion & " AND V.NUMVENTA >= '" & Replace(TextBox2.Text, "'", "''") & "'"
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' FechaCadena is placed as text inside CAST(... AS DATETIME), so its format must be
            ' one the database session can parse. The three date cases mirror the invoice ones.
            strCondicion = strCondicion & " AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME)" & " AND CAST(V.FECHAVENTA  AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            strCondicion = strCondicion & " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            strCondicion = strCondicion & " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If TextBox4.Text.Trim.Length > 0 Then
            strCondicion = strCondicion & " AND V.CODCOMPROBANTE = " & TextBox4.Tag & " "
        End If

        ' Sellers are filtered by the typed NUMVENDEDOR text, not by the key in Tag. The test uses
        ' Length without Trim, so a box holding only spaces still adds a condition.
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            strCondicion = strCondicion & " AND VEN.NUMVENDEDOR >= '" & Replace(TextBox11.Text, "'", "''") & "' AND VEN.NUMVENDEDOR <= '" & Replace(TextBox12.Text, "'", "''") & "' "
        End If

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            strCondicion = strCondicion & " AND VEN.NUMVENDEDOR >= '" & Replace(TextBox11.Text, "'", "''") & "'"
        End If

        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            strCondicion = strCondicion & " AND VEN.NUMVENDEDOR <= '" & Replace(TextBox12.Text, "'", "''") & "' "
        End If


        Return strCondicion
    End Function

    ''' <summary>
    ''' Asks for confirmation and then makes sure nomImpresora names an installed printer before
    ''' calling Imprimir. If a valid name is already set from an earlier run, no prompt appears and
    ''' printing starts at once.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim objfrmMensaje As New frmMensaje
        objfrmMensaje.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        objfrmMensaje.ShowDialog()
        If objfrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' Each OK looks the printer up again and validates it. An invalid name is cleared, so
            ' the loop asks again until a valid printer is found or Cancel is pressed.
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Factura") = MsgBoxResult.Ok Then
                    ' The printer name is read from DETPC using the branch and type keys together
                    ' with this machine's IpMaquina.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)

                    Dim pd As New System.Drawing.Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    ' PrinterSettings.IsValid is false when no installed printer has that name,
                    ' including an empty one from a failed lookup.
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""

                    End If
                    pd.Dispose()
                Else
                    ' Cancel leaves the name empty, so the check below reports "Factura no
                    ' impresa".
                    Exit While
                End If
            End While

            If nomImpresora = "" Then
                Mensaje("Factura no impresa")
            Else
                Mensaje("Imprimiendo Facturas")
                Imprimir()
            End If
        Else
            Mensaje("Factura no impresa")
        End If
        objfrmMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Prints every row returned for condicion. For RC, RCS and GIRC a row needs a usable DIRENVIO.
    ''' For other types a row must not have ESTADOIMPRESION = 1 and must have a TIMBRADO. Skipped
    ''' rows are counted in sumador and their numbers joined with " - ", for example "0012 - 0015".
    ''' Label16 is used as scratch space for these lookups.
    ''' </summary>
    Private Sub Imprimir()
        Cont = 0
        Dim sumador As Decimal = 0
        Dim NumerosNoImpresos As String = ""
        Dim dr As SqlClient.SqlDataReader
        dr = Loco.ObtenerFacturas(condicion, EmpCodigo)

        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                While dr.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo)
                    ' A DIRENVIO that is empty or holds only one of the two bare prefixes counts
                    ' as missing. For example, "NºOPERACION.: 4471" passes, but "NºOPERACION.:"
                    ' alone is skipped.
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & dr("NUMVENTA"))
                        sumador += 1
                        If NumerosNoImpresos = "" Then
                            NumerosNoImpresos = dr("NUMVENTA")
                        Else
                            NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                        End If
                    Else
                        ' Currencies without decimals print with 0 places; every other currency
                        ' uses the global CANDECIMALESIMPORTE.
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(dr("CODMONEDA")), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        Impfactura(nomImpresora, CLng(dr("CODVENTA")), dr("NUMVENTA"))
                        ' Impfactura sets banImprimir to 1 when the cobrador is missing, so such a
                        ' sale is neither counted nor logged.
                        If banImprimir = 0 Then
                            Cont = Cont + 1
                            ' ESTADOIMPRESION 0 means no reprint record exists yet, so one is
                            ' inserted before Deshabilitar_Reimpresion runs for the printed sale.
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 0 Then
                                objVentas.Insertar_reimpresion_venta(CLng(dr("CODVENTA")), UsuCodigo, EmpCodigo, SucCodigo, CInt(TextBox4.Tag), CStr(dr("NUMVENTA")))
                            End If
                            objVentas.Deshabilitar_Reimpresion(CLng(dr("CODVENTA")), SucCodigo, CLng(TextBox4.Tag), EmpCodigo, UsuCodigo)
                        End If
                    End If
                End While

            Catch ex As Exception
                ' The Finally block still runs before this exception leaves the method, so the
                ' reader is closed and the summary shown even on failure. Only the message text of
                ' the original error is carried on.
                Throw New Exception(Err.Description)
            Finally
                ' The reader is closed before the summary messages in this branch and after them
                ' in the other one.
                dr.Close()
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If sumador > 0 Then
                    Mensaje("No fueron impresas " & sumador & " Facturas porque no poseen un Nº de Operación")
                End If

                ' Label14 is always rewritten, ending with an empty list when nothing was skipped.
                Label14.Text = "No fueron impresas las facturas con número: " & NumerosNoImpresos & " "
            End Try
        Else
            Try
                While dr.Read
                    'Validamos primero si ya ha sido reimpreso
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & dr("NUMVENTA"))
                        sumador += 1
                        If NumerosNoImpresos = "" Then
                            NumerosNoImpresos = dr("NUMVENTA")
                        Else
                            NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                        End If

                    Else
                        ' ISNULL turns a NULL TIMBRADO into an empty string, so such sales fall
                        ' into the skipped count below.
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", CStr(dr("CODVENTA")), EmpCodigo)
                        If Not Label16.Text = "" Then

                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(dr("CODMONEDA")), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If

                            ' Same per-row flow as the giros branch, but reached only for sales
                            ' that passed the ESTADOIMPRESION and TIMBRADO checks.
                            Impfactura(nomImpresora, dr("CODVENTA"), dr("NUMVENTA"))

                            If banImprimir = 0 Then
                                Cont = Cont + 1

                                If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 0 Then
                                    objVentas.Insertar_reimpresion_venta(CLng(dr("CODVENTA")), UsuCodigo, EmpCodigo, SucCodigo, CInt(TextBox4.Tag), CStr(dr("NUMVENTA")))
                                End If
                                objVentas.Deshabilitar_Reimpresion(CLng(dr("CODVENTA")), SucCodigo, CLng(TextBox4.Tag), EmpCodigo, UsuCodigo)
                            End If

                        Else

                            sumador += 1
                            If NumerosNoImpresos = "" Then
                                NumerosNoImpresos = dr("NUMVENTA")
                            Else
                                NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                            End If

                        End If

                    End If


                End While

            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If sumador > 0 Then
                    Mensaje("No fueron impresas:  " & sumador & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If

                Label14.Text = "No fueron impresas:  " & NumerosNoImpresos & " "
                dr.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Prints one sale on the ticket printer. It requires a cobrador linked to the sale through its
    ''' cash collection; otherwise it sets banImprimir to 1 and returns without printing. The last
    ''' line shows progress in Label7.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String)
        banImprimir = 0
        'Obtener el cobrador
        Dim strCobrador As String = ""

        ' The cobrador is found through the chain COBRADOR, CAJA, CAJAINGRESOS,
        ' CAJAFACTURASCOBRADAS, VENTAS for this sale. A sale with no recorded cash collection
        ' therefore yields no cobrador.
        strCobrador = funcion.Descripcion_Tabla("CO.DESCOBRADOR", "COBRADOR CO, CAJA CA, CAJAINGRESOS CI, CAJAFACTURASCOBRADAS CB, VENTAS V", "V.CODVENTA = " & codventa & " AND CA.CODCOBRADOR = CO.CODCOBRADOR AND CI.NUMCAJA = CA.NUMCAJA AND CI.CODINGRESO = CB.CODINGRESO AND CB.CODVENTA = V.CODVENTA AND V.CODEMPRESA = " & EmpCodigo & " -----", "JUAN PEREZ GOMEZ", EmpCodigo)
        Dim importe_a As Decimal = 0



        importe_a = CDec(funcion.Descripcion_Tabla("'') AS NADA, SUM((CFC.IMPORTE*CFC.COTIZACION1)/CI.COTIZACION1", "CAJAINGRESOS CI, CAJAFORMACOBRO CFC, VENTAS V, CAJAFACTURASCOBRADAS CF ", "V.CODVENTA = " & codventa & " AND V.CODEMPRESA = " & EmpCodigo & " AND CFC.CODINGRESO = CI.CODINGRESO AND CI.CODINGRESO = CF.CODINGRESO AND CF.CODVENTA = V.CODVENTA ------------", "JUAN PEREZ GOMEZ", EmpCodigo))

        ' Only the emptiness of strCobrador is checked; the print calls below receive the global
        ' DesCobrador.
        If strCobrador.Trim = String.Empty Then
            MsgBox("Cobrador no esta definido o fue eliminado...Verifique!!!", MsgBoxStyle.Critical, "Cobrador")
            banImprimir = 1
            Exit Sub
        End If


        ' GIRC and RC/RCS use the giros slips with the global CANDECIMALESIMPORTE. Other types use
        ' ImprimirBoletaVenta with the per-currency candecimales set by the caller.
        If TextBox4.Text = "GIRC" Then
            informe.ImprimirBoletaGiros(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez)
        ElseIf TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            informe.ImprimirBoletaGirosRecibo(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez)
        Else
            informe.ImprimirBoletaVenta(nomImpresora, codventa, SucCodigo, DesCobrador, candecimales, EmpCodigo, "0", PuertoTicket, "", "", " ", "", "")
        End If
        Label7.Text = "Cargando Factura Nº " & numventa & " "
        ' Refresh forces the label to repaint at once, since the row loop keeps the form busy
        ' until every sale is processed.
        Label7.Refresh()
    End Sub

    ''' <summary>
    ''' Print path of cmdImprimirFactura. After confirmation the user picks a printer in
    ''' PrintDialog1. The chosen name is checked with IsValid, and when it is invalid the same DETPC
    ''' fallback loop as ImprimirComprobante runs. The run goes to ImprimirAuto only when a valid
    ''' name remains.
    ''' </summary>
    Private Sub ImprimirFactura()
        Dim objfrmMensaje As New frmMensaje
        objfrmMensaje.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        objfrmMensaje.ShowDialog()

        If objfrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

            Mensaje("Seleccione una impresora")

            Dim pd As New System.Drawing.Printing.PrintDocument
            PrintDialog1.ShowDialog()
            ' The name is taken even if the dialog was cancelled, so IsValid below decides whether
            ' the fallback loop runs.
            nomImpresora = PrintDialog1.PrinterSettings.PrinterName
            PrintDialog1.Dispose()

            pd.PrinterSettings.PrinterName = nomImpresora
            If Not pd.PrinterSettings.IsValid Then
                Mensaje("La impresora especificada no es válida")
                nomImpresora = ""
            End If
            pd.Dispose()

            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()

                Else
                    Exit While
                End If
            End While

            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                ImprimirAuto()
                Cont = Cont + 1

            End If
        End If
        objfrmMensaje.Dispose()

    End Sub

    ''' <summary>
    ''' Same row selection, counting and logging as Imprimir, but each accepted sale goes through
    ''' ImpfacturaTorvelixAuto. The reader is closed after the summary messages in both branches.
    ''' </summary>
    Private Sub ImprimirAuto()
        Cont = 0
        Dim sumador As Decimal = 0
        Dim NumerosNoImpresos As String = ""
        Dim dr As SqlClient.SqlDataReader
        dr = Loco.ObtenerFacturas(condicion, EmpCodigo)

        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                While dr.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo)
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & dr("NUMVENTA"))
                        sumador += 1
                        If NumerosNoImpresos = "" Then
                            NumerosNoImpresos = dr("NUMVENTA")
                        Else
                            NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                        End If
                    Else
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(dr("CODMONEDA")), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' A failure on any of the three copies leaves banImprimir at 1, so the
                        ' sale is neither counted nor logged.
                        ImpfacturaTorvelixAuto(nomImpresora, CLng(dr("CODVENTA")), dr("NUMVENTA"))
                        If banImprimir = 0 Then
                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 0 Then
                                objVentas.Insertar_reimpresion_venta(CLng(dr("CODVENTA")), UsuCodigo, EmpCodigo, SucCodigo, CInt(TextBox4.Tag), CStr(dr("NUMVENTA")))
                            End If
                            objVentas.Deshabilitar_Reimpresion(CLng(dr("CODVENTA")), SucCodigo, CLng(TextBox4.Tag), EmpCodigo, UsuCodigo)
                        End If
                    End If
                End While

            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If sumador > 0 Then
                    Mensaje("No fueron impresas " & sumador & " Facturas porque no poseen un Nº de Operación")
                End If

                Label14.Text = "No fueron impresas las facturas con número: " & NumerosNoImpresos & " "
                dr.Close()
            End Try
        Else
            Try
                While dr.Read
                    'Validamos primero si ya ha sido reimpreso
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & dr("NUMVENTA"))
                        sumador += 1
                        If NumerosNoImpresos = "" Then
                            NumerosNoImpresos = dr("NUMVENTA")
                        Else
                            NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                        End If

                    Else
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", CStr(dr("CODVENTA")), EmpCodigo)
                        If Not Label16.Text = "" Then

                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(dr("CODMONEDA")), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If

                            ' Same three-copy print as the giros branch, for sales that passed the
                            ' ESTADOIMPRESION and TIMBRADO checks.
                            ImpfacturaTorvelixAuto(nomImpresora, dr("CODVENTA"), dr("NUMVENTA"))

                            If banImprimir = 0 Then
                                Cont = Cont + 1

                                If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 0 Then
                                    objVentas.Insertar_reimpresion_venta(CLng(dr("CODVENTA")), UsuCodigo, EmpCodigo, SucCodigo, CInt(TextBox4.Tag), CStr(dr("NUMVENTA")))
                                End If
                                objVentas.Deshabilitar_Reimpresion(CLng(dr("CODVENTA")), SucCodigo, CLng(TextBox4.Tag), EmpCodigo, UsuCodigo)
                            End If

                        Else

                            sumador += 1
                            If NumerosNoImpresos = "" Then
                                NumerosNoImpresos = dr("NUMVENTA")
                            Else
                                NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                            End If

                        End If

                    End If


                End While

            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If sumador > 0 Then
                    Mensaje("No fueron impresas:  " & sumador & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If

                Label14.Text = "No fueron impresas:  " & NumerosNoImpresos & " "
                dr.Close()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Prints one sale as three separate report jobs labelled original, duplicate and triplicate,
    ''' all on nomImpresora. banImprimir is reset only once, before the loop. A copy that fails
    ''' shows the error and sets it to 1, the remaining copies are still attempted, and the flag
    ''' stays 1 for the caller.
    ''' </summary>
    Public Sub ImpfacturaTorvelixAuto(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String)


        Mensaje("Imprimiendo Factura...")
        banImprimir = 0
        Dim num As Integer
        Dim StrTipoFactura As String
        Dim StrTicket As String

        For num = 1 To 3
            Select Case num
                Case 1
                    StrTipoFactura = "O R I G I N A L"

                Case 2
                    StrTipoFactura = "D U P L I C A D O"

                Case 3
                    StrTipoFactura = "T R I P L I C A D O"
            End Select


            ' The authorization number comes from RANGOVENDEDOR for the selected type key and the
            ' seller key in TextBox11.Tag. The shown code sets that Tag through the asterisk
            ' lookup. The query is repeated for each copy.
            StrTicket = "Autorizado como Autoimpresor y Timbrado Habilitación Nro: " & funcion.ExecuteScalar("SELECT NROHABILITACIONAUT FROM RANGOVENDEDOR WHERE CODCOMPROBANTE = " & TextBox4.Tag & " AND CODVENDEDOR = " & TextBox11.Tag & " ")

            reporte = New Reportes.impFacturaAuto
            ' A new report object is built and disposed for each copy, so each label gets its own
            ' data source.
            reporte.SetDataSource(informe.ImpfacturaTorvelixAuto(codventa, candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, StrTipoFactura, StrTicket))
            reporte.PrintOptions.PrinterName = nomImpresora

            Try
                ' Prints one copy, uncollated. A page range of 0 to 0 sends all pages.
                reporte.PrintToPrinter(1, False, 0, 0)
            Catch ex As Exception
                MsgBox(ex.ToString)
                banImprimir = 1
            End Try
            reporte.Dispose()

        Next num

    End Sub


    ''' <summary>
    ''' Export path: validation and condicion are handled as for printing, then EnviarFactura runs
    ''' the PDF export.
    ''' </summary>
    Private Sub cmdExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportar.Click

        If Validaciones() Then
            condicion = ArmarCondicion()
            EnviarFactura()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, fills TextBox5 from BuscarDireccion and sets the line count. It then
    ''' exports every matching sale through ImprimirAutoEnvio. No printer is chosen here;
    ''' nomImpresora is passed along unchanged.
    ''' </summary>
    Private Sub EnviarFactura()
        Dim objfrmMensaje As New frmMensaje
        objfrmMensaje.lblMensaje.Text = "¿Esta seguro que desea exportar el rango de Facturas?"
        objfrmMensaje.ShowDialog()

        If objfrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            BuscarDireccion()
            Mensaje("Exportando Facturas")
            objfrmMensaje.Dispose()

            Dim pd As New System.Drawing.Printing.PrintDocument
            pd.Dispose()

            cantidadLineas = 5 'Cantidad de lineas, para formateo de Factura A4

            ImprimirAutoEnvio()
            Cont = Cont + 1

        End If

    End Sub
    ''' <summary>
    ''' Loads the DIRECCION column of VENTASCONFIG for the company, trimmed on the right. It shows
    ''' it in TextBox5, which ImpfacturaTorvelixAutoEnvio passes to funcion.ExportToAutoPDF.
    ''' </summary>
    Private Sub BuscarDireccion()
        Dim rsResultado As String
        rsResultado = funcion.ExecuteScalar(" SELECT " & vbCrLf & _
                                            " RTRIM(DIRECCION) AS DIRECCION " & vbCrLf & _
                                            " FROM VENTASCONFIG " & vbCrLf & _
                                            " WHERE CODEMPRESA = " & EmpCodigo & " ")

        TextBox5.Text = rsResultado


    End Sub
    ''' <summary>
    ''' Export counterpart of ImprimirAuto. It uses ESTADOPDF instead of ESTADOIMPRESION and logs
    ''' re-exports instead of reprints. It stops the whole run at the first export failure: the
    ''' remaining rows are not read, and the Finally block still closes the reader and reports the
    ''' count.
    ''' </summary>
    Private Sub ImprimirAutoEnvio()
        Cont = 0
        Dim sumador As Decimal = 0
        Dim NumerosNoImpresos As String = ""
        Dim dr As SqlClient.SqlDataReader
        dr = Loco.ObtenerFacturas(condicion, EmpCodigo)


        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                While dr.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo)
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su exportación " & dr("NUMVENTA"))
                        sumador += 1
                        If NumerosNoImpresos = "" Then
                            NumerosNoImpresos = dr("NUMVENTA")
                        Else
                            NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                        End If
                    Else
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(dr("CODMONEDA")), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' The rows from ObtenerFacturas must also carry CLIENTE and NUMCLIENTE,
                        ' which name the PDF file.
                        ImpfacturaTorvelixAutoEnvio(nomImpresora, CLng(dr("CODVENTA")), dr("NUMVENTA"), dr("CLIENTE"), dr("NUMCLIENTE"))
                        ' The sale is counted before banExportar is read, so a failed export is
                        ' still included in Cont.
                        Cont = Cont + 1
                        'llamada para insertar reexportacion e inhabilitar
                        If banExportar = 0 Then
                            ' ISNULL makes a NULL ESTADOPDF count as 0, meaning no re-export
                            ' record exists yet.
                            If funcion.Validar_Tabla("ISNULL(ESTADOPDF,0)", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 0 Then
                                objVentas.Insertar_reexportacion_venta(CLng(dr("CODVENTA")), UsuCodigo, EmpCodigo, SucCodigo, CInt(TextBox4.Tag), CStr(dr("NUMVENTA")))
                            End If
                            objVentas.Deshabilitar_Reexportacion(CLng(dr("CODVENTA")), SucCodigo, CLng(TextBox4.Tag), EmpCodigo, UsuCodigo)
                        Else
                            ' banExportar is reset here because ImpfacturaTorvelixAutoEnvio never
                            ' clears it, and Exit Sub inside Try still runs the Finally block.
                            MsgBox("Ha ocurrido un error en el momento de EXPORTAR a archivo PDF.")
                            banExportar = 0
                            Exit Sub
                        End If

                    End If
                End While

            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la exportación")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Exportar : " & Cont & " "
                End If
                If sumador > 0 Then
                    Mensaje("No fueron exportadas " & sumador & " Facturas porque no poseen un Nº de Operación")
                End If

                Label14.Text = "No fueron exportadas las facturas con número: " & NumerosNoImpresos & " "
                dr.Close()
            End Try
        Else
            Try
                While dr.Read
                    ' A sale already marked 1 in ESTADOPDF is skipped and listed, like the
                    ' ESTADOIMPRESION check when printing.
                    If funcion.Validar_Tabla("ISNULL(ESTADOPDF,0)", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reexportación " & dr("NUMVENTA"))
                        sumador += 1
                        If NumerosNoImpresos = "" Then
                            NumerosNoImpresos = dr("NUMVENTA")
                        Else
                            NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                        End If
                    Else

                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", CStr(dr("CODVENTA")), EmpCodigo)
                        If Not Label16.Text = "" Then
                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(dr("CODMONEDA")), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If

                            ImpfacturaTorvelixAutoEnvio(nomImpresora, dr("CODVENTA"), dr("NUMVENTA"), dr("CLIENTE"), dr("NUMCLIENTE"))

                            Cont = Cont + 1
                            'llamada para insertar reexportacion e inhabilitar
                            If banExportar = 0 Then
                                If funcion.Validar_Tabla("ISNULL(ESTADOPDF,0)", "VENTAS", "CODVENTA", dr("CODVENTA"), EmpCodigo) = 0 Then
                                    objVentas.Insertar_reexportacion_venta(CLng(dr("CODVENTA")), UsuCodigo, EmpCodigo, SucCodigo, CInt(TextBox4.Tag), CStr(dr("NUMVENTA")))
                                End If
                                objVentas.Deshabilitar_Reexportacion(CLng(dr("CODVENTA")), SucCodigo, CLng(TextBox4.Tag), EmpCodigo, UsuCodigo)
                            Else
                                MsgBox("Ha ocurrido un error en el momento de EXPORTAR a archivo PDF.")
                                banExportar = 0
                                Exit Sub
                            End If

                        Else

                            sumador += 1
                            If NumerosNoImpresos = "" Then
                                NumerosNoImpresos = dr("NUMVENTA")
                            Else
                                NumerosNoImpresos = NumerosNoImpresos & " - " & dr("NUMVENTA")
                            End If

                        End If

                    End If
                End While

            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la exportación")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Exportar : " & Cont & " "
                End If
                If sumador > 0 Then
                    Mensaje("No fueron exportadas:  " & sumador & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If

                Label14.Text = "No fueron exportadas:  " & NumerosNoImpresos & " "
                dr.Close()
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Exports one sale as a single original copy to PDF. FAE uses impFacturaAutoPDF3 and passes
    ''' True as the builder's last argument; every other type uses impFacturaAutoPDF2 with False.
    ''' Any exception shows its text and sets banExportar to 1 for ImprimirAutoEnvio.
    ''' </summary>
    Public Sub ImpfacturaTorvelixAutoEnvio(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String, ByVal NOMBRECLIENTE As String, ByVal numCliente As String)


        Dim num As Integer
        Dim StrTipoFactura As String
        Dim StrTicket As String

        Mensaje("Exportando Factura...")

        StrTipoFactura = "O R I G I N A L"
        ' Same authorization text as the printed copies, built from the type key and the seller
        ' key in TextBox11.Tag.
        StrTicket = "Autorizado como Autoimpresor y Timbrado Habilitación Nro: " & funcion.ExecuteScalar("SELECT NROHABILITACIONAUT FROM RANGOVENDEDOR WHERE CODCOMPROBANTE = " & TextBox4.Tag & " AND CODVENDEDOR = " & TextBox11.Tag & " ")

        Try

            Ver = New VerInformes

            If TextBox4.Text.Trim = "FAE" Then
                reporte = New Reportes.impFacturaAutoPDF3
            Else
                reporte = New Reportes.impFacturaAutoPDF2
            End If

            reporte.DataSourceConnections.Clear() 'Esto soluciona el error de los parámetros que pide el Objeto para imprimir...

            reporte.SetDataSource(informe.ImpfacturaTorvelixAutoPDF2(codventa, candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, StrTipoFactura, StrTicket, cantidadLineas, (TextBox4.Text.Trim = "FAE")))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            '' Exportamos el .PDF y obtenemos el nombre del archivo generado 'strNombreArchivo'...

            Dim strNombreArchivo As String

            ' The file name joins the client number and the invoice number, for example "250" and
            ' "001-001-0000045" give "250_001-001-0000045.pdf".
            Dim NombreArchivo As String = numCliente & "_" & numventa & ".pdf"

            ' TextBox5 holds the address from BuscarDireccion; TextBox6 and TextBox7 are passed as
            ' typed.
            strNombreArchivo = funcion.ExportToAutoPDF(CType(reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument), NombreArchivo, TextBox5.Text, TextBox6.Text, TextBox7.Text)

            reporte.Dispose()


        Catch ex As Exception
            MsgBox(ex.ToString)

            ' Stays 1 until ImprimirAutoEnvio reads it after this call returns.
            banExportar = 1

        End Try


    End Sub
    ''' <summary>
    ''' Both helpers receive the box and Label13, and the second also receives cmdExportar. Their
    ''' returned text is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdExportar, TextBox11, Label13, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same two checks as TextBox11_Validated, applied to the upper seller box and Label12.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdExportar, TextBox12, Label12, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Handled stops the arrow keys from also moving the caret after focus has changed.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last seller box moves to cmdImprimir.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                cmdImprimir.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is dropped by zeroing keyascii. The asterisk and
    ''' Enter therefore work only if StringCadena contains them. A lookup selection also stores the
    ''' seller key in TextBox11.Tag, which the authorization text query reads.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)


        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox12.Focus()
            End If

        End If

        If keyascii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            ' The lookup key is compared as a number here, so "0" and "0.0" both count as no
            ' selection.
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If

        If keyascii = 0 Then
            e.Handled = 1
        End If

    End Sub

    ''' <summary>
    ''' Same character filter and seller lookup as TextBox11, storing the upper seller in
    ''' TextBox12.Tag and Label12.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim keyascii As Short
        keyascii = Asc(e.KeyChar)


        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                ' Both branches move focus to cmdExportar, so the result does not depend on
                ' cmdImprimir.Enabled.
                If cmdImprimir.Enabled Then
                    cmdExportar.Focus()
                Else
                    cmdExportar.Focus()
                End If

            End If

        End If

        If keyascii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If

        If keyascii = 0 Then
            e.Handled = 1
        End If



    End Sub

    ''' <summary>
    ''' Giros print button, enabled by TextBox4_Validated only for RC, RCS and GIRC.
    ''' </summary>
    Private Sub cmdimpgiros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdimpgiros.Click
        If Validaciones() Then
            condicion = ArmarCondicion()
            GIROSTIGO()
        End If
    End Sub

    ''' <summary>
    ''' Same confirmation and DETPC printer loop as ImprimirComprobante, then Imprimir. Imprimir
    ''' takes its giros branch from TextBox4.Text, which is why this button prints giros slips.
    ''' </summary>
    Private Sub GIROSTIGO()
        Dim objfrmMensaje As New frmMensaje
        objfrmMensaje.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        objfrmMensaje.ShowDialog()
        If objfrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Factura") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)

                    Dim pd As New System.Drawing.Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""

                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If
            End While

            If nomImpresora = "" Then
                Mensaje("Factura no impresa")
            Else
                Mensaje("Imprimiendo Facturas")
                Imprimir()
            End If
        Else
            Mensaje("Factura no impresa")
        End If
        objfrmMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Collects two sets of name, ID number, address and phone through ClienteGirosR and then
    ''' ClienteGiros. It then prints the giros slip for one sale with both sets. The form is
    ''' disabled while each dialog is open.
    ''' </summary>
    Private Sub ImprimirComprobantegiros(ByVal codventa As Long)
        Dim frm As New ClienteGirosR
        Me.Enabled = False
        Dim nombre As String
        frm.TextBox2.Text = nombre
        Dim Cedula As String
        frm.TextBox4.Text = Cedula
        Dim direccion As String
        frm.TextBox6.Text = direccion
        Dim telefono As String
        frm.TextBox5.Text = telefono
        ' If the first dialog is not confirmed, its four values stay as they were and the method
        ' continues to the second dialog.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            nombre = frm.TextBox2.Text
            Cedula = frm.TextBox4.Text
            direccion = frm.TextBox6.Text
            telefono = frm.TextBox5.Text
        End If
        frm.Dispose()
        Me.Enabled = True

        Dim frmg As New ClienteGiros
        Me.Enabled = False

        Dim nombrer As String
        frmg.TextBox2.Text = nombrer
        Dim Cedular As String
        frmg.TextBox4.Text = Cedular
        Dim direccionr As String
        frmg.TextBox6.Text = direccionr
        Dim telefonor As String
        frmg.TextBox5.Text = telefonor

        ' Declining the second dialog ends the method without printing.
        If frmg.ShowDialog = Windows.Forms.DialogResult.OK Then
            nombrer = frmg.TextBox2.Text
            Cedular = frmg.TextBox4.Text
            direccionr = frmg.TextBox6.Text
            telefonor = frmg.TextBox5.Text

            frmg.Dispose()
            Me.Enabled = True
        Else
            Mensaje("Comprobante no impreso")
            frmg.Dispose()
            Me.Enabled = True
            Return
        End If
        informe.ImprimirBoletaGiros(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", nombre, Cedula, direccion, telefono, nombrer, Cedular, direccionr, telefonor, "", "")
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' Three-copy print path: validation and condicion are handled as for the other buttons, then
    ''' ImprimirFactura chooses a printer and runs ImprimirAuto.
    ''' </summary>
    Private Sub cmdImprimirFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimirFactura.Click
        If Validaciones() Then
            condicion = ArmarCondicion()
            ImprimirFactura()
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
