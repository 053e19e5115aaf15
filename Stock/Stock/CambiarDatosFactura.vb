' Lets the user change either the date or the seller of an existing sales invoice on a
' gradient-painted form whose window state and colours persist in ElriVo.xml. The user picks a
' voucher type in TextBox3 and an invoice number in TextBox4, by typing or by a '*' lookup, and
' validating TextBox4 loads that invoice's branch, client, seller, total and date. RadioButton1
' chooses a date change and RadioButton2 a seller change, and each choice enables only its own
' input. Cambiar checks the inputs, refuses invoices already in CONVENTAS, asks for confirmation
' and passes everything to objVentas.CambiarDatos. Load reads the saved layout and Closing writes
' it back.
Imports Stock.MdBuscador
Imports Stock.Principal
Imports SentVentas
Namespace Stock
Partial Public Class CambiarDatosFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the change through CambiarDatos; a single instance serves every Cambiar call for the
    ''' life of the form.
    ''' </summary>
    Dim objVentas As New SenVentasOrdenes.VentasOrdenes
    ''' <summary>
    ''' Branch of the loaded invoice, read in TextBox4_Validated and passed to CambiarDatos; Limpiar
    ''' resets it to 0.
    ''' </summary>
    Dim codSucursal As Long
    ''' <summary>
    ''' Colour names are captured only in ColorChanged and written to ElriVo.xml by _Closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Colour names are stored so that _Closing can write them back. Funcion.AColor in
    ''' Configuraciones reads them again on the next load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so the gradient shows the new colours before their names are stored.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Paint the background with a gradient brush.
        Dim brush As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws when ClientRectangle has zero width or height, for
            ' example while minimized, so the empty Catch leaves the background unpainted for that
            ' pass.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if its constructor threw, hence the check before Dispose.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint so the diagonal gradient is recomputed across the new client size
        ' instead of only the exposed strip.
        Me.Refresh()
    End Sub
    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Configuraciones runs after Limpiar, so saved window state and colours are applied to an
        ' already reset form.
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
        ' Escape handling is attached here at run time rather than through a Handles clause.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    Private Sub Limpiar()
        ' Tags hold the database keys behind the visible numbers, and 0 means no record is chosen;
        ' Cambiar and the lookups read these keys, not the text.
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        TextBox4.Text = ""
        TextBox4.Tag = 0
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        Fecha2.ResetText()
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label9.Text = ""

        TextBox5.Tag = 0
        TextBox5.Text = ""
        Label12.Text = ""

        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ' Date change is the default mode; if RadioButton1 was not already checked, this fires
        ' RadioButton1_CheckedChanged, which clears and disables the seller input.
        RadioButton1.Checked = True
        codSucursal = 0
        TextBox3.Focus()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly folder. Under configuration/Usuario, the add entry keyed
    ''' by the form name holds "1" for maximized, and the keys Name+"Color1" and Name+"Color2" hold
    ''' colour names. A missing file or section throws here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = asm.Location
        Dim rutaCompleta As String
        rutaCompleta = ruta
        rutaCompleta = System.IO.Path.GetDirectoryName(ruta)

        Dim archivo As New System.IO.FileInfo(rutaCompleta + "\" + "ElriVo.xml")

        Dim xp As New System.Xml.XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities referenced by the
        ' file.
        xp.XmlResolver = Nothing
        xp.Load(archivo.FullName)

        Dim xn As System.Xml.XmlNode
        ' Iterates the child nodes of Usuario; non-"add" nodes such as XML comments are skipped by
        ' the Name test.
        For Each xn In xp("configuration")("Usuario")
            If xn.Name = "add" Then
                ' Keys are compared exactly and case-sensitively with the form's Name, so renaming
                ' the form detaches it from its saved entries.
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including an empty one, restores the normal window
                    ' state.
                    If xn.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = asm.Location
        Dim rutaCompleta As String
        rutaCompleta = ruta
        rutaCompleta = System.IO.Path.GetDirectoryName(ruta)

        Dim archivo As New System.IO.FileInfo(rutaCompleta + "\" + "ElriVo.xml")

        Dim xp As New System.Xml.XmlDocument
        xp.XmlResolver = Nothing
        xp.Load(archivo.FullName)

        Dim xn As System.Xml.XmlNode
        ' Only entries that already exist are updated; missing keys are not created, so a form
        ' without entries in the file saves nothing.
        For Each xn In xp("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xn.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xn.Attributes.GetNamedItem("value").Value = color1
                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xn.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next

        ' The whole file is rewritten on every close, including the close triggered by Escape in
        ' Salir.
        xp.Save(archivo.FullName)
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is Escape; closing goes through _Closing, so settings are saved the same way as with
        ' the window's close button.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCambiar.Click
        Cambiar()
    End Sub

    Private Sub Cambiar()
        ' Checks run in on-screen order and stop at the first failure, focusing the field that
        ' needs input.
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", Nothing)
            TextBox4.Focus()
            Exit Sub
        End If
        If Not RadioButton1.Checked And Not RadioButton2.Checked Then
            Mensaje("Especifique el Cambio que desea Hacer...", Nothing)
            Exit Sub
        End If

        If RadioButton1.Checked Then
            If Fecha2.FechaCadena = "" Then
                Mensaje("Ingrese una Nueva Fecha de Factura...", Nothing)
                Fecha2.Focus()
                Exit Sub
            End If
        End If
        If RadioButton2.Checked Then
            If TextBox2.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Nuevo Vendedor...", Nothing)
                TextBox2.Focus()
                Exit Sub
            End If
        End If
        ' A positive Maximo result means the sale already has a CONVENTAS row, so it is refused
        ' before the user is asked to confirm.
        If funcion.Maximo("CODCONVENTAS", "CONVENTAS WHERE CODVENTA = " & Val(TextBox4.Tag)) > 0 Then
            Mensaje("La factura no puede modificar porque ya fue integrado a Contabilidad...", Nothing)
            TextBox4.Focus()
            Exit Sub
        Else
            ' Criterio tells CambiarDatos what to change: 0 for the date (RadioButton1), 1 for the
            ' seller (RadioButton2).
            Dim Criterio As Integer
            If RadioButton1.Checked Then
                Criterio = 0
            ElseIf RadioButton2.Checked Then
                Criterio = 1
            End If
            Dim objMensaje As New frmMensaje
            objMensaje.lblMensaje.Text = "Desea Cambiar el Comprobante"
            objMensaje.ShowDialog()
            If objMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The currency, the two exchange rates and the original date are read again from
                ' VENTAS by key here instead of being kept from TextBox4_Validated; the column
                ' arguments are SQL fragments, not plain column names, whose unbalanced quotes and
                ' parentheses must stay exactly as written.
                If objVentas.CambiarDatos(CLng(TextBox4.Tag), codSucursal, CLng(TextBox3.Tag), EmpCodigo, TextBox4.Text, _
                                           funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo), _
                                           funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0" _
                                           , "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo), _
                                            funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0" _
                                            , "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo), _
                                            funcion.Descripcion_Tabla("'') AS NADA, CONVERT(VARCHAR(10),FECHAVENTA,103" _
                                            , "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo), Label4.Text, TxtMoneda4.TxtMonedaBase, UsuCodigo, CLng(TextBox5.Tag), Fecha2.FechaCadena, CLng(TextBox2.Tag), Criterio) Then
                    Mensaje("Comprobante Cambiado correctamente", Nothing)
                    Limpiar()
                Else
                    Mensaje("El registro no se ha Cambiado", Nothing)
                End If
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' whatever the answer was.
            objMensaje.Dispose()
            TextBox3.Focus()
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        ' 42 is '*', which opens the voucher-type lookup and is swallowed so it never reaches the
        ' text; a key of "0" from the lookup leaves the fields unchanged.
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A null character is discarded as well.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            RadioButton1.Focus()
        End If
        If KeyAscii = 42 Then
            ' The lookup is filtered by the chosen voucher type's key, so TextBox3 must be set
            ' first; the filter text ends at "V.CODEMPRESA = " and the lookup must supply the
            ' company value, and the branch name is shown as an extra column.
            Buscar_Tabla("VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL=V.CODSUCURSAL ", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Comprobante Venta", "CODCOMPROBANTE = " & Val(TextBox3.Tag) & "  AND V.CODEMPRESA = ", "", "", _
          "RTRIM(S.DESSUCURSAL)", "SUCURSAL", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                ' Text is set before Tag on purpose: setting Text fires TextBox4_TextChanged,
                ' which zeroes the Tag while the box has focus, and assigning the Tag afterwards
                ' keeps the key.
                TextBox4.Text = Campo_numero_tablas
                TextBox4.Tag = Val(Campo_clave_tablas)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdCambiar.Focus()
        End If
        If KeyAscii = 42 Then
            ' Same '*' lookup as the voucher type, over VENDEDOR; the chosen key becomes the new
            ' seller passed to CambiarDatos.
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves straight to the change button, because the date is the last input in date mode.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdCambiar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            ' Up and Down both switch between the voucher-type and number boxes, since there are
            ' only two.
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Whatever text the helper returns for the typed seller number is passed to Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCambiar, TextBox2, Label9, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCambiar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim lbl As New Label
        ' A Tag of 0 means the number was typed rather than picked, so it is resolved through the
        ' helper; the throwaway label takes the description, and the number-column argument
        ' carries an ESTADO IN(0, 1) filter that limits the match to those states.
        If TextBox4.Tag = 0 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCambiar, TextBox4, lbl, "CODVENTA", "VENTAS", "NUMVENTA", "ESTADO IN(0, 1) AND NUMVENTA", EmpCodigo), Nothing)
        End If
        If TextBox4.Text <> "" Then

            ' Every read below is keyed by TextBox4.Tag, so these fields show values only when a
            ' sale key was resolved above.
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)

            TextBox5.Tag = funcion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TextBox5.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox5.Tag), EmpCodigo)
            Label12.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(TextBox5.Tag), EmpCodigo)

            ' The column argument computes the invoice total in SQL; for example 100 exempt + 200
            ' taxed + 42 VAT − 10 discount gives 332.
            TxtMoneda4.Text = funcion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            ' Style 103 formats the sale date as dd/mm/yyyy.
            Fecha1.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENTA,103)", "VENTAS", "CODVENTA", Val(TextBox4.Tag), EmpCodigo)
        Else
            ' An emptied number clears the whole form, including the voucher type.
            Limpiar()
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' This single handler covers both modes: leaving RadioButton1 means seller mode. Each mode
        ' clears and disables the other's input, so CambiarDatos gets a 0 seller key in date mode
        ' and an empty date in seller mode.
        If RadioButton1.Checked Then
            TextBox2.Tag = 0
            TextBox2.Text = ""
            TextBox2.Enabled = False
            Label9.Text = ""
            Fecha2.Enabled = True
            Fecha2.Focus()
        Else
            TextBox2.Enabled = True
            Fecha2.Enabled = False
            Fecha2.Text = ""
            Fecha2.ResetText()
            TextBox2.Focus()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged, TextBox3.TextChanged
        ' Fires for TextBox3 and TextBox4 alike; only edits made while the sender has focus
        ' discard the invoice key, so changing the voucher type also forgets the chosen invoice,
        ' while text set by code elsewhere does not.
        If CType(sender, Control).Focused Then
            TextBox4.Tag = 0
        End If
    End Sub
End Class
End Namespace
