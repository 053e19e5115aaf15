' Handles keyboard entry, validation and lookups for several header fields of the manual sales
' form, and runs the client and product consultations and the printing of invoices, tickets,
' orders and drafts. Lookup fields keep the table key in Tag and the visible code in Text. A
' search dialog opened with the asterisk key hands its result back through the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values. Every print path
' first needs a saved voucher number in TextBox1. The ticket path keeps the chosen printer in the
' nomImpresora field, so later prints reuse it without asking again.
Imports Reportes
Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    Private Sub TextBox21_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        ' Enter only moves focus and is not marked handled, so it reaches the box. The asterisk
        ' (code 42) opens the list search only while the box is editable.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then  'Enter
            TextBox20.Focus()
        End If
        If KeyAscii = 42 And TextBox21.ReadOnly = False Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            ' The search leaves Campo_clave_tablas at 0 when nothing was picked, so the box is
            ' cleared rather than left with a stale key. Otherwise the key goes to Tag and the
            ' NUMLISTA code is looked up by CODLISTA for display.
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            ' Marking the asterisk as handled keeps it from being typed into the box after the
            ' search closes.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda29_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda29.Validated
        ' An empty box becomes 0 so the range check and later Val reads see a number. Val reads
        ' the leading digits, so "150" fails the 0 to 100 check and focus goes back to the box,
        ' while "15/2" is read as 15.
        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The GotFocus and LostFocus handlers pass the same control to MoverLinea, with True on entry
    ''' and False on exit.
    ''' </summary>
    Private Sub TxtMoneda29_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.GotFocus
        Call MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda29_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.LostFocus
        Call MoverLinea(sender, False)
    End Sub
    Private Sub TxtMoneda29_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        ' Arrow keys move between neighbouring fields. Right is not handled, so it still moves the
        ' caret inside the text.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda29_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only the listed characters get through: digits, slash, Backspace, Enter and asterisk.
        ' Any other key is zeroed and then marked handled below, which blocks letters, minus signs
        ' and decimal points.
        Dim BuscaInvalido = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(BuscaInvalido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then  'Enter
                TxtMoneda30.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda30_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.GotFocus
        Call MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda30_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.LostFocus
        Call MoverLinea(sender, False)
    End Sub
    ''' <summary>
    ''' Delegates to Modificar, which is declared outside this listing.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As System.Object, e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub TxtMoneda30_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Same character filter as TxtMoneda29, but Enter moves on to TxtMoneda4.
        Dim BuscaInvalido = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(BuscaInvalido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then  'Enter
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda30_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda29.Focus()
        End Select
    End Sub
    Private Sub TextBox23_Validated(sender As Object, e As EventArgs) Handles TextBox23.Validated
        ' The check runs only while cmdGrabar is enabled, so browsing a saved voucher never forces
        ' a value. An empty box or an unknown code keeps the focus here.
        If cmdGrabar.Enabled = True Then
            If TextBox23.Text.Trim.Length = 0 Then
                Mensaje("Determine si la operación es o no una consulta.")
                TextBox23.Focus()
                Exit Sub
            Else
                ' The label is cleared before the lookup, so a failed code never shows the
                ' previous description.
                Label36.Text = ""
                ' Validar_Tabla returns the CODCHOFER key for the typed NUMCHOFER, or 0 when there
                ' is no match. That 0 is the test just below.
                TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                If TextBox23.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox23.Focus()
                    Exit Sub
                End If
                Dim Aux As String
                Aux = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label36.Text = Aux
            End If
        End If
    End Sub
    ''' <summary>
    ''' Arrow navigation for the list, CHOFERES and payment-condition boxes. Up and Down jump to
    ''' fixed fields, not in tab order.
    ''' </summary>
    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox27.Focus()
        End Select
    End Sub
    Private Sub TextBox23_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub
    Private Sub TextBox23_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on. The asterisk opens the CHOFERES search and copies key, code and
        ' description only when a row was picked, so cancelling keeps the current values.
        If KeyAscii = 13 Then  'Enter
            TextBox20.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Consulta/Procedimiento", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox24_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then  'Enter
            TextBox2.Focus()
        End If
        ' The asterisk opens the payment-condition search with its PORCENTAJE column shown, but
        ' only while the box is editable.
        If KeyAscii = 42 And TextBox24.ReadOnly = False Then
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas
                Label43.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox24_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox24_Validated(sender As Object, e As EventArgs) Handles TextBox24.Validated
        ' Unlike the CHOFERES box, these failures only show a message and do not pull the focus
        ' back.
        If cmdGrabar.Enabled = True Then
            If TextBox24.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
                Exit Sub
            End If
            ' The code is upper-cased before the lookup, so "ctd" and "CTD" resolve to the same
            ' NUMCONDICION row.
            TextBox24.Text = TextBox24.Text.ToUpper
            Label43.Text = ""
            TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            If TextBox24.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            End If
            Dim Aux As String
            Aux = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            Label43.Text = Aux
            ' porcen takes the PORCENTAJE of the chosen condition and stays for later use outside
            ' this handler.
            porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            ' TextBox13 follows the condition key: key 2 gives 1, and any other key gives 0.
            If TextBox24.Tag = 2 Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub
    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ' An empty voucher number means it was never saved, so nothing is printed.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        ' Re-running the voucher-type validation refreshes TextBox3 and its Tag before they pick
        ' the print branch and, for tickets, the printer row. A type other than FAC, TICK or AUI
        ' prints nothing.
        Me.TextBox3_Validated(Me, Nothing)
        If TextBox3.Text.Trim = "FAC" Then
            ImprimirComprobante()
        ElseIf TextBox3.Text.Trim = "TICK" Or TextBox3.Text.Trim = "AUI" Then
            ' ModuloCodigo names the menu option whose permission is checked for this user,
            ' company and system. Only a user who has it and answers Yes gets actualizarImpreso
            ' called for this voucher number.
            ModuloCodigo = "Reimprimir como original"
            If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) Then
                If MsgBox("¿Desea Reimprimir como Original?", MsgBoxStyle.Question + vbYesNo, "Venta") = MsgBoxResult.Yes Then
                    banimpreso = 0
                    funcion.actualizarImpreso(TextBox1.Text)
                Else
                    banimpreso = 1
                End If
            Else
                banimpreso = 1
            End If
            banimpreso = 1
            Imprimir_Ticket()
        End If
    End Sub
    Private Sub Imprimir_Ticket()
        ' The loop repeats until a valid printer name is set or the user cancels. An empty result,
        ' or a name rejected by PrinterSettings.IsValid, resets nomImpresora to "" and asks again.
        While nomImpresora = ""
            Mensaje("No ha seleccionado una impresora")
            If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                ' The WHERE clause is built inside the key-column argument. The trailing "AND IP"
                ' makes the passed IP the compared value, so the printer is the one set for this
                ' branch, voucher type and machine.
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina2, EmpCodigo)
                Dim defaultPrinter As New System.Drawing.Printing.PrintDocument()
                defaultPrinter.PrinterSettings.PrinterName = nomImpresora
                If Not defaultPrinter.PrinterSettings.IsValid Then
                    Mensaje("La impresora especificada no es válida")
                    nomImpresora = ""
                End If
                defaultPrinter.Dispose()
            Else
                Exit While
            End If
        End While
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
        Else
            Dim factiket As Long
            ' Both branches gather the same collector name and DETPC stamp data and call
            ' ImprimirBoletaVenta with the same arguments. The only difference is factiket, 1 when
            ' RadioButton2 is checked and 0 otherwise.
            If RadioButton2.Checked = True Then
                factiket = 1
                Dim cobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket

                ' CONVERT style 103 returns the date as dd/mm/yyyy, and ISNULL turns a missing
                ' validity date into an empty string instead of NULL.
                FechaValidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                timbradopc = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Desdevalidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),DESDEVALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                informe.ImprimirBoletaVenta(TextBox6.Text, nomImpresora, Val(TextBox1.Text), txtNumSucursal.Tag, cobrador, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, timbradopc, FechaValidez, Desdevalidez, UsuCodigo, factiket, "", banimpreso)
            Else
                factiket = 0
                Dim cobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket
                FechaValidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                timbradopc = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Desdevalidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),DESDEVALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                informe.ImprimirBoletaVenta(TextBox6.Text, nomImpresora, Val(TextBox1.Text), txtNumSucursal.Tag, cobrador, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, timbradopc, FechaValidez, Desdevalidez, UsuCodigo, factiket, "", banimpreso)
            End If
        End If
    End Sub
    Private Sub consultaproductos()
        ' Opens the product search keyed by CODPRODUCTO and shown by CODIGOBARRA, with original
        ' code and entry date as extra columns. A missing value is shown as an empty string rather
        ' than NULL.
        Call Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub
    Private Sub ConsultaPro_Click(sender As Object, e As EventArgs) Handles ConsultaPro.Click
        Call consultaproductos()
    End Sub
    Private Sub ConsultaCli_Click(sender As Object, e As EventArgs) Handles ConsultaCli.Click
        ' TextBox2.Tag holds the selected client's key. A value of 0 or less means no client is
        ' loaded, so the consultation is refused.
        If TextBox2.Tag > 0 Then
            Call consultaClientes()
        Else
            MsgBox("Debe seleccionar un cliente para visualizar sus datos...")
        End If
    End Sub
    Private Sub consultaClientes()
        ' The client form gets the key through its TextBox1.Tag. Its dialog result changes nothing
        ' here, and the form is disposed once closed.
        Dim query As New Cliente
        query.TextBox1.Tag = TextBox2.Tag
        query.Tag = 1 'distingue si consulta o si borra
        query.ShowDialog()
        If query.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        query.Dispose()
    End Sub
    Private Sub consultaFichas()
        ' Opens the client's ClientesFichas form in the same way as the client consultation,
        ' passing the key through TextBox1.Tag.
        Dim fichas As New ClientesFichas
        fichas.TextBox1.Tag = TextBox2.Tag
        fichas.Tag = 1 'distingue si consulta o si borra
        fichas.ShowDialog()
        If fichas.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        fichas.Dispose()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs)
        Call consultaExtracto()
    End Sub
    Private Sub consultaExtracto()
        ' Opens the client form with no key and disposes it after it closes.
        Dim query As New Cliente
        query.ShowDialog()
        If query.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        query.Dispose()
    End Sub
    Private Sub Ventas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Form-level shortcuts: F1 saves, F2 prints, F3 opens the client, F4 the fichas, F5 the
        ' draft and F6 calls Button1_Click. F1 is ignored while cmdGrabar has an empty caption.
        If e.KeyCode = Keys.F1 And cmdGrabar.Text <> "" Then
            cmdGrabar_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F2 Then
            cmdImprimir_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            ConsultaCli_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F4 Then
            cmdPedido_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F5 Then
            cmdImpBorrador_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F6 Then
            Button1_Click(Me, Nothing)
        End If
    End Sub
    Private Sub TextBox26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only digits, Enter and Backspace are accepted, so the days count stays a whole number.
        Dim BuscaInvalido = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(BuscaInvalido, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then  'Enter
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox26_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub
    Private Sub TextBox26_Validated(sender As Object, e As EventArgs) Handles TextBox26.Validated
        ' A positive day count sets TextBox22 to TextBox5's date plus that many days. For example,
        ' 30 gives the date 30 days after TextBox5, while 0 or an empty box leaves TextBox22 as it
        ' was.
        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If
    End Sub
    Private Sub cmdPedido_Click(sender As Object, e As EventArgs) Handles cmdPedido.Click
        ' Same client-selected rule as ConsultaCli, but it opens the fichas form.
        If TextBox2.Tag > 0 Then
            Call consultaFichas()
        Else
            MsgBox("Debe seleccionar un cliente para visualizar sus datos...")
        End If
    End Sub
    Private Sub ImprimirPedido()
        Dim preg As New frmMensaje
        preg.lblMensaje.Text = "Desea imprimir el Pedido"
        preg.ShowDialog()
        If preg.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim tipcomanula As Long
            Dim impresoraPedido As String = ""
            ' The PED voucher type must exist. Its key and this machine's IP choose the order
            ' printer through sentdetpc.Ultimo.
            tipcomanula = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)
            If tipcomanula = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else
                Try
                    dr = sentdetpc.Ultimo(tipcomanula, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' The last row read sets the printer; if the query returns no rows,
                        ' impresoraPedido stays empty, so the order is not printed.
                        While dr.Read
                            impresoraPedido = dr.Item("impresora")
                        End While
                    Catch
                        ' The inner Try only rethrows, so its Finally always closes the reader.
                        ' The outer Catch then reports the error.
                        Throw
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje("Error al buscar la impresora del pedido: " & ex.Message)
                    ' preg is disposed before Exit Sub because the leaving path skips the Dispose
                    ' at the end of the method.
                    preg.Dispose()
                    Exit Sub
                End Try
            End If
            ' This check also runs when the PED type was missing, which adds a second message in
            ' that case.
            If impresoraPedido = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Call ImpPedido(impresoraPedido)
            End If
        End If
        preg.Dispose()
    End Sub
    ''' <summary>
    ''' The parameter hides the nomImpresora field, so orders go to the order printer and the saved
    ''' ticket printer is left unchanged.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
        Else
            Mensaje("Imprimiendo comprobante")
            reporte = New Reportes.impPedido
            ' The report is filled with the order data for the current company, branch and voucher
            ' number. PrintToPrinter then sends one uncollated copy, with 0 and 0 meaning all
            ' pages, and the shared reporte object is closed and disposed afterwards.
            reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Close()
            reporte.Dispose()
        End If
    End Sub
    Private Sub TxtMoneda30_Validated(sender As Object, e As EventArgs) Handles TxtMoneda30.Validated
        ' An empty box becomes 0. The two checks are separate, so a value above comision shows the
        ' limit message even when the first check passed.
        If TxtMoneda30.Text = "" Then
            TxtMoneda30.Text = 0
        End If
        If Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un valor correcto")
            TxtMoneda30.Focus()
        End If
        If Val(TxtMoneda30.Text) > comision Then
            Mensaje("Este porcentaje no puede superar el máximo permitido")
            TxtMoneda30.Focus()
        End If
    End Sub
    Private Sub cmdImpBorrador_Click(sender As Object, e As EventArgs) Handles cmdImpBorrador.Click
        ' A draft also needs a saved voucher number before imprimirBorrador is called.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        imprimirBorrador()
    End Sub

End Class
End Namespace
