' A form that selects a range of sales documents by branch, document number, date, document type
' and seller, and then does one of three things with them: prints them as tickets, prints them as
' three-copy invoices, or exports each one to a PDF file. The field handlers check each typed code
' against the database and keep its internal key in the control's Tag. ArmarCondicion later puts
' those Tags and the typed ranges into the SQL filter held in condicion. Each print or export
' button runs Validaciones and ArmarCondicion, asks for confirmation, and then loops over the
' reader from ObtenerFacturas, skipping ineligible documents and counting the rest in Cont. The
' printer name in nomImpresora is resolved when the document type is validated and is reused by
' the print paths, while window state and gradient colors are read from ElriVo.xml on load and
' written back on close.
Imports SentVentas
Imports System.Xml
Imports System.IO
Imports System.Reflection

Namespace Stock
Partial Public Class RangoImpresionTicket

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to 1 when a PDF export throws; no code in this form sets it back to 0.
    ''' </summary>
    Dim banExportar As Long = 0
    ''' <summary>
    ''' Flag shared with Impfactura, which resets it to 0 on entry and sets it to 1 when no cashier
    ''' name is found. Imprimir reads it right after each call to decide whether to count and record
    ''' that document.
    ''' </summary>
    Dim banImprimir As Long = 0
    ''' <summary>
    ''' Line count passed to the PDF data builder. EnviarFactura sets it to 5 before each export
    ''' run, and it is otherwise left at its default of 0.
    ''' </summary>
    Dim cantidadLineas As Integer
    ''' <summary>
    ''' Used only for ObtenerFacturas, which returns the reader of documents matching condicion;
    ''' reprint bookkeeping goes through the separate sentVentas instance.
    ''' </summary>
    Dim Loco As New SentVentas.Ventas

#Region "Variables"
    ''' <summary>
    ''' Color names captured by ColorChanged and written to ElriVo.xml on closing; they hold no
    ''' value until one of the color pickers raises ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' SQL filter built by ArmarCondicion just before each print or export run. The loops read this
    ''' field, so it has to be rebuilt after any input changes, which every print and export button
    ''' does.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Count of documents handled in the last run; each print and export loop sets it to 0 on
    ''' entry, and its Finally block reports it.
    ''' </summary>
    Dim Cont As Long = 0
    ''' <summary>
    ''' Decimal places for the current document's amounts, set per row from the currency's DECIMALES
    ''' value before the ticket or report is produced.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Second instance of the same data class, used for the Insertar_reimpresion_venta and
    ''' Deshabilitar_Reimpresion calls after a document is printed.
    ''' </summary>
    Dim sentVentas As New SentVentas.Ventas
#End Region

#Region "Formularios"

#End Region

#Region "Funciones"

    ''' <summary>
    ''' Repaints with the new gradient and keeps the color names for saving. For named colors
    ''' Color.Name returns a known name such as Red, and Configuraciones turns that name back into a
    ''' color with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left picker's color to the
    ''' bottom-right one, replacing the plain background. When the client area has zero width or
    ''' height, as when the form is minimized, the brush constructor throws. The empty Catch absorbs
    ''' that, brush stays Nothing, and the Finally skips Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint so the gradient is recomputed across the new size, not only over the
    ''' newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Settings live in ElriVo.xml beside the executing assembly, under configuration/Usuario,
    ''' keyed by the form's Name. A missing file or section throws and stops loading.
    ''' </summary>
    Private Sub Configuraciones()
        ' The folder comes from the executing assembly's location, so ElriVo.xml is looked up
        ' beside the program rather than in the current working directory.
        Dim arch As [Assembly] = [Assembly].GetExecutingAssembly
        Dim ubic As String = arch.Location
        Dim dir As String = ubic
        dir = Path.GetDirectoryName(ubic)

        Dim oFile As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim oDom As New System.Xml.XmlDocument
        oDom.Load(oFile.FullName)

        Dim oNode As XmlNode
        ' Each add node is checked against three keys. The form's Name sets the window state (1
        ' maximizes, anything else restores Normal), and the name followed by Color1 or Color2
        ' sets the gradient pickers. For a form named RangoImpresionTicket, the keys read are
        ' RangoImpresionTicket, RangoImpresionTicketColor1 and RangoImpresionTicketColor2.
        For Each oNode In oDom("configuration")("Usuario")
            If oNode.Name = "add" Then
                ' Every add node must carry both key and value attributes; if either is missing,
                ' GetNamedItem returns Nothing and reading Value throws.
                If oNode.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones by rewriting the value of the same three keys and saving the file.
    ''' Only keys already present are updated and no add node is created, so a missing key leaves
    ''' that setting unsaved. Maximized is stored as 1, and any other state, Minimized included, is
    ''' stored as 0.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim arch As [Assembly] = [Assembly].GetExecutingAssembly
        Dim ubic As String = arch.Location
        Dim dir As String = ubic
        dir = Path.GetDirectoryName(ubic)

        Dim oFile As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim oDom As New System.Xml.XmlDocument
        oDom.Load(oFile.FullName)

        Dim oNode As XmlNode
        For Each oNode In oDom("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' The values written come from Color1 and Color2 as set by ColorChanged, not
                    ' from the colors loaded at startup.
                    oNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        oDom.Save(oFile.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form on Escape (character code 27). Texto attaches it to the form's KeyPress with
    ''' AddHandler rather than through Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 27 Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the inputs and result labels and returns the buttons to normal ticket mode, which
    ''' undoes the switch TextBox4_Validated makes for RC, RCS and GIRC. The Tag values holding
    ''' validated keys, nomImpresora and the export folder in TextBox5 are left as they were.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label7.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label16.Text = ""
        TextBox1.Focus()
        Label14.Text = ""
        cmdImprimir.Enabled = True
        cmdimpgiros.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets captions, tooltips and fonts in code, with an asterisk appended to each field label.
    ''' The AddHandler here is what makes Escape close the form, so calling Texto a second time
    ''' would attach Salir twice.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Sucursal" & "*"
        Label3.Text = "Desde Factura" & "*"
        Label4.Text = "Hasta Factura" & "*"
        Label5.Text = "Desde Fecha" & "*"
        Label6.Text = "Hasta Fecha" & "*"
        Label8.Text = "Tipo Comprobante" & "*"
        cmdImprimir.Text = "&Imprimir"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdImprimir, "Imprime el Rango de Facturas")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
        Label14.Text = ""
    End Sub

    ''' <summary>
    ''' Clears the fields, lets Principal.AsignarEventos process the form, applies the saved
    ''' settings, then sets the captions. Configuraciones throws when ElriVo.xml or its
    ''' configuration/Usuario section is missing. In that case Texto does not run, so captions stay
    ''' unset and Escape is not handled.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Call Principal.AsignarEventos(Me)
        Configuraciones()
        Texto()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the document type box rather than the invoice-number boxes, so the type
    ''' is known before invoice numbers are looked up. An asterisk (42) opens the branch search, and
    ''' Buscar_Tabla reports the pick through the shared Campo_clave_tablas, Campo_numero_tablas and
    ''' Campo_descripcion_tablas values, where a key of 0 means nothing was chosen. The asterisk and
    ''' the null character are then swallowed so they never reach the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox4.Focus()
        If Key = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                If Label2.Text = "0" Then Label2.Text = ""
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the upper-bound box. The asterisk search lists VENTAS rows filtered by the
    ''' document type key in TextBox4.Tag, so it only runs when a type has been typed. The chosen
    ''' row's NUMVENTA arrives in Campo_descripcion_tablas and is copied into the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox3.Focus()
        If Key = 42 Then
            If TextBox4.Text.Trim.Length > 0 Then Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If TextBox4.Text.Trim.Length > 0 And Not Campo_clave_tablas = "0" Then TextBox2.Text = Campo_descripcion_tablas
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same invoice search as TextBox2_KeyPress, but it fills the upper bound, and Enter moves to
    ''' the start date.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then Fecha1.Focus()
        If Key = 42 Then
            If TextBox4.Text.Trim.Length > 0 Then Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If TextBox4.Text.Trim.Length > 0 And Not Campo_clave_tablas = "0" Then TextBox3.Text = Campo_descripcion_tablas
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The asterisk opens the document type search and copies back the type's number and
    ''' description; Enter moves on to the lower invoice number.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox2.Focus()
        If Key = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipos Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves on to the end date, and Fecha2 then moves to the first seller box. This
    ''' continues the Enter order TextBox1, TextBox4, TextBox2, TextBox3, Fecha1, Fecha2, TextBox11,
    ''' TextBox12.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then Fecha2.Focus()
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox11.Focus()
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow keys follow the same order as Enter. Up from this first field goes to Fecha2
    ''' rather than to the last seller box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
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

    ''' <summary>
    ''' Handles the arrow keys for TextBox4 despite its generic name: Up goes back to the branch,
    ''' Down goes to the lower invoice number.
    ''' </summary>
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()

            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Looks up the branch number for the current company and stores its internal key in Tag, which
    ''' the printer lookup and ArmarCondicion later use. A result of 0 is treated as not found and
    ''' clears the field. An empty field shows a prompt and asks for focus back.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim mensaje As String
        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje = "Código no existe..."
                Call Principal.Mensaje(Mensaje)
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
            Else
                ' A description of 0 is how the lookup reports no text, so it is shown as blank.
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                If Label2.Text = "0" Then Label2.Text = ""
            End If
        Else
            Mensaje = "Ingrese un Código de Sucursal..."
            Call Principal.Mensaje(Mensaje)
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks that the number exists among the company's invoices of the chosen type by appending
    ''' the type key to the company filter. When TextBox4 is empty the lookup is skipped and the
    ''' test uses whatever Tag was left from earlier. A Tag that was never set is Nothing, which
    ''' compares equal to 0, so the number is rejected.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim mensaje As String
        If TextBox2.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then TextBox2.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            If TextBox2.Tag = 0 Then
                Mensaje = "Número de Factura no existe.."
                Call Principal.Mensaje(Mensaje)
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same existence check as TextBox2_Validated, applied to the upper invoice number.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim mensaje As String
        If TextBox3.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then TextBox3.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox3.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            If TextBox3.Tag = 0 Then
                Mensaje = "Número de Factura no existe.."
                Call Principal.Mensaje(Mensaje)
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Validates the document type and resolves the printer for this machine. The codes RC, RCS and
    ''' GIRC switch the form to receipt mode by disabling cmdImprimir and enabling cmdimpgiros. The
    ''' test compares the exact typed text, so lowercase rc does not switch, and only Limpiar
    ''' switches back.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim mensaje As String
        If TextBox4.Text.Trim.Length > 0 Then
            If TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Or TextBox4.Text = "GIRC" Then
                cmdImprimir.Enabled = False
                cmdimpgiros.Enabled = True

            End If
            ' Cleared first so that a printer resolved for an earlier type is not carried over to
            ' this one.
            nomImpresora = ""
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE ", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje = "Código no existe..."
                Call Principal.Mensaje(Mensaje)
                TextBox4.Text = ""
                Label9.Text = ""
                TextBox4.Focus()
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                If Label9.Text = "0" Then Label9.Text = ""
                Try
                    ' The printer comes from DETPC by branch key, type key and this machine's
                    ' IpMaquina, so TextBox1 must already be validated for its Tag to be set. For
                    ' example, branch Tag 3 and type Tag 12 give the column argument CODSUCURSAL =
                    ' 3 AND CODCOMPROBANTE = 12 AND IP, which is matched against IpMaquina.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                Catch
                    ' A lookup failure also clears the type, so the user has to enter it again.
                    Mensaje = "A ocurrido un error con el nombre de impresora "
                    Call Principal.Mensaje(Mensaje)
                    nomImpresora = ""
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    Label9.Text = ""
                Finally
                    ' Runs after both outcomes, so a failed lookup also ends with the warning
                    ' below. An empty name or the not-found value 0 gets that warning. Any other
                    ' name is tried on a PrintDocument and is cleared when PrinterSettings.IsValid
                    ' reports no printer by that name.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje = "Esta maquina no tiene definida una impresora válida"
                        Call Principal.Mensaje(Mensaje)
                    Else
                        Dim pd As New System.Drawing.Printing.PrintDocument()
                        pd.PrinterSettings.PrinterName = nomImpresora
                        ' Utilice esta propiedad para agrupar la propiedad 'PrinterSettings', que describe los documentos impresos por este componente PrintDocument.
                        If Not pd.PrinterSettings.IsValid Then
                            Mensaje = "La impresora especificada no es válida"
                            Call Principal.Mensaje(Mensaje)
                            nomImpresora = ""
                        End If
                        pd.Dispose()
                    End If
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes whatever message the date control produced during its own validation to the status
    ''' area, whether or not it is empty.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim Mensaje As String
        Mensaje = Fecha1.Mensaje
        Call Principal.Mensaje(Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Dim Mensaje As String
        Mensaje = Fecha2.Mensaje
        Call Principal.Mensaje(Mensaje)
    End Sub

    ''' <summary>
    ''' Normal ticket path: validate, rebuild condicion from the current fields, then confirm and
    ''' print. Because condicion is rebuilt on every click, edits made after a previous run take
    ''' effect.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If Validaciones() Then
            condicion = ArmarCondicion()
            ImprimirComprobante()

        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first rule that fails, after showing its message and focusing the field
    ''' concerned. The branch, the document type and the first seller are required, and both ranges
    ''' must be in order. Either a lower invoice number or a start date must also be given, so an
    ''' upper bound alone is not enough.
    ''' </summary>
    Function Validaciones() As Boolean
        Dim mensaje As String
        If TextBox1.Text.Trim.Length = 0 Then
            mensaje = "Ingrese una Sucursal..."
            Call Principal.Mensaje(mensaje)
            TextBox1.Focus()
            Return False
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            ' The invoice numbers are compared as text, not as numbers, so equal-width values such
            ' as 0010 and 0020 order the same way their numeric values do.
            If TextBox2.Text > TextBox3.Text Then
                mensaje = "Desde Número debe ser menor que Hasta..."
                Call Principal.Mensaje(mensaje)
                TextBox2.Focus()
                Return False
            End If
        End If
        ' The dates are compared only when both are filled; an empty FechaCadena means that date
        ' is unset.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                mensaje = "La Fecha debe ser mayor..."
                Call Principal.Mensaje(mensaje)
                Fecha2.Focus()
                Return False
            End If
        End If

        If TextBox4.Text.Trim.Length = 0 Then
            mensaje = "Ingrese un Tipo de Comprobante..."
            Call Principal.Mensaje(mensaje)
            TextBox4.Focus()
            Return False
        End If

        If TextBox11.Text.Trim.Length = 0 Then
            mensaje = "Ingrese un vendedor..."
            Call Principal.Mensaje(mensaje)
            TextBox11.Focus()
            Return False
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            mensaje = "Ingrese un tipo de comprobante... o un vendedor "
            Call Principal.Mensaje(mensaje)
            TextBox1.Focus()
            Return False
        End If
        If TextBox2.Text.Trim.Length = 0 And Fecha1.FechaCadena = "" Then
            mensaje = "Ingrese un número de comprobante... o una fecha "
            Call Principal.Mensaje(mensaje)
            TextBox2.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Each filled field adds one fragment starting with AND, in the fixed order branch, invoice
    ''' range, dates, type, seller range. Keys come from the Tags set during validation, and typed
    ''' numbers are quoted with any single quotes doubled. Example: branch Tag 3, numbers 100 to
    ''' 200, type Tag 12, first seller 05 and no dates give AND V.CODSUCURSAL = 3, AND V.NUMVENTA
    ''' BETWEEN '100' AND '200', AND V.CODCOMPROBANTE = 12, AND VEN.NUMVENDEDOR &gt;= '05'. The
    ''' local condicion hides the field, and callers store the result themselves.
    ''' </summary>
    Function ArmarCondicion() As String
        Dim condicion As String = ""
        If TextBox1.Text.Trim.Length > 0 Then condicion &= " AND V.CODSUCURSAL = " & TextBox1.Tag & " "
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then condicion &= " AND V.NUMVENTA BETWEEN '" & TextBox2.Text.Replace("'", "''") & "' AND '" & TextBox3.Text.Replace("'", "''") & "'"
        ' A single bound gives an open-ended range: only Hasta gives <=, and only Desde gives >=.
        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length > 0 Then condicion &= " AND V.NUMVENTA <= '" & TextBox3.Text.Replace("'", "''") & "'"
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length = 0 Then condicion &= " AND V.NUMVENTA >= '" & TextBox2.Text.Replace("'", "''") & "'"
        ' The dates go into CAST as FechaCadena text, so the control's text format must be one
        ' that SQL Server can cast to DATETIME.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicion &= " AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST(V.FECHAVENTA  AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicion &= " AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicion &= " AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        If TextBox4.Text.Trim.Length > 0 Then condicion &= " AND V.CODCOMPROBANTE = " & TextBox4.Tag & " "
        ' The seller filters test Text.Length without Trim, unlike the other fields, so a box
        ' holding only spaces still adds a seller condition.
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then condicion &= " AND VEN.NUMVENDEDOR >= '" & TextBox11.Text.Replace("'", "''") & "' AND VEN.NUMVENDEDOR <= '" & TextBox12.Text.Replace("'", "''") & "' "
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then condicion &= " AND VEN.NUMVENDEDOR >= '" & TextBox11.Text.Replace("'", "''") & "'"
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then condicion &= " AND VEN.NUMVENDEDOR <= '" & TextBox12.Text.Replace("'", "''") & "' "
        Return condicion
    End Function

    ''' <summary>
    ''' Asks for confirmation, then makes sure there is a printer before printing. A name already
    ''' set by TextBox4_Validated skips the loop and goes straight to Imprimir. When the name is
    ''' empty, each OK retries the DETPC lookup and validity check, and Cancel leaves the loop with
    ''' no printer, which ends in the not-printed message.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim frmMen As New frmMensaje
        Dim Mensaje As String
        frmMen.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        frmMen.ShowDialog()
        If frmMen.DialogResult = Windows.Forms.DialogResult.Yes Then
            While nomImpresora = ""
                Mensaje = "No ha seleccionado una impresora"
                Call Principal.Mensaje(Mensaje)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Factura") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim pd As New System.Drawing.Printing.PrintDocument()
                    pd.PrinterSettings.PrinterName = nomImpresora
                    ' Utilice esta propiedad para agrupar la propiedad 'PrinterSettings', que describe los documentos impresos por este componente PrintDocument.
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje = "La impresora especificada no es válida"
                        Call Principal.Mensaje(Mensaje)
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje = "Factura no impresa"
                Call Principal.Mensaje(Mensaje)
            Else
                Mensaje = "Imprimiendo Facturas"
                Call Principal.Mensaje(Mensaje)
                Imprimir()
            End If
        Else
            Mensaje = "Factura no impresa"
            Call Principal.Mensaje(Mensaje)
        End If
        ' The confirm dialog is created per call and disposed on every branch.
        frmMen.Dispose()
    End Sub

    ''' <summary>
    ''' Ticket printing loop used by both cmdImprimir and cmdimpgiros. It reads each document
    ''' matching condicion and sorts it into printed or skipped. Skipped documents are counted in
    ''' paranoE and their numbers are joined into paranoEdecimal; skipping 101 then 105 gives 101 -
    ''' 105. The two branches differ in the eligibility test, which is chosen by the typed document
    ''' type code.
    ''' </summary>
    Private Sub Imprimir()
        Cont = 0
        Dim paranoE As Decimal = 0
        Dim paranoEdecimal As String = ""
        Dim Mensaje As String
        Dim ventaSql As SqlClient.SqlDataReader = Loco.ObtenerFacturas(condicion, EmpCodigo)
        ' Receipt codes: a document is skipped when its DIRENVIO value, read into Label16, is
        ' empty or is exactly one of the two prefix labels with no number after it.
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                While ventaSql.Read

                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo)
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje = "Esta factura no posee un Nº de operación para su impresión " & ventaSql("NUMVENTA")
                        Call Principal.Mensaje(Mensaje)
                        paranoE = paranoE + 1
                        If paranoEdecimal = "" Then
                            paranoEdecimal = ventaSql("NUMVENTA")
                        Else
                            paranoEdecimal = paranoEdecimal & " - " & ventaSql("NUMVENTA")
                        End If

                    Else
                        ' Currencies whose DECIMALES is 0 print with no decimals; any other value
                        ' uses the global CANDECIMALESIMPORTE rather than the currency's own
                        ' count.
                        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ventaSql("CODMONEDA"), EmpCodigo)) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' Cont counts the invoices Impfactura prints. One it returns early on,
                        ' because no cashier is found, is skipped: not counted, no reprint record.
                        Impfactura(nomImpresora, ventaSql("CODVENTA"), ventaSql("NUMVENTA"))
                        If banImprimir = 1 Then Continue While
                        Cont = Cont + 1
                        ' After a counted print, a reprint record is inserted only when
                        ' ESTADOIMPRESION validates to 0, and Deshabilitar_Reimpresion runs for
                        ' every counted document.
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo) = 0 Then
                            sentVentas.Insertar_reimpresion_venta(ventaSql("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, ventaSql("NUMVENTA"))
                        End If
                        sentVentas.Deshabilitar_Reimpresion(ventaSql("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                    End If
                End While
            Catch ex As Exception
                ' Only the message text is carried into the new exception. The Finally still
                ' reports the counts and closes the reader before the exception propagates.
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje = "No existen rangos de Facturas para la impresión"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = ""
                Else
                    Mensaje = "Fueron Cargadas " & Cont & " Facturas"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If paranoE > 0 Then
                    Mensaje = "No fueron impresas " & paranoE & " Facturas porque no poseen un Nº de Operación"
                    Call Principal.Mensaje(Mensaje)
                End If
                ' Label14 is set even when nothing was skipped, in which case it shows just the
                ' prefix text.
                Label14.Text = "No fueron impresas las facturas con número: " & paranoEdecimal & " "
                ventaSql.Close()
            End Try
        Else
            ' Other types: a document is skipped when ESTADOIMPRESION validates to 1, or when its
            ' TIMBRADO, read through ISNULL so a null becomes empty, is empty.
            Try
                While ventaSql.Read
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje = "Esta factura no está habilitada para su reimpresión " & ventaSql("NUMVENTA")
                        Call Principal.Mensaje(Mensaje)
                        paranoE = paranoE + 1
                        If paranoEdecimal = "" Then
                            paranoEdecimal = ventaSql("NUMVENTA")
                        Else
                            paranoEdecimal = paranoEdecimal & " - " & ventaSql("NUMVENTA")
                        End If
                    Else
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo)
                        If Label16.Text <> "" Then

                            If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ventaSql("CODMONEDA"), EmpCodigo)) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            Impfactura(nomImpresora, ventaSql("CODVENTA"), ventaSql("NUMVENTA"))
                            If banImprimir = 1 Then Continue While
                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo) = 0 Then
                                sentVentas.Insertar_reimpresion_venta(ventaSql("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, ventaSql("NUMVENTA"))

                            End If
                            sentVentas.Deshabilitar_Reimpresion(ventaSql("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            paranoE = paranoE + 1
                            If paranoEdecimal = "" Then
                                paranoEdecimal = ventaSql("NUMVENTA")
                            Else
                                paranoEdecimal = paranoEdecimal & " - " & ventaSql("NUMVENTA")
                            End If
                        End If
                    End If

                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje = "No existen rangos de Facturas para la impresión"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = ""
                Else
                    Mensaje = "Fueron Cargadas " & Cont & " Facturas"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If paranoE > 0 Then
                    Mensaje = "No fueron impresas:  " & paranoE & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado"
                    Call Principal.Mensaje(Mensaje)
                End If
                Label14.Text = "No fueron impresas:  " & paranoEdecimal & " "
                ventaSql.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prints one document as a ticket on the given printer, after first checking that a cashier
    ''' name can be found for it. The ticket routine is chosen by the typed type code. The status
    ''' label shows the document number once the ticket call returns, and Label7.Refresh forces that
    ''' text to paint while the caller's loop is still running on the UI thread.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String)
        Dim cobrador As String = ""
        banImprimir = 0
        ' The cashier name comes from joining COBRADOR, CAJA, CAJAINGRESOS and
        ' CAJAFACTURASCOBRADAS to this document and company, so a name is found only when the
        ' document is linked to a collection record.
        cobrador = funcion.Descripcion_Tabla("CO.DESCOBRADOR", "COBRADOR CO, CAJA CA, CAJAINGRESOS CI, CAJAFACTURASCOBRADAS CB, VENTAS V", "V.CODVENTA = " & codventa & " AND CA.CODCOBRADOR = CO.CODCOBRADOR AND CI.NUMCAJA = CA.NUMCAJA AND CI.CODINGRESO = CB.CODINGRESO AND CB.CODVENTA = V.CODVENTA AND V.CODEMPRESA = " & EmpCodigo & " -----", "JUAN PEREZ GOMEZ", EmpCodigo)
        Dim adelanto As Decimal = 0
        adelanto = funcion.Descripcion_Tabla("'') AS NADA, SUM((CFC.IMPORTE*CFC.COTIZACION1)/CI.COTIZACION1", "CAJAINGRESOS CI, CAJAFORMACOBRO CFC, VENTAS V, CAJAFACTURASCOBRADAS CF ", "V.CODVENTA = " & codventa & " AND V.CODEMPRESA = " & EmpCodigo & " AND CFC.CODINGRESO = CI.CODINGRESO AND CI.CODINGRESO = CF.CODINGRESO AND CF.CODVENTA = V.CODVENTA ------------", "JUAN PEREZ GOMEZ", EmpCodigo)
        ' An empty cashier name stops this invoice before any ticket is sent, and the caller
        ' skips it.
        If cobrador.Trim = String.Empty Then
            MsgBox("Cobrador no esta definido o fue eliminado...Verifique!!!", MsgBoxStyle.Critical, "Cobrador")
            banImprimir = 1
            Exit Sub
        End If
        ' GIRC and RC/RCS pass the global CANDECIMALESIMPORTE, NroTimbrado and FechaValidez. Other
        ' types pass the per-currency candecimales set by the caller.
        If TextBox4.Text = "GIRC" Then
            informe.ImprimirBoletaGiros(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", "", "", "", "", "", "", "", "", "", "")

        ElseIf TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            informe.ImprimirBoletaGirosRecibo(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", "", "", "", "", "", "")

        Else
            informe.ImprimirBoletaVenta(nomImpresora, codventa, SucCodigo, DesCobrador, candecimales, EmpCodigo, "0", PuertoTicket, "", "", " ", "", "")
        End If
        Label7.Text = "Cargando Factura Nº " & numventa & " "
        Label7.Refresh()
    End Sub

    ''' <summary>
    ''' Invoice path from cmdImprimirFactura: confirm, let the user pick a printer in PrintDialog1,
    ''' check that it is valid, fall back to the DETPC lookup loop if it is not, then print through
    ''' ImprimirAuto. Cancelling the print dialog disposes the confirm dialog and returns with
    ''' nothing printed. The chosen printer overwrites nomImpresora, so later ticket runs also use
    ''' it until the type is validated again.
    ''' </summary>
    Private Sub ImprimirFactura()
        Dim Mensaje As String
        Dim frmMen As New frmMensaje
        frmMen.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"


        frmMen.ShowDialog()
        If frmMen.DialogResult = Windows.Forms.DialogResult.Yes Then


            Mensaje = "Seleccione una impresora"
            Call Principal.Mensaje(Mensaje)

            '--------------------------
            'SELECCIONAR IMPRESORA
            '--------------------------
            Dim pdDialog As New System.Drawing.Printing.PrintDocument

            If PrintDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then frmMen.Dispose() : Exit Sub
            nomImpresora = PrintDialog1.PrinterSettings.PrinterName
            PrintDialog1.Dispose()


            pdDialog.PrinterSettings.PrinterName = nomImpresora
            ' Utilice esta propiedad para agrupar la propiedad 'PrinterSettings', que describe los documentos impresos por este componente PrintDocument.
            If Not pdDialog.PrinterSettings.IsValid Then
                Mensaje = "La impresora especificada no es válida"
                Call Principal.Mensaje(Mensaje)
                nomImpresora = ""
            End If
            pdDialog.Dispose()

            While nomImpresora = ""
                Mensaje = "No ha seleccionado una impresora"
                Call Principal.Mensaje(Mensaje)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    pdDialog.PrinterSettings.PrinterName = nomImpresora
                    ' Utilice esta propiedad para agrupar la propiedad 'PrinterSettings', que describe los documentos impresos por este componente PrintDocument.
                    If Not pdDialog.PrinterSettings.IsValid Then
                        Mensaje = "La impresora especificada no es válida"
                        Call Principal.Mensaje(Mensaje)
                        nomImpresora = ""
                    End If
                    pdDialog.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje = "Comprobante no impreso"
                Call Principal.Mensaje(Mensaje)
            Else
                '------------------
                ' IMPRESION
                '------------------
                ImprimirAuto()
                Cont = Cont + 1

            End If
        End If
        frmMen.Dispose()

    End Sub

    ''' <summary>
    ''' Uses the same selection and skip rules as Imprimir, but sends each eligible document to the
    ''' three-copy invoice report instead of a ticket. There is no cashier check on this path, so
    ''' every eligible document is counted and gets the reprint bookkeeping.
    ''' </summary>
    Private Sub ImprimirAuto()
        Cont = 0
        Dim paranoE As Decimal = 0
        Dim paranoEdecimal As String = ""
        Dim Mensaje As String
        Dim ventaSql As SqlClient.SqlDataReader = Loco.ObtenerFacturas(condicion, EmpCodigo)
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                While ventaSql.Read

                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo)
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje = "Esta factura no posee un Nº de operación para su impresión " & ventaSql("NUMVENTA")
                        Call Principal.Mensaje(Mensaje)
                        paranoE = paranoE + 1
                        If paranoEdecimal = "" Then
                            paranoEdecimal = ventaSql("NUMVENTA")
                        Else
                            paranoEdecimal = paranoEdecimal & " - " & ventaSql("NUMVENTA")
                        End If

                    Else
                        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ventaSql("CODMONEDA"), EmpCodigo)) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ImpfacturaTorvelixAuto(nomImpresora, ventaSql("CODVENTA"), ventaSql("NUMVENTA"))
                        Cont = Cont + 1
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo) = 0 Then
                            sentVentas.Insertar_reimpresion_venta(ventaSql("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, ventaSql("NUMVENTA"))
                        End If
                        sentVentas.Deshabilitar_Reimpresion(ventaSql("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                    End If
                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje = "No existen rangos de Facturas para la impresión"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = ""
                Else
                    Mensaje = "Fueron Cargadas " & Cont & " Facturas"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If paranoE > 0 Then
                    Mensaje = "No fueron impresas " & paranoE & " Facturas porque no poseen un Nº de Operación"
                    Call Principal.Mensaje(Mensaje)
                End If
                Label14.Text = "No fueron impresas las facturas con número: " & paranoEdecimal & " "
                ventaSql.Close()
            End Try
        Else
            Try
                While ventaSql.Read
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje = "Esta factura no está habilitada para su reimpresión " & ventaSql("NUMVENTA")
                        Call Principal.Mensaje(Mensaje)
                        paranoE = paranoE + 1
                        If paranoEdecimal = "" Then
                            paranoEdecimal = ventaSql("NUMVENTA")
                        Else
                            paranoEdecimal = paranoEdecimal & " - " & ventaSql("NUMVENTA")
                        End If
                    Else
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo)
                        If Label16.Text <> "" Then

                            If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ventaSql("CODMONEDA"), EmpCodigo)) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            ImpfacturaTorvelixAuto(nomImpresora, ventaSql("CODVENTA"), ventaSql("NUMVENTA"))
                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo) = 0 Then
                                sentVentas.Insertar_reimpresion_venta(ventaSql("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, ventaSql("NUMVENTA"))

                            End If
                            sentVentas.Deshabilitar_Reimpresion(ventaSql("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            paranoE = paranoE + 1
                            If paranoEdecimal = "" Then
                                paranoEdecimal = ventaSql("NUMVENTA")
                            Else
                                paranoEdecimal = paranoEdecimal & " - " & ventaSql("NUMVENTA")
                            End If
                        End If
                    End If

                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje = "No existen rangos de Facturas para la impresión"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = ""
                Else
                    Mensaje = "Fueron Cargadas " & Cont & " Facturas"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If paranoE > 0 Then
                    Mensaje = "No fueron impresas:  " & paranoE & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado"
                    Call Principal.Mensaje(Mensaje)
                End If
                Label14.Text = "No fueron impresas:  " & paranoEdecimal & " "
                ventaSql.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prints the document three times through the impFacturaAuto report, labelling the copies
    ''' original, duplicate and triplicate. The report and its data are rebuilt for each copy,
    ''' because only the copy label changes between them. The authorization line reads
    ''' NROHABILITACIONAUT from RANGOVENDEDOR for the type key and the first seller's key in
    ''' TextBox11.Tag, so that Tag must already be set by the seller search or validation.
    ''' </summary>
    Sub ImpfacturaTorvelixAuto(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String)
        Dim Tipo As String = ""
        Dim HabAutoimpresor As String = ""
        Dim MensajeMetodo As String = "Imprimiendo Factura..."

        Dim Mensaje As String
        Call Principal.Mensaje(MensajeMetodo)

        ' IMPRIMIR 3 VECES
        For contador As Integer = 1 To 3

            Select Case contador
                Case 1
                    Tipo = "O R I G I N A L"
                Case 2
                    Tipo = "D U P L I C A D O"
                Case 3
                    Tipo = "T R I P L I C A D O"
            End Select

            HabAutoimpresor = "Autorizado como Autoimpresor y Timbrado Habilitación Nro: " & funcion.ExecuteScalar("SELECT NROHABILITACIONAUT FROM RANGOVENDEDOR WHERE CODCOMPROBANTE = " & TextBox4.Tag & " AND CODVENDEDOR = " & TextBox11.Tag & " ")
            reporte = New Reportes.impFacturaAuto()
            reporte.SetDataSource(informe.ImpfacturaTorvelixAuto(codventa, candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, Tipo, HabAutoimpresor))
            reporte.PrintOptions.PrinterName = nomImpresora
            Try

                ' Sends one copy to the named printer. A failure is shown in a message box, and
                ' the loop goes on to the next copy.
                reporte.PrintToPrinter(1, False, 0, 0)
            Catch EX As Exception
                MsgBox(EX.ToString)
            End Try

        Next
        '-------------------------------
        ' END   IMPRIMIR 3 VECES
        '-------------------------------

    End Sub

    ''' <summary>
    ''' Export path: the same validation and filter as printing, followed by one PDF per eligible
    ''' document.
    ''' </summary>
    Private Sub cmdExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportar.Click
        If Validaciones() Then
            condicion = ArmarCondicion()
            EnviarFactura()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, asks for the destination folder and exports each eligible document with
    ''' cantidadLineas set to 5. The export still runs when the folder dialog is cancelled, and then
    ''' writes to whatever path TextBox5 already holds.
    ''' </summary>
    Private Sub EnviarFactura()
        Dim frmMen As New frmMensaje
        Dim Mensaje As String
        frmMen.lblMensaje.Text = "¿Esta seguro que desea exportar el rango de Facturas?"
        frmMen.ShowDialog()
        If frmMen.DialogResult = DialogResult.Yes Then
            BuscarDireccion()

            Mensaje = "Exportando Facturas"
            Call Principal.Mensaje(Mensaje)
            frmMen.Dispose()

            Dim pdDialog As New System.Drawing.Printing.PrintDocument
            pdDialog.Dispose()

            cantidadLineas = 5

            ImprimirAutoEnvio()
            Cont = Cont + 1
        End If
    End Sub

    ''' <summary>
    ''' Stores the selected folder in TextBox5, which the export routine reads as its target. A
    ''' cancelled dialog keeps the previous path, and the warning appears only when the box is still
    ''' empty.
    ''' </summary>
    Private Sub BuscarDireccion()

        Dim Mensaje As String
        dlExportar.Description = "Exportar a: "
        dlExportar.RootFolder = Environment.SpecialFolder.MyComputer
        dlExportar.ShowNewFolderButton = True

        If dlExportar.ShowDialog() = Windows.Forms.DialogResult.OK Then

            TextBox5.Text = dlExportar.SelectedPath
        End If
        If String.IsNullOrEmpty(TextBox5.Text) Then
            Mensaje = "No ha Seleccionado directorio para exportar"
            Call Principal.Mensaje(Mensaje)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Export loop. The receipt-code branch applies the same operation-number rule as Imprimir. The
    ''' other branch checks only TIMBRADO, not ESTADOIMPRESION, so documents blocked from reprinting
    ''' are still exported. No reprint records are written, and Cont counts each document whose
    ''' export was attempted, including ones whose export raised an error.
    ''' </summary>
    Private Sub ImprimirAutoEnvio()
        Cont = 0
        Dim paranoE As Decimal = 0
        Dim paranoEdecimal As String = ""
        Dim Mensaje As String
        Dim ventaSql As SqlClient.SqlDataReader = Loco.ObtenerFacturas(condicion, EmpCodigo)
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Or TextBox4.Text = "RCS" Then
            Try
                While ventaSql.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo)
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje = "Esta factura no posee un Nº de operación para su impresión " & ventaSql("NUMVENTA")
                        Call Principal.Mensaje(Mensaje)
                        paranoE = paranoE + 1
                        If paranoEdecimal = "" Then
                            paranoEdecimal = ventaSql("NUMVENTA")
                        Else
                            paranoEdecimal = paranoEdecimal & " - " & ventaSql("NUMVENTA")
                        End If
                    Else
                        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ventaSql("CODMONEDA"), EmpCodigo)) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' CLIENTE and NUMCLIENTE are read from the row, so the reader must carry
                        ' those columns or the indexer throws; NUMCLIENTE becomes part of the file
                        ' name.
                        ImpfacturaTorvelixAutoEnvio(nomImpresora, ventaSql("CODVENTA"), ventaSql("NUMVENTA"), ventaSql("CLIENTE"), ventaSql("NUMCLIENTE"))
                        Cont = Cont + 1
                    End If
                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje = "No existen rangos de Facturas para la impresión"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = ""
                Else
                    Mensaje = "Fueron Cargadas " & Cont & " Facturas"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If paranoE > 0 Then
                    Mensaje = "No fueron impresas " & paranoE & " Facturas porque no poseen un Nº de Operación"
                    Call Principal.Mensaje(Mensaje)
                End If
                Label14.Text = "No fueron impresas las facturas con número: " & paranoEdecimal & " "
                ventaSql.Close()
            End Try
        Else
            Try
                While ventaSql.Read
                    Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", ventaSql("CODVENTA"), EmpCodigo)
                    If Label16.Text <> "" Then
                        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ventaSql("CODMONEDA"), EmpCodigo)) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ImpfacturaTorvelixAutoEnvio(nomImpresora, ventaSql("CODVENTA"), ventaSql("NUMVENTA"), ventaSql("CLIENTE"), ventaSql("NUMCLIENTE"))
                        Cont = Cont + 1
                    Else
                        paranoE = paranoE + 1
                        If paranoEdecimal = "" Then
                            paranoEdecimal = ventaSql("NUMVENTA")
                        Else
                            paranoEdecimal = paranoEdecimal & " - " & ventaSql("NUMVENTA")
                        End If
                    End If
                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje = "No existen rangos de Facturas para la impresión"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = ""
                Else
                    Mensaje = "Fueron Cargadas " & Cont & " Facturas"
                    Call Principal.Mensaje(Mensaje)
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If paranoE > 0 Then
                    Mensaje = "No fueron impresas:  " & paranoE & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado"
                    Call Principal.Mensaje(Mensaje)
                End If
                Label14.Text = "No fueron impresas:  " & paranoEdecimal & " "
                ventaSql.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds one original copy of the PDF report and writes it through funcion.ExportToPDF into
    ''' the folder in TextBox5. Type FAE uses impFacturaAutoPDF3 and passes True as the last data
    ''' argument, and every other type uses impFacturaAutoPDF2 with False. The file name is the
    ''' client number, an underscore and the document number: client 1520 with document
    ''' 001-001-0000345 gives 1520_001-001-0000345.pdf.
    ''' </summary>
    Sub ImpfacturaTorvelixAutoEnvio(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String, ByVal NOMBRECLIENTE As String, ByVal numCliente As String)
        Dim Tipo As String = ""
        Dim HabAutoimpresor As String = ""
        Dim MensajeMetodo As String = "Exportando Factura..."

        Dim Mensaje As String
        Call Principal.Mensaje(MensajeMetodo)

        ' IMPRIMIR 1 VECES
        Tipo = "O R I G I N A L"

        HabAutoimpresor = "Autorizado como Autoimpresor y Timbrado Habilitación Nro: " & funcion.ExecuteScalar("SELECT NROHABILITACIONAUT FROM RANGOVENDEDOR WHERE CODCOMPROBANTE = " & TextBox4.Tag & " AND CODVENDEDOR = " & TextBox11.Tag & " ")

        Try
            '--------------------------
            ' PROCESO DE EXPORTACION
            '--------------------------
            Ver = New VerInformes
            If TextBox4.Text = "FAE" Then
                reporte = New Reportes.impFacturaAutoPDF3()
            Else
                reporte = New Reportes.impFacturaAutoPDF2()
            End If
            ' The report's stored connections are cleared before the data built by informe is
            ' attached, so the report takes its rows from that data source.
            reporte.DataSourceConnections.Clear()
            reporte.SetDataSource(informe.ImpfacturaTorvelixAutoPDF2(codventa, candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES, Tipo, HabAutoimpresor, cantidadLineas, TextBox4.Text = "FAE"))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized

            Dim resultadoExportacion As String
            Dim nombreArchivo As String
            nombreArchivo = numCliente & "_" & numventa & ".pdf"
            ' Any exception while building or exporting is shown and sets banExportar to 1; the
            ' caller then moves on to the next document.
            resultadoExportacion = funcion.ExportToPDF(reporte, nombreArchivo, TextBox5.Text)

            reporte.Dispose()
        Catch EX As Exception
            MsgBox(EX.ToString)
            banExportar = 1
        End Try

    End Sub

    ''' <summary>
    ''' Two shared helpers process the first seller. descripcion_rango fills Label13 with the
    ''' seller's name, and validacion_codigo_tabla_dependiente, which is also given cmdExportar,
    ''' checks the code. Each returns a message that is passed to the status area.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim Mensaje As String
        Mensaje = funcion.descripcion_rango(TextBox11, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
        Call Principal.Mensaje(Mensaje)
        Mensaje = funcion.validacion_codigo_tabla_dependiente(cmdExportar, TextBox11, Label13, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo)
        Call Principal.Mensaje(Mensaje)
    End Sub

    ''' <summary>
    ''' Same two helpers for the upper seller bound, writing into Label12.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim Mensaje As String
        Mensaje = funcion.descripcion_rango(TextBox12, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
        Call Principal.Mensaje(Mensaje)
        Mensaje = funcion.validacion_codigo_tabla_dependiente(cmdExportar, TextBox12, Label12, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo)
        Call Principal.Mensaje(Mensaje)
    End Sub

    ''' <summary>
    ''' Unlike the earlier fields, these arrow handlers set Handled so the key does not also act
    ''' inside the text box.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last seller goes to cmdImprimir even in receipt mode, while Enter in
    ''' TextBox12_KeyPress goes to whichever print button is enabled.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                Me.cmdImprimir.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed by forcing Key to 0, so Enter and the
    ''' asterisk search work only if StringCadena contains them. A picked seller stores its key in
    ''' Tag directly, and the authorization query in the invoice print uses that Tag. Here
    ''' Campo_clave_tablas is compared with the number 0 rather than the text 0.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then Me.TextBox12.Focus()
        End If
        If Key = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            Key = 0
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same character filter and seller search for the upper bound. Enter goes to cmdImprimir when
    ''' it is enabled, otherwise to cmdimpgiros.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then
                If cmdImprimir.Enabled = True Then
                    Me.cmdImprimir.Focus()
                Else
                    Me.cmdimpgiros.Focus()
                End If
            End If
        End If
        If Key = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            Key = 0
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Receipt-mode button, enabled by TextBox4_Validated for RC, RCS and GIRC. Through GIROSTIGO
    ''' it ends in the same Imprimir loop as cmdImprimir.
    ''' </summary>
    Private Sub cmdimpgiros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdimpgiros.Click
        If Validaciones() Then
            condicion = ArmarCondicion()
            GIROSTIGO()
        End If
    End Sub

    ''' <summary>
    ''' Same confirmation and printer fallback as ImprimirComprobante, ending in Imprimir, which
    ''' picks the receipt branch from the type code.
    ''' </summary>
    Private Sub GIROSTIGO()
        Dim frmMen As New frmMensaje
        Dim Mensaje As String
        frmMen.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        frmMen.ShowDialog()
        If frmMen.DialogResult = DialogResult.Yes Then
            While nomImpresora = ""
                Mensaje = "No ha seleccionado una impresora"
                Call Principal.Mensaje(Mensaje)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Factura") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim pd As New System.Drawing.Printing.PrintDocument()
                    pd.PrinterSettings.PrinterName = nomImpresora
                    ' Utilice esta propiedad para agrupar la propiedad 'PrinterSettings', que describe los documentos impresos por este componente PrintDocument.
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje = "La impresora especificada no es válida"
                        Call Principal.Mensaje(Mensaje)
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje = "Factura no impresa"
                Call Principal.Mensaje(Mensaje)
            Else
                Mensaje = "Imprimiendo Facturas"
                Call Principal.Mensaje(Mensaje)
                Imprimir()
            End If

        Else
            Mensaje = "Factura no impresa"
            Call Principal.Mensaje(Mensaje)
        End If
        frmMen.Dispose()

    End Sub

    ''' <summary>
    ''' Collects details of the person collecting and of the sender in two modal dialogs, with this
    ''' form disabled while each is open, and prints a GIRC ticket with both sets. The locals start
    ''' unset, so the dialogs open with blank boxes.
    ''' </summary>
    Private Sub ImprimirComprobantegiros(ByVal codventa As Long)
        Dim Mensaje As String
        Dim DatosRetiraG As New ClienteGirosR
        Enabled = False
        Dim apellidoR As String
        DatosRetiraG.TextBox2.Text = apellidoR
        Dim nombreR As String
        DatosRetiraG.TextBox4.Text = nombreR
        Dim documentosR As String
        DatosRetiraG.TextBox6.Text = documentosR
        Dim nacionalidadR As String
        DatosRetiraG.TextBox5.Text = nacionalidadR

        ' OK copies the four boxes back. Any other result leaves the collector's values unset, and
        ' the method still goes on to the sender dialog.
        If DatosRetiraG.ShowDialog = DialogResult.OK Then
            apellidoR = DatosRetiraG.TextBox2.Text
            nombreR = DatosRetiraG.TextBox4.Text
            documentosR = DatosRetiraG.TextBox6.Text
            nacionalidadR = DatosRetiraG.TextBox5.Text


        End If
        DatosRetiraG.Dispose()
        Enabled = True

        Dim DatosRemiteG As New ClienteGiros
        Enabled = False
        Dim apellido As String
        DatosRemiteG.TextBox2.Text = apellido
        Dim nombre As String
        DatosRemiteG.TextBox4.Text = nombre
        Dim documentos As String
        DatosRemiteG.TextBox6.Text = documentos
        Dim nacionalidad As String
        DatosRemiteG.TextBox5.Text = nacionalidad

        ' Only OK here leads to printing; any other result shows the not-printed message,
        ' re-enables the form and returns.
        If DatosRemiteG.ShowDialog = DialogResult.OK Then
            apellido = DatosRemiteG.TextBox2.Text
            nombre = DatosRemiteG.TextBox4.Text
            documentos = DatosRemiteG.TextBox6.Text
            nacionalidad = DatosRemiteG.TextBox5.Text

            DatosRemiteG.Dispose()
            Enabled = True

            ' The collector's four values are passed ahead of the sender's four, after the
            ' timbrado number and validity date.
            informe.ImprimirBoletaGiros(nomImpresora, codventa, SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, "", apellidoR, nombreR, documentosR, nacionalidadR, apellido, nombre, documentos, nacionalidad, "", "")

        Else
            Mensaje = "Comprobante no impreso"
            Call Principal.Mensaje(Mensaje)
            DatosRemiteG.Dispose()
            Enabled = True
            Exit Sub

        End If

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' Three-copy invoice path; like the other print buttons, it rebuilds condicion before
    ''' printing.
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
#End Region
End Class
End Namespace
