' Drives part of a voucher form: keyboard navigation, lookups of customer, price list, driver,
' route and payment condition, per-line price discounts, and printing of orders and drafts. Each
' lookup box checks its typed number against a table through sentFuncion, puts the internal key in
' Tag and shows the description in a label. Typing '*' opens a search dialog whose choice comes
' back through the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas
' fields. Validating the payment condition loads porcen, which descuentaPrecioNeto then applies
' with the commission percent to every detVentas row. Modal yes/no forms return their answer in
' the shared sino string, and printing needs a saved voucher number in TextBox1.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the assigned customer only while cmdGrabar is enabled, captioned "&amp;Grabar", and
    ''' TxtMoneda27 holds text. An empty box shows a message and takes focus back. A typed number
    ''' with no match leaves Tag at 0 and the label blank, with no message.
    ''' </summary>
    Private Sub textbox29_Validated(sender As Object, e As EventArgs) Handles TextBox29.Validated

        If Me.cmdGrabar.Enabled = True Then

            If Me.cmdGrabar.Text = "&Grabar" And Me.TxtMoneda27.Text.Length > 0 Then

                TextBox29.Text = TextBox29.Text.ToUpper()
                Label47.Text = ""

                If TextBox29.Text <> "" Then
                    ' Validar_Tabla turns the visible NUMCLIENTE into the CODCLIENTE key; only a
                    ' key above 0 fills the name label.
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    If TextBox29.Tag > 0 Then
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If

            End If

        End If
    End Sub

    Private Sub textbox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda27.Focus()

            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub textbox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        ' StringCadena is not declared here, so the shared allowed-character set decides which
        ' keys get through; any other key becomes 0 and is swallowed below.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If

            ' ASCII 42 is '*'. The search result arrives in Campo_clave_tablas; 0 clears the key,
            ' the text and the label, and any other key reloads the number and name from CLIENTES
            ' by CODCLIENTE.
            If KeyAscii = 42 Then

                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then

                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = Campo_clave_tablas
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

                End If

                ' Marks the key handled so the '*' itself is not typed into the box.
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes precioventaneto for every detail row in up to three steps. First porcen, the
    ''' payment-condition percent, comes off precioventabruto. Next, if the row has iva above 0 and
    ''' TextBox11 holds 1, VAT is removed by dividing by (100 + poriva) / 100. Last, porcenComision
    ''' comes off. Example with canDecimales 2: a gross price of 121 with porcen 10 gives 121 -
    ''' 12.10 = 108.90. With poriva 21 that becomes 108.90 / 1.21 = 90.00, and with a commission of
    ''' 5 the result is 90.00 - 4.50 = 85.50.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        ' CDec needs TxtMoneda27 to hold a number; empty or non-numeric text raises an exception
        ' before any row is touched.
        porcenComision = CDec(TxtMoneda27.Text)
        Dim i As Integer
        If detVentas.Rows.Count > 0 Then
            Dim Iva, PrecioNeto, Total As Decimal
            Dim cantPro As Decimal
            Dim tipoproducto As Long
            Dim CodProducto As Long
            Dim IvaProducto As Boolean = True
            For i = 0 To detVentas.Rows.Count - 1
                CodProducto = detVentas.Rows(i)("codproducto")
                tipoproducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(CodProducto), EmpCodigo)
                cantPro = CDec(detVentas.Rows(i)("cantidad"))
                Total = CDec(Me.detVentas.Rows(i)("precioventabruto"))
                Iva = ((Total * porcen) / 100)  'descuenta de total
                Iva = Math.Round(Iva, canDecimales)
                ' Every pass starts again from precioventabruto, so calling this method twice
                ' gives the same net prices instead of stacking the discounts.
                detVentas.Rows(i)("precioventaneto") = detVentas.Rows(i)("precioventabruto") - Iva
                PrecioNeto = CDec(detVentas.Rows(i)("precioventaneto"))
                If detVentas.Rows(i)("iva") > 0 Then
                    If Me.TextBox11.Text = 1 Then
                        PrecioNeto = CDec(detVentas.Rows(i)("precioventaneto"))
                        Dim IvaProducto2 As Decimal = CDec(detVentas.Rows(i)("poriva"))
                        ' Each step is rounded to canDecimales, so the final net price can differ
                        ' by rounding from one unrounded calculation.
                        PrecioNeto = Math.Round(PrecioNeto / (((100 + IvaProducto2) / 100)), canDecimales)
                        detVentas.Rows(i)("precioventaneto") = PrecioNeto
                    End If
                End If
                Iva = ((PrecioNeto * porcenComision) / 100)  'descuenta de total
                Iva = Math.Round(Iva, canDecimales)


                PrecioNeto = PrecioNeto - Iva
                detVentas.Rows(i)("precioventaneto") = PrecioNeto

            Next

        End If
    End Sub

    ''' <summary>
    ''' Both colours are read again whichever picker fired, so Color1 and Color2 always hold the
    ''' current pair of colour names.
    ''' </summary>
    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' The answer is read from the dialog's TextBox19 after ShowDialog returns and before Dispose.
    ''' sino is cleared first, so closing the dialog without typing leaves it empty.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim NewForm As New frmMensajeImprimeDesc
        sino = ""
        NewForm.TextBox19.Focus()
        NewForm.ShowDialog() 'open or show it
        sino = NewForm.TextBox19.Text.Trim().ToUpper
        NewForm.Dispose()
    End Sub

    ''' <summary>
    ''' Follows the same dialog pattern with the stock warning texts. Callers read the trimmed,
    ''' upper-cased answer from sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock() 'formulario que pregunta si vende o no un producto sin tener stock disponible

        Dim NewForm As New frmMensajeSiNo
        sino = ""
        NewForm.TextBox19.Focus()
        NewForm.Text = "ADVERTENCIA"
        NewForm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        NewForm.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        NewForm.ShowDialog() 'open or show it
        sino = NewForm.TextBox19.Text.Trim().ToUpper
        NewForm.Dispose()

    End Sub
    ''' <summary>
    ''' Same sino dialog, coloured dark orange, asking whether to add bonus products for a product
    ''' already entered.
    ''' </summary>
    Private Sub bonificacion()

        Dim NewForm As New frmMensajeSiNo
        NewForm.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        NewForm.TextBox19.Focus()
        NewForm.Text = "ADVERTENCIA "
        NewForm.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        NewForm.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        NewForm.ShowDialog() 'open or show it
        sino = NewForm.TextBox19.Text.Trim().ToUpper
        NewForm.Dispose()

    End Sub

    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves to TextBox7.
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If

        ' A '*' search fills the route number, key and description only when a non-zero key comes
        ' back. Otherwise the earlier values stay, whereas the customer search clears them.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Runs only while saving is enabled. A number that is not found shows a message, and
    ''' listaprecio keeps whatever list it held before.
    ''' </summary>
    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        If Me.cmdGrabar.Enabled = True Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim Lista As String
                Lista = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = Lista
                ' The found list key is also copied into the shared listaprecio.
                listaprecio = CLng(TextBox21.Tag)
            End If
        End If


    End Sub

    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox23.Focus()
        End If

        ' The '*' search is blocked while TextBox21 is read-only. A pick sets Tag and the visible
        ' NUMLISTA, but Label39 is filled only when TextBox21_Validated runs.
        If KeyAscii = 42 And TextBox21.ReadOnly = False Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Empty text becomes "0" before the range check. Val reads the number, so "150" or "-5"
    ''' triggers the message and focus goes back, but the text is kept.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(sender As Object, e As EventArgs) Handles TxtMoneda29.Validated
        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub

    Private Sub TxtMoneda29_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TxtMoneda29_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda29.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()

            Case Keys.Left
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringCadena As Object
        ' Only digits, '/', backspace, Enter and '*' are accepted, so a decimal separator cannot
        ' be typed and percentages are whole numbers.
        StringCadena = "0123456789/" & Chr(8) & vbCr & "*"
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to TxtMoneda30.
            If KeyAscii = 13 Then
                TxtMoneda30.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda30_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs)
        Modificar()
    End Sub

    Private Sub TxtMoneda30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringCadena As Object
        ' Same character set as TxtMoneda29; Enter jumps to TxtMoneda4.
        StringCadena = "0123456789/" & Chr(8) & vbCr & "*"
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()

            Case Keys.Left
                TxtMoneda29.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Driver lookup while saving is enabled. An unknown number shows a message and pulls focus
    ''' back, and a known one shows DESCHOFER in Label41.
    ''' </summary>
    Private Sub TextBox23_Validated(sender As Object, e As EventArgs) Handles TextBox23.Validated
        If Me.cmdGrabar.Enabled = True Then
            Label41.Text = ""
            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
            Else
                Dim chofer As String
                chofer = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = chofer
            End If

        End If
    End Sub

    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox23.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        ' Searches the choferes table and, like the route box, changes the fields only when a
        ' non-zero key is chosen.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox24_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox24.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter ends with focus on TextBox4.
        If KeyAscii = 13 Then
            TextBox2.Focus()
            TextBox4.Focus()
        End If

        ' A '*' pick shows the PORCENTAJE column in the dialog but does not load porcen. porcen
        ' changes only when TextBox24_Validated runs.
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

    ''' <summary>
    ''' Runs whatever state cmdGrabar is in. When the condition is found it loads porcen through
    ''' TraeImporte; when it is not found, porcen keeps its previous value and descuentaPrecioNeto
    ''' goes on using it.
    ''' </summary>
    Private Sub TextBox24_Validated(sender As Object, e As EventArgs) Handles TextBox24.Validated
        TextBox24.Text = TextBox24.Text.ToUpper()
        Label43.Text = ""
        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        If TextBox24.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
        Else
            Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)

        End If
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ' Printing needs a saved voucher, and an empty TextBox1 means it has not been saved.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        Dim o As EventArgs
        ' The local o is never assigned, so the handler receives Nothing as its EventArgs.
        ' TextBox3 is validated again before the voucher type decides the print path.
        TextBox3_Validated(Me, o) 'verifica precio iva comprobante
        ' Both branches use the same report name. "TIK" goes through Imprimir, and any other type
        ' goes through ImprimirComprobante with cantidadLineas set to 16 first.
        If TextBox3.Text = "TIK" Then
            nombrereport = "impFacturaNuevoFormatoContinuo"
            Imprimir()
        Else
            nombrereport = "impFacturaNuevoFormatoContinuo"
            cantidadLineas = 16
            ImprimirComprobante()
        End If



    End Sub
    Private Sub consultaproductos()
        ' Product search keyed by CODIGOBARRA. ISNULL turns a missing original code into an empty
        ' string, and CONVERT style 103 shows the entry date as dd/mm/yyyy.
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", _
        "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub

    Private Sub ConsultaPro_Click(sender As Object, e As EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub

    Private Sub ConsultaCli_Click(sender As Object, e As EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub
    ''' <summary>
    ''' Opens the Cliente form modally and disposes it once it closes; the dialog result changes
    ''' nothing here.
    ''' </summary>
    Private Sub consultaClientes()

        Dim NewForm As New Cliente
        NewForm.ShowDialog() 'open or show it

        If NewForm.DialogResult = DialogResult.OK Then

        End If
        NewForm.Dispose()

    End Sub
    ''' <summary>
    ''' Opens the same Cliente form modally, exactly as consultaClientes does.
    ''' </summary>
    Private Sub consultaExtracto()

        Dim NewForm As New Cliente
        NewForm.ShowDialog() 'open or show it

        If NewForm.DialogResult = DialogResult.OK Then

        End If
        NewForm.Dispose()

    End Sub

    ''' <summary>
    ''' F1 saves only while cmdGrabar has a caption. F2 to F6 call the print, customer, order, draft
    ''' and account-extract handlers directly, each with a Nothing EventArgs.
    ''' </summary>
    Private Sub Ventas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 And Me.cmdGrabar.Text <> "" Then
            Dim o As EventArgs
            cmdGrabar_Click(Me, o)
        End If
        If e.KeyCode = Keys.F2 Then
            Dim o As EventArgs
            cmdImprimir_Click(Me, o)
        End If
        If e.KeyCode = Keys.F3 Then
            Dim o As EventArgs
            ConsultaCli_Click(Me, o)
        End If
        If e.KeyCode = Keys.F4 Then
            Dim o As EventArgs
            cmdPedido_Click(Me, o)
        End If
        If e.KeyCode = Keys.F5 Then
            Dim o As EventArgs
            cmdImpBorrador_Click(Me, o)
        End If

        If e.KeyCode = Keys.F6 Then
            Dim o As EventArgs
            Button1_Click(Me, o)
        End If
    End Sub

    Private Sub TextBox26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringCadena As Object
        ' Only digits, Enter and backspace are allowed, so the field holds a whole number of days.
        StringCadena = "0123456789" & vbCr & Chr(8)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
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

    ''' <summary>
    ''' Sets the due date in TextBox22 to the TextBox5 date plus the typed days. With 30 days, the
    ''' date 30 days after TextBox5 is used. Empty text or 0 leaves TextBox22 unchanged, and CDate
    ''' needs TextBox5 to hold a valid date.
    ''' </summary>
    Private Sub TextBox26_Validated(sender As Object, e As EventArgs) Handles TextBox26.Validated

        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If

    End Sub

    Private Sub cmdPedido_Click(sender As Object, e As EventArgs) Handles cmdPedido.Click

        ' Same saved-voucher rule as the other print buttons.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        ImprimirPedido()

    End Sub
    ''' <summary>
    ''' Printing starts only on a Yes from frmMensaje. The "PED" voucher type is resolved to its key
    ''' first, and a key of 0 reports that no order type is set up and skips the printer lookup. The
    ''' dialog is disposed whatever the answer.
    ''' </summary>
    Private Sub ImprimirPedido()

        Dim objPedidos As New frmMensaje

        objPedidos.lblMensaje.Text = "Desea imprimir el Pedido"
        objPedidos.ShowDialog()
        If objPedidos.DialogResult = DialogResult.Yes Then


            Dim codPresupuesto As Long
            codPresupuesto = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)
            nomImpresora = ""
            If codPresupuesto = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else
                Try
                    ' The printer is chosen by voucher type, machine IP, company and branch. Each
                    ' row read overwrites nomImpresora, so the last row returned wins. Any
                    ' exception from the query or the read is caught and reported.
                    dr = sentdetpc.Ultimo(codPresupuesto, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        Do While dr.Read()
                            nomImpresora = dr("impresora")
                        Loop
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    nomImpresora = ""
                    Mensaje(ex.Message)
                End Try
            End If
            ' nomImpresora is cleared before the lookup, so if no row was read it is empty.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(nomImpresora)
            End If
        End If
        objPedidos.Dispose()
    End Sub
    ''' <summary>
    ''' Guards again against an empty printer name, then loads the impPedido report with the data
    ''' for the voucher number in TextBox1 and sends one uncollated copy. Start and end pages of 0
    ''' mean every page.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)

        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
        Else
            Mensaje("Imprimiendo comprobante")
            ' The shared reporte field is replaced by a new report on each print.
            reporte = New Reportes.impPedido

            reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)

        End If

    End Sub

    ''' <summary>
    ''' Empty text becomes "0". A negative value, or one above the shared comision maximum, shows a
    ''' message and returns focus, but the text is kept. With comision 10, typing 12 triggers the
    ''' second message.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(sender As Object, e As EventArgs) Handles TxtMoneda30.Validated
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
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        imprimirBorrador()
    End Sub
    Private Sub imprimirBorrador()

        ' The draft opens in a new maximized VerInformes viewer with its group tree hidden. Show
        ' is not modal, so the form stays usable while the draft is open.
        Ver = New VerInformes
        reporte = New Reportes.infFacturaBorrador
        reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Sets promediocomision to the plain average of the Porcencomi column, rounded to 2 decimals.
    ''' Example: 5, 10 and 12 give 27 / 3 = 9.00. It needs at least one detail row.
    ''' </summary>
    Private Sub CalculaPromedioComision()

        promediocomision = 0
        Dim suma As Decimal = 0
        ' The loop counts from 1 and indexes with i - 1, so it covers rows 0 to Count - 1.
        For i As Integer = 1 To detVentas.Rows.Count
            suma = suma + detVentas.Rows(i - 1)("Porcencomi")
        Next
        promediocomision = Math.Round((suma / detVentas.Rows.Count), 2)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        Dim objExtracto As New RangoExtractoCuentaParaClientes
        ' The customer number in TextBox2 fills both ends of the range, so the extract covers only
        ' this customer.
        objExtracto.TextBox1.Text = TextBox2.Text
        objExtracto.TextBox2.Text = TextBox2.Text
        Dim o As EventArgs
        ' The extract form's Validated handlers are called directly so its lookups are filled
        ' before the dialog is shown.
        objExtracto.TextBox1_Validated(objExtracto, o)
        objExtracto.TextBoX2_Validated(objExtracto, o)
        objExtracto.ShowDialog()

        objExtracto.Dispose()

    End Sub

    Private Sub Opciones(sender As Object, e As KeyEventArgs)
        ' F9 runs the same product search as the ConsultaPro button.
        If e.KeyCode = Keys.F9 Then
            ConsultaPro_Click(sender, e)
        End If
    End Sub

End Class
End Namespace
