' A Windows form that closes the tickets of one branch, voucher type and cash register for a
' process date, over a diagonal gradient background. On load it sets captions, clears the fields
' and reads window state and colors from an XML file beside the executing assembly. On closing it
' writes the current state and colors back to that file. Each code typed in a text box is resolved
' in its Validated handler to an internal key kept in the control's Tag. cmdProcesar validates the
' inputs, builds a SQL filter from those Tags and calls SentTicket.Cerrar, whose return value
' picks the message shown and whether printing is offered.
Imports SentCierreTicket
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports s = SentCierreTicket.Cierre
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class CierreTicket
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Color1 and Color2 hold the color names last chosen in the two color controls and are what
    ''' _Closing saves; condicion keeps the filter built for the last run.
    ''' </summary>
    Dim Color1, Color2, condicion As String

    ''' <summary>
    ''' One instance serves every close request made from this form.
    ''' </summary>
    Dim SentTicket As New SentCierreTicket.Cierre()

    ''' <summary>
    ''' Refresh makes OnPaintBackground redraw with the new colors; the names are kept so _Closing
    ''' can persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints from TopLeftColor at the top-left corner to BottomRightColor at the bottom-right
    ''' corner. The empty Catch drops any error from building the brush, for example a zero-size
    ''' client rectangle while the form is minimized, so painting never raises.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As System.Drawing.Brush
        Try
            ' Set the gradient brush of the background
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Fill the background with gradiant.
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br stays Nothing when the brush constructor threw, so it is disposed only if it was
            ' created.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the client area, so every resize must repaint it.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads ElriVo.xml from the folder of the executing assembly and scans the children of
    ''' configuration/Usuario. For a form whose Name is CierreTicket, the "add" entry with key
    ''' CierreTicket sets Maximized when its value is "1" and Normal for anything else, and the keys
    ''' CierreTicketColor1 and CierreTicketColor2 give the gradient colors by name.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MiEnsamblado As System.Reflection.Assembly
        Dim MiConfig As System.Xml.XmlDocument
        Dim Controles As System.Xml.XmlNode
        Dim Param As String
        Dim Tamano, desktop As System.IO.FileInfo

        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly()

        Param = MiEnsamblado.Location
        Param = System.IO.Path.GetDirectoryName(Param)

        Tamano = New FileInfo(Param + "\ElriVo.xml")
        MiConfig = New XmlDocument
        MiConfig.Load(Tamano.FullName)
        ' Only existing "add" entries are read; keys that are absent leave the designer defaults
        ' in place.
        For Each Controles In MiConfig.Item("configuration").Item("Usuario")
            If Controles.Name = "add" Then
                If Controles.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Controles.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Controles.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(Controles.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Controles.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(Controles.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones over the same file and keys, writing "1" or "0" for the window state
    ''' and the stored color names. Only entries already present are updated, because no nodes are
    ''' created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MiEnsamblado As System.Reflection.Assembly
        Dim MiConfig As System.Xml.XmlDocument
        Dim Controles As System.Xml.XmlNode
        Dim Param As String
        Dim Tamano, desktop As System.IO.FileInfo

        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly()

        Param = MiEnsamblado.Location
        Param = System.IO.Path.GetDirectoryName(Param)

        Tamano = New FileInfo(Param + "\ElriVo.xml")
        MiConfig = New XmlDocument
        MiConfig.Load(Tamano.FullName)
        For Each Controles In MiConfig.Item("configuration").Item("Usuario")
            If Controles.Name = "add" Then
                If Controles.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Controles.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Controles.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Controles.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Controles.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Controles.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Controles.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file, so other entries under configuration are written back as
        ' loaded.
        MiConfig.Save(Tamano.FullName)
    End Sub
    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto rather than with Handles; a key press with character
    ''' code 27 closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then 'ESCAPE
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, hides TextBox2 (the next ticket number computed in
    ''' TextBox4_Validated) and gives Label7, the result line, a larger bold font.
    ''' </summary>
    Private Sub Texto()
        Label3.Text = "Fecha Proceso"
        Label4.Text = "Sucursal"
        Label8.Text = "Tipo Comprobante"
        Label1.Text = "Caja"
        Tool1.SetToolTip(cmdProcesar, "Procesa el Cierre de Ticket")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' Although hidden, TextBox2.Text is still passed to Cerrar, so it must keep being filled.
        TextBox2.Visible = False

        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Clears the texts and labels but not the Tags, so the keys resolved last stay in place until
    ''' each field is validated again.
    ''' </summary>
    Private Sub Limpiar()
        Fecha3.Refresh()
        TextBox1.Text = ""
        Label5.Text = ""
        TextBox4.Text = ""
        Label9.Text = ""
        Label7.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Fecha3.Focus()
    End Sub

    ''' <summary>
    ''' Texto runs before Limpiar and Configuraciones so captions and the Esc handler exist before
    ''' saved settings are applied.
    ''' </summary>
    Private Sub CierreTicket_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Configuraciones()
        Call AsignarEventos(Me)
        Call AsignarEventos(GroupBox1)
    End Sub

    ''' <summary>
    ''' Runs only when Validaciones passes. Cerrar's result is stored in Me.Tag: -1 means there were
    ''' no tickets, -2 an error, and any other value success.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Dim MensajeSalida As String = ""
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            ' Branch, voucher type and register go in as the keys from their Tags, not as the
            ' typed numbers; TextBox2 supplies the next ticket number.
            Me.Tag = SentTicket.Cerrar(TextBox1.Tag, UsuCodigo, condicion, TextBox4.Tag, IpMaquina, EmpCodigo, Fecha3.FechaCadena, TextBox2.Text, TextBox3.Tag)
            Select Case Me.Tag
                Case -1
                    MensajeSalida = "No hay Ticket para el Cierre..."
                Case -2
                    MensajeSalida = "Ha ocurrido un error en el cierre de Ticket..."
                Case Else
                    MensajeSalida = "Cierre de Ticket Finalizado exitosamente..."
            End Select

            Label7.Text = MensajeSalida
            Mensaje(MensajeSalida)

            ' Success is detected by comparing the message text, so this string must match the
            ' Case Else text exactly.
            If MensajeSalida = "Cierre de Ticket Finalizado exitosamente..." Then

                Imprimir()
            End If

            Me.cmdLimpiar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Asks with frmMensaje, the Yes button preselected; both answers end in Limpiar, so the form
    ''' is cleared whether or not the ticket is printed. The dialog is disposed explicitly because a
    ''' form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub Imprimir()
        Dim msg As New frmMensaje

        msg.lblMensaje.Text = "Desea Imprimir el Ticket ?"
        msg.cmdSi.Select()
        If msg.ShowDialog() = DialogResult.Yes Then
            ImprimirTicket()
            Limpiar()
        Else
            Mensaje("Ticket no impreso")
            Label7.Text = "Ticket no Impreso"
            Call Limpiar()
        End If
        msg.Dispose()
    End Sub

    Private Sub ImprimirTicket()

    End Sub

    ''' <summary>
    ''' Checks date, branch, voucher type and register in that order, stopping at the first empty
    ''' one with a message and focus on it. Then the form date must equal the server date, and no
    ''' CIERRETICKET row may exist for that day, branch key and register key; True is returned only
    ''' when every check passes.
    ''' </summary>
    Function Validaciones() As Boolean
        Dim FechaFormulario, FechaServidor As String
        If Fecha3.FechaCadena = "" Then
            Mensaje("Ingrese la Fecha de Proceso...")
            Fecha3.Focus()
            Return False
        Else
            If TextBox1.Text.Trim.Length = 0 Then
                Mensaje("Ingrese un Depósito...")
                TextBox1.Focus()
                Return False
            Else
                If TextBox4.Text.Trim.Length = 0 Then
                    Mensaje("Ingrese un Tipo de Comprobante...")
                    TextBox4.Focus()
                    Return False
                Else
                    If TextBox3.Text.Trim.Length = 0 Then
                        Mensaje("Ingrese un Nº de Caja.")
                        TextBox3.Focus()
                        Return False
                    Else
                        ' Gets the server's current date as dd/mm/yyyy text through SQL Server
                        ' CONVERT style 103.
                        FechaServidor = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)

                        FechaFormulario = Fecha3.FechaCadena
                        ' Both strings are parsed with CDate, so the comparison is by date value
                        ' and depends on the current culture reading day and month the same way
                        ' for both.
                        If CDate(FechaFormulario) <> CDate(FechaServidor) Then
                            MsgBox("La fecha que se ingresó como fecha de cierre es distinta a la fecha del servidor SQL SERVER de la Casa Central....Verifique!!!!", MsgBoxStyle.Critical, "Cierre de Ticket")
                            Fecha3.Focus()
                            Return False
                        End If

                        ' Matches on the Tag keys and on FECHAPROCESO cut to the day, so any
                        ' earlier close that day for the same branch and register blocks a second
                        ' one.
                        If funcion.Validar_Tabla("CODIGO", "CIERRETICKET WHERE CAST(CONVERT(VARCHAR(10),FECHAPROCESO,103) AS DATETIME) = CAST('" & Fecha3.FechaCadena & "' AS DATETIME)" & " AND CODSUCURSAL = " & TextBox1.Tag & " AND NUMCAJA = " & TextBox3.Tag & " ----", "", "", "") > 0 Then
                            Mensaje("Ya se hizo un Cierre en la Fecha " & Fecha3.FechaCadena & " para la CAJA " & TextBox3.Text & " ")
                            Fecha3.Focus()
                            Return False
                        Else
                            Return True
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns a fragment that starts with AND, so it can only follow an existing WHERE clause that
    ''' uses the aliases V and CI. With branch Tag 3 and register Tag 7 it yields " AND
    ''' V.CODSUCURSAL = 3 AND CI.NUMCAJA = 7 AND V.CODVENTA NOT IN (SELECT CODVENTA FROM
    ''' VENTASCIERRE) ", leaving out sales already listed in VENTASCIERRE.
    ''' </summary>
    Function ArmarCondicion() As String
        Return " " & "AND V.CODSUCURSAL = " & TextBox1.Tag & " AND CI.NUMCAJA = " & TextBox3.Tag & " AND V.CODVENTA NOT IN (SELECT CODVENTA FROM VENTASCIERRE)" & " "
    End Function
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox4. An asterisk opens the branch lookup, and when a row is picked
    ''' (Campo_clave_tablas not "0") fills the number and description; Handled keeps the asterisk
    ''' out of the box. The Tag is set later by TextBox1_Validated, not here.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'ENTER
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then 'ASTERISCO
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
                If Label5.Text = "0" Then
                    Label5.Text = ""
                End If
            End If
            e.Handled = True
        End If
        ' A character with code 0 is swallowed.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for voucher types: Enter moves to TextBox3 and an asterisk opens the
    ''' TIPOCOMPROBANTE lookup.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'ENTER
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then 'ASTERISCO
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipos Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the process button. The register lookup joins CAJA to COBRADOR and SUCURSAL,
    ''' is limited to the branch in TextBox1.Tag, and also shows the collector number.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'ENTER
            Me.cmdProcesar.Focus()
        End If
        If KeyAscii = 42 Then 'ASTERISCO
            Buscar_Tabla("CAJA CA INNER JOIN COBRADOR CO ON CA.CODCOBRADOR = CO.CODCOBRADOR INNER JOIN SUCURSAL S ON CA.CODSUCURSAL = S.CODSUCURSAL", "CO.DESCOBRADOR", "CA.NUMCAJA", "CA.NUMEROCAJA", "Buscar Caja", "CA.CODSUCURSAL = " & TextBox1.Tag & " AND CA.CODEMPRESA = ", "", "", "CO.NUMCOBRADOR", "Cobrador", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the date to the branch box.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then 'ENTER
            TextBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Turns the typed branch number into its CODSUCURSAL key in the Tag; 0 means not found, which
    ''' clears the field and returns focus. A description of "0" is shown as blank, and an empty box
    ''' clears only the label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox1.Text = ""
                Label5.Text = ""
                TextBox1.Focus()
            Else
                Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                If Label5.Text = "0" Then
                    Label5.Text = ""
                End If
            End If
        Else
            Label5.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The register key is searched within the current branch by appending a CODSUCURSAL condition
    ''' to EmpCodigo, so the branch must be validated first. The collector name takes two lookups:
    ''' register key to CODCOBRADOR, then CODCOBRADOR to DESCOBRADOR.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            TextBox3.Tag = funcion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", TextBox3.Text, EmpCodigo & " AND CODSUCURSAL = " & TextBox1.Tag & " ")
            If TextBox3.Tag = 0 Then
                Mensaje("Caja no existe...")
                TextBox3.Text = ""
                Label2.Text = ""
                TextBox3.Focus()
            Else
                Label2.Text = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", funcion.Validar_Tabla("CODCOBRADOR", "CAJA", "NUMCAJA", TextBox3.Tag, EmpCodigo), EmpCodigo)
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
        Else
            Label2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' After resolving the voucher type, reads the DETPC row for this branch, type and machine IP
    ''' to get the printer name and the last used number ULTIMO, and proposes ULTIMO + 1 as the next
    ''' ticket.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            nomImpresora = ""
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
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

                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' ULTIMO is read only when the existence check passes; otherwise the next
                    ' number is left blank.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox2.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox2.Text = ""
                    End If
                    If TextBox2.Text <> "" Then
                        TextBox2.Text = Val(TextBox2.Text) + 1
                        ' The proposal must not pass RANGO2: with ULTIMO 150 and RANGO2 200 it
                        ' becomes 151, but with ULTIMO 200 it becomes 201, which exceeds 200 and
                        ' is cleared.
                        If Val(TextBox2.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox2.Text = ""
                        End If
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora ")

                    nomImpresora = ""
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    TextBox2.Text = ""
                    Label9.Text = ""
                Finally
                    ' Runs after success and after the Catch alike; a blank next number rejects
                    ' the voucher type and clears its key and text.
                    If TextBox2.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        TextBox4.Tag = 0
                        TextBox4.Text = ""
                        Label9.Text = ""
                        TextBox2.Text = ""
                        TextBox4.Focus()
                    Else
                        ' A blank or "0" printer name only warns; the voucher type stays accepted.
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida")
                        Else
                            ' PrinterSettings.IsValid checks the name against the installed
                            ' printers; an unknown name clears nomImpresora but keeps the
                            ' selection.
                            Dim VarImpresora As New PrintDocument
                            VarImpresora.PrinterSettings.PrinterName = nomImpresora
                            If VarImpresora.PrinterSettings.IsValid = False Then
                                Mensaje("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            VarImpresora.Dispose()
                        End If
                    End If
                End Try
            End If
        Else
            Label9.Text = ""
        End If
    End Sub

    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje)
    End Sub
    ''' <summary>
    ''' Up and Down arrows cycle focus: Down goes Fecha3, TextBox1, TextBox4, TextBox3 and back to
    ''' Fecha3, and Up goes the reverse way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TextBox4.Focus()
            Case Else

        End Select
    End Sub
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox1.Focus()
            Case Else
        End Select
    End Sub
    Private Sub Textbox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Down from the register wraps to the date, closing the cycle.
    ''' </summary>
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                Fecha3.Focus()
            Case Else
        End Select
    End Sub
End Class
End Namespace
