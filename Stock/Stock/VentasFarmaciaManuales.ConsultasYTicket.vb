' Handles keyboard entry, lookups and checks for the header fields of a manual pharmacy sale:
' route, price list, driver, payment condition, discount and due days. It also prints tickets and
' orders and opens customer views. Each lookup field follows one pattern. Enter moves focus, and
' '*' opens a search whose pick is read back from the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values. While cmdGrabar is enabled, Validated
' checks the typed number against its table and keeps the table key in the control's Tag. Printing
' needs a saved voucher number in TextBox1, and the voucher type in TextBox3 decides between
' invoice and ticket printing.
Imports Stock.SentInformes
Imports Reportes.Pedidos
Imports MetroFramework
Imports BD.Datos
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        ' Asc gives the key's character code: 13 is Enter and 42 is '*'. An incoming code of 0 is
        ' swallowed at the end.
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then TextBox27.Focus()

        If tecla = 42 Then
            ' Opens the route search. If it is cancelled, Campo_clave_tablas is 0 and the route
            ' already in the field, its Tag and Label41 are kept.
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            ' Marks the '*' as handled so it never lands in the text box after the search.
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        ' Checks run only while saving is possible, so browsing a saved voucher does not
        ' re-validate the field or show errors.
        If cmdGrabar.Enabled = True Then
            Label39.Text = ""
            ' Validar_Tabla turns the typed NUMLISTA into its CODLISTA key for the current
            ' company. A result of 0 means no match, and focus is sent back so the user must
            ' correct it.
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox21.Focus()
                Exit Sub
            End If
            Dim des As String = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            Label39.Text = des
            ' The shared listaprecio takes the price-list key only after the code has been found.
            ' A failed lookup leaves the previous list in place.
            listaprecio = TextBox21.Tag

        End If
    End Sub


    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then TextBox20.Focus()

        ' The search only opens when the field is editable. A read-only price list still lets
        ' Enter move focus.
        If tecla = 42 And TextBox21.ReadOnly = False Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")

            ' A cancelled search clears both the key and the text. The route and driver searches
            ' keep their old values instead.
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                ' The field shows the list's NUMLISTA number, read back from the picked key, while
                ' the key itself stays in Tag.
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated

        ' An empty discount becomes "0" before the range check, so clearing the field means no
        ' discount.
        If TxtMoneda29.Text = "" Then TxtMoneda29.Text = 0

        ' Val reads only the leading digits, so "15/" counts as 15. Any value from 0 to 100
        ' inclusive passes, and 101 shows the message and refocuses.
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If

    End Sub

    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        ' MoverLinea receives the control and True on entry, and False on leaving.
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()


        End Select
    End Sub
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Only digits, '/', Backspace, Enter and '*' are allowed. Any other key sets tecla to 0
        ' and is dropped.
        Dim permitido As String = "0123456789/" & Chr(8) & Chr(13) & "*"
        If InStr(permitido, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            ' Enter moves from the first discount field to the second. The second field then
            ' passes Enter on to TxtMoneda4.
            If tecla = 13 Then TxtMoneda30.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress

        Dim tecla As Short = Asc(e.KeyChar)
        Dim permitido As String = "0123456789/" & Chr(8) & Chr(13) & "*"
        If InStr(permitido, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TxtMoneda4.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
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
        If cmdGrabar.Enabled = True Then
            ' An empty driver field shows the message and exits without refocusing, so the Tag
            ' keeps whatever key it had before.
            If TextBox23.Text.Trim.Length = 0 Then
                Mensaje("Determine si la operación es o no una consulta.")
                Exit Sub
            End If
            Label36.Text = ""
            ' The typed NUMCHOFER is turned into its CODCHOFER key. A result of 0 shows the error
            ' but, unlike the price list, does not pull focus back.
            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            End If
            Dim des As String = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
            Label36.Text = des


        End If
    End Sub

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
                TextBox28.Focus()
            Case Keys.Down
                TextBox20.Focus()

        End Select
    End Sub

    Private Sub TextBox23_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then TextBox20.Focus()
        If tecla = 42 Then
            ' Searches the CHOFERES table, but the search window is titled
            ' "Consulta/Procedimiento". That title matches the message asking whether the
            ' operation is a consultation.
            Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Consulta/Procedimiento", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then TextBox2.Focus()

        If tecla = 42 And TextBox24.ReadOnly = False Then
            ' The condition search adds the PORCENTAJE column as an extra visible column labelled
            ' "Porcentaje".
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas
                Label43.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True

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
        If cmdGrabar.Enabled = True Then
            If TextBox24.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
                Exit Sub
            End If
            ' Upper-casing before the lookup makes typed condition codes match regardless of case.
            TextBox24.Text = TextBox24.Text.ToUpper
            Label43.Text = ""
            TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            If TextBox24.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            End If
            Dim des As String = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            Label43.Text = des
            ' porcen takes the condition's PORCENTAJE value from the same row that was just
            ' validated.
            porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            ' A condition key of 2 sets TextBox13 to 1, and every other key sets it to 0.
            If TextBox24.Tag = 2 Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        ' An empty TextBox1 means the voucher has no number yet, so nothing can be printed.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
            Exit Sub
        End If
        ' Runs TextBox3's validation first so the voucher type text and Tag are current before the
        ' type is compared.
        TextBox3_Validated(Me, Nothing)

        If TextBox3.Text.Trim = "FAC" Then ImprimirComprobante()

        ' TICK and AUI vouchers both print through Imprimir_Ticket. Any other type other than FAC
        ' prints nothing.
        If TextBox3.Text.Trim = "TICK" Or TextBox3.Text.Trim = "AUI" Then 'TICKET

            'Verificamos si el usuario tiene permiso para reimprimir
            ModuloCodigo = "Reimprimir como original"
            ' Entrar_OpciondeMenu returns non-zero when the user has the "Reimprimir como
            ' original" option. Only then is the user asked, and a Yes calls actualizarImpreso for
            ' this voucher number.
            If Not sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                If MsgBox("¿Desea Reimprimir como Original?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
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
        Dim des As String

        ' Repeats until a printer name is valid or the user cancels. OK returns 1 and looks the
        ' name up again; Cancel leaves the loop with nomImpresora still empty.
        Do While nomImpresora = "" 'buscar la impresora a utilizar
            Mensaje("No ha seleccionado una impresora")
            If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = 1 Then
                ' The branch and voucher-type filters are joined in front of the IP key column, so
                ' the printer is looked up per branch, voucher type and machine IP.
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina2, EmpCodigo)
                Dim pd As PrintDocument = New PrintDocument()
                pd.PrinterSettings.PrinterName = nomImpresora
                ' A PrintDocument is used only to check that the name matches an installed
                ' printer. An invalid name is cleared so the loop asks again.
                If Not pd.PrinterSettings.IsValid Then
                    Mensaje("La impresora especificada no es válida")
                    nomImpresora = ""
                End If
                pd.Dispose()
            Else
                Exit Do
            End If
        Loop

        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")

        Else
            Dim mercol As Long
            ' RadioButton2 only sets mercol to 1 or 0. Both branches read the same collector,
            ' port, stamp number and validity dates.
            If RadioButton2.Checked = True Then
                mercol = 1
                des = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket
                ' The validity dates come back as text in day/month/year form (SQL style 103),
                ' with an empty string when the column is NULL.
                FechaValidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                timbradopc = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Desdevalidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),DESDEVALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                ' Prints the sale ticket for the voucher number in TextBox1, with the price-list
                ' description from Label39, the change in vuelto, the stamp data and the reprint
                ' flag banimpreso.
                informe.ImprimirBoletaVenta(TextBox6.Text, nomImpresora, Val(TextBox1.Text), txtNumSucursal.Tag, des, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, timbradopc, FechaValidez, Desdevalidez, UsuCodigo, mercol, "", banimpreso)
            Else
                mercol = 0
                des = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket
                FechaValidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                timbradopc = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Desdevalidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),DESDEVALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                informe.ImprimirBoletaVenta(TextBox6.Text, nomImpresora, Val(TextBox1.Text), txtNumSucursal.Tag, des, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, timbradopc, FechaValidez, Desdevalidez, UsuCodigo, mercol, "", banimpreso)
            End If

        End If

    End Sub

    Private Sub consultaproductos()
        ' Opens a product search keyed by barcode. It also shows the original code and the entry
        ' date as day/month/year text, with NULLs shown as empty.
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub

    Private Sub ConsultaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub

    Private Sub ConsultaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
        ' A Tag of 0 means no customer has been picked yet, so the customer view is blocked.
        If TextBox2.Tag > 0 Then
            consultaClientes()
        Else
            MsgBox("Debe seleccionar un cliente para visualizar sus datos...")
        End If

    End Sub

    Private Sub consultaClientes()
        Dim obj As New Cliente
        ' The Cliente form receives the customer key through its TextBox1.Tag, and its own Tag is
        ' set to 1. Its dialog result is not used, and the form is disposed after it closes.
        obj.TextBox1.Tag = TextBox2.Tag
        obj.Tag = 1
        obj.ShowDialog()
        If obj.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        obj.Dispose()

    End Sub
    Private Sub consultaFichas()
        Dim obj As New ClientesFichas
        obj.TextBox1.Tag = TextBox2.Tag
        obj.Tag = 1
        obj.ShowDialog()
        If obj.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        obj.Dispose()

    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs)
        consultaExtracto()
    End Sub

    Private Sub consultaExtracto()
        ' Opens Cliente with no customer key or Tag set, unlike consultaClientes.
        Dim obj As New Cliente
        obj.ShowDialog()
        If obj.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        obj.Dispose()

    End Sub

    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 saves only while the save button has a caption. The other function keys call their
        ' button handlers directly, with Nothing as the event arguments.
        If e.KeyCode = Keys.F1 And Me.cmdGrabar.Text <> "" Then cmdGrabar_Click(Me, Nothing)
        If e.KeyCode = Keys.F2 Then cmdImprimir_Click(Me, Nothing)
        If e.KeyCode = Keys.F3 Then ConsultaCli_Click(Me, Nothing)
        If e.KeyCode = Keys.F4 Then cmdPedido_Click(Me, Nothing)
        If e.KeyCode = Keys.F5 Then cmdImpBorrador_Click(Me, Nothing)
        If e.KeyCode = Keys.F6 Then Button1_Click(Me, Nothing)

    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' The day count allows only digits, Enter and Backspace. A '/' or '*' is not accepted
        ' here.
        Dim permitido As String = "0123456789" & Chr(13) & Chr(8)
        If InStr(permitido, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox22.Focus()
        End If
        If tecla = 0 Then e.Handled = True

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
        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                ' Adds the day count to the date in TextBox5. For example, 30 gives the date 30
                ' days later, while 0 or an empty field leaves TextBox22 unchanged. CDate raises
                ' an error if TextBox5 does not hold a date.
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If
    End Sub

    Private Sub cmdPedido_Click(sender As Object, e As EventArgs) Handles cmdPedido.Click
        If TextBox2.Tag > 0 Then
            consultaFichas()
        Else
            MsgBox("Debe seleccionar un cliente para visualizar sus datos...")
        End If


    End Sub

    Private Sub ImprimirPedido()
        Dim fmen = New frmMensaje
        fmen.lblMensaje.Text = "Desea imprimir el Pedido"
        fmen.ShowDialog()
        ' Only a Yes in the confirmation dialog prints. Any other result just disposes the dialog.
        If fmen.DialogResult = Windows.Forms.DialogResult.Yes Then

            Dim impresoraPedido As String = ""
            ' Looks up the key of the PED voucher type. A result of 0 means the type is not
            ' defined for this company, so no printer lookup is attempted.
            Dim coti As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)
            If coti = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
                fmen.Dispose()
                Exit Sub
            Else

                Try
                    ' Reads the detail row for the PED type, this machine's IP, the company and
                    ' the branch into the shared reader dr. If several rows come back, the printer
                    ' from the last one wins.
                    dr = sentdetpc.Ultimo(coti, IpMaquina, EmpCodigo, SucCodigo)
                    ' Read errors are dropped. If no row is read, impresoraPedido stays empty, so
                    ' the order is not printed.
                    Try
                        While dr.Read
                            impresoraPedido = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        ' Closing in Finally releases the shared reader even when a read fails, so
                        ' later uses of dr are not blocked.
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try

            End If

            ' This check only runs when the PED type exists.
            If impresoraPedido = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(impresoraPedido)

            End If
        End If
        fmen.Dispose()
    End Sub

    Private Sub ImpPedido(nomImpresora As String)
        ' An empty printer name ends here with a message, before any report is created.
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
            Exit Sub

        End If
        Mensaje("Imprimiendo comprobante")
        reporte = New Reportes.impPedido
        ' The report is filled from informe.ImpPedido, using the company, the branch, the voucher
        ' number in TextBox1 and the number of decimals.
        reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        reporte.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy, and page numbers 0 and 0 mean the whole report. The report
        ' is then closed and disposed so the shared reporte object does not keep it open.
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()

    End Sub

End Class
End Namespace
