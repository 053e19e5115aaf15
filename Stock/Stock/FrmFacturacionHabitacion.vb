' Builds and saves the sale for a finished room stay, with one charge line for the room and one
' line per consumed product, then optionally prints a ticket or a fiscal invoice. The caller must
' call SetDatosFacturacion and SetDatosCaja before showing the form, because Load checks the
' values they store and the save handler passes them to SentVentas.Ventas.InsertarVentaMotel. Load
' loads the invoice settings and the default customer, builds _detallesVenta and fills the tax
' labels. The save button re-checks the customer and the room total, checks that the payment rows
' add up to the invoice total, saves, reads back the real sale number and offers to print.
' _detallesVenta, _formasCobro and the cached totals are shared by every step and are rebuilt
' whenever the room total changes.
Imports SentVentas

Namespace Stock
    Partial Public Class FrmFacturacionHabitacion

        ''' <summary>
        ''' Cash box, box opening and cashier codes, set only through SetDatosCaja; the save handler
        ''' refuses to save while the box or opening code is zero or below.
        ''' </summary>
        Private _numCaja As Long
        Private _codApertura As Long
        Private _codCobrador As Long
        Private sentFuncion As New Funcion.Funcion
        Private sentVentas As New SentVentas.Ventas
        ''' <summary>
        ''' Values copied in by SetDatosFacturacion. Load rejects a stay, room, currency, receipt
        ''' type or grand total of zero or below.
        ''' </summary>
        Private _codigoEstadia As Long
        Private _codigoHabitacion As Long
        Private _esTicket As Boolean = False
        Private _totalHabitacion As Decimal
        Private _totalConsumos As Decimal
        Private _totalGeneral As Decimal
        Private _detalleConsumo As DataTable
        Private _detallesVenta As DataTable
        Private _formasCobro As DataTable
        Private _codCliente As Long
        Private _codMoneda As Long
        Private _cotizacion1 As Decimal
        Private _cotizacion2 As Decimal
        Private _codComprobante As Long
        Private _codVendedor As Long
        Private _codCondicion As Long
        Private _codLista As Long
        ''' <summary>
        ''' Sent unchanged to InsertarVentaMotel as the price type; nothing in this form changes it.
        ''' </summary>
        Private _tipoPrecio As Long = 2
        ''' <summary>
        ''' Invoice settings filled by CargarConfiguracionFactura. For a ticket the establishment
        ''' code and issue point stay empty.
        ''' </summary>
        Private _numSucursalPertenece As String = ""
        Private _puntoExpedicion As String = ""
        Private _codigoEstablecimiento As String = ""
        Private _nroTimbrado As String = ""
        Private _inicioValidezTimbrado As String = ""
        ''' <summary>
        ''' Stays 0 until InsertarVentaMotel returns a positive code; the caller reads it through
        ''' CodVentaGenerada after the dialog closes.
        ''' </summary>
        Private _codVentaGenerada As Long = 0
        ''' <summary>
        ''' True while Load fills the screen, so txtRucCi_Validated does not start a customer search
        ''' on text that Load itself sets.
        ''' </summary>
        Private cargando As Boolean = False
        ''' <summary>
        ''' Optional callback from the caller that returns the room charge at this moment. When it
        ''' is set, the save handler compares its result with the stored room total and rebuilds the
        ''' sale lines if the charge has changed.
        ''' </summary>
        Public ObtenerTotalHabitacionActual As Func(Of Decimal)

        ''' <summary>
        ''' Code of the saved sale, or 0 if nothing has been saved, for example after Cancel or a
        ''' failed save.
        ''' </summary>
        Public ReadOnly Property CodVentaGenerada As Long
            Get
                Return _codVentaGenerada
            End Get
        End Property


        ''' <summary>
        ''' Stores the invoice data before the form loads. The consumption table is copied, so later
        ''' changes to the caller's table do not reach this form. A Nothing table becomes an empty
        ''' one. The payment rows are converted last because PrepararFormasCobro stamps every row
        ''' with the currency and exchange rates stored just above.
        ''' </summary>
        Public Sub SetDatosFacturacion(ByVal codigoEstadia As Long, ByVal codigoHabitacion As Long, ByVal totalHabitacion As Decimal, ByVal totalConsumos As Decimal, ByVal totalGeneral As Decimal, ByVal detalleConsumo As DataTable, ByVal formasCobro As DataTable, ByVal codMoneda As Long, ByVal cotizacion1 As Decimal, ByVal cotizacion2 As Decimal, ByVal codComprobante As Long, ByVal esTicket As Boolean)


            _codigoEstadia = codigoEstadia
            _codigoHabitacion = codigoHabitacion
            _totalHabitacion = totalHabitacion
            _totalConsumos = totalConsumos
            _totalGeneral = totalGeneral
            _codMoneda = codMoneda
            _cotizacion1 = cotizacion1
            _cotizacion2 = cotizacion2
            _codComprobante = codComprobante
            _esTicket = esTicket

            ' An empty DataTable has no rows, so PrepararDetalleVenta adds only the room line for
            ' it.
            If detalleConsumo IsNot Nothing Then
                _detalleConsumo = detalleConsumo.Copy()
            Else
                _detalleConsumo = New DataTable()
            End If

            ' Must stay after the _codMoneda and _cotizacion assignments, or the payment rows
            ' would carry the previous values.
            PrepararFormasCobro(formasCobro)
        End Sub

        ''' <summary>
        ''' Any check that fails throws into the Catch block, which shows the message and closes the
        ''' form. If CargarConfiguracionFactura returns False it has already shown its own warning,
        ''' so Load only closes.
        ''' </summary>
        Private Sub FrmFacturacionHabitacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            ' Poner la fecha actual del sistema
            TextBox5.Text = ""
            If TextBox5.Text = "" Then
                ' The receipt date comes from the server clock, not the workstation clock, and is
                ' later passed to InsertarVentaMotel through CDate.
                TextBox5.Text = sentFuncion.FunFechaServidor
            End If

            Try
                ' Set before any control is filled, so setting txtRucCi.Text inside CargarCliente
                ' does not start a second customer search.
                cargando = True
                ' These checks run here and not in SetDatosFacturacion, so a caller that never
                ' called the setter gets a message instead of an empty invoice.
                If _codigoEstadia <= 0 Then
                    Throw New Exception("No se recibió una estadía válida.")
                End If

                If _codigoHabitacion <= 0 Then
                    Throw New Exception("No se recibió una habitación válida.")
                End If

                If _codMoneda <= 0 Then
                    Throw New Exception("No se recibió una moneda válida.")
                End If

                If _totalGeneral <= 0 Then
                    Throw New Exception("El total de la cuenta debe ser mayor a cero.")
                End If

                If _codComprobante <= 0 Then
                    Throw New Exception("No se recibió un tipo de comprobante válido.")
                End If

                ' Limpiar pantalla antes de cargar los datos
                txtNumeroFactura.Text = ""
                ' Clears values that the form designer may have left, before the invoice settings
                ' and totals are written.
                txtRucCi.Text = ""
                txtNombreRazonSocial.Text = ""
                lblSubtotal.Text = "0"
                lblIva5.Text = "0"
                lblIva10.Text = "0"
                lblTotalIva.Text = "0"
                lblTotalPagar.Text = "0"


                ' Invoice settings and the customer are loaded before the sale lines. A
                ' configuration gap then closes the form before any product lookups run.
                If Not CargarConfiguracionFactura() Then
                    Close()
                    Exit Sub
                End If

                ' Throws if the sale lines do not add up to _totalGeneral, so the labels below are
                ' never filled from a mismatched detail.
                PrepararDetalleVenta()
                ActualizarTotalesPantalla()

                ' Also reset in the Catch block; otherwise a failed Load would leave the customer
                ' search switched off.
                cargando = False
            Catch ex As Exception
                cargando = False
                MessageBox.Show("No se pudo preparar la factura." & vbCrLf & vbCrLf & ex.Message, "Facturación de Habitación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Close()
            End Try
        End Sub

        Private Sub FrmFacturacionHabitacion_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
            ' Clears any selection in the invoice number box and puts the cursor in the RUC/CI
            ' box, so the cashier can type a customer document right away.
            txtNumeroFactura.SelectionStart = 0
            txtNumeroFactura.SelectionLength = 0

            ActiveControl = txtRucCi
            txtRucCi.Focus()
            txtRucCi.SelectAll()
        End Sub

        ''' <summary>
        ''' Rebuilds the payment table with a fixed schema, whatever columns the source table has.
        ''' The source must contain Linea, CodFormaCobro, FormaCobro and Importe. Currency and
        ''' exchange rates are not read from the source; the invoice's own values are written
        ''' instead.
        ''' </summary>
        Private Sub PrepararFormasCobro(ByVal dtOrigen As DataTable)
            ' A new table each call, so calling SetDatosFacturacion again replaces the payment
            ' rows instead of adding to them.
            _formasCobro = New DataTable("FormasCobro")

            Dim colLinea As New DataColumn("Linea", GetType(Integer))
            Dim colCodFormaCobro As New DataColumn("CodFormaCobro", GetType(Long))
            Dim colFormaCobro As New DataColumn("FormaCobro", GetType(String))
            Dim colImporte As New DataColumn("Importe", GetType(Decimal))
            Dim colCodMoneda As New DataColumn("CodMoneda", GetType(Long))
            Dim colCotizacion1 As New DataColumn("Cotizacion1", GetType(Decimal))
            Dim colCotizacion2 As New DataColumn("Cotizacion2", GetType(Decimal))

            _formasCobro.Columns.Add(colLinea)
            _formasCobro.Columns.Add(colCodFormaCobro)
            _formasCobro.Columns.Add(colFormaCobro)
            _formasCobro.Columns.Add(colImporte)
            _formasCobro.Columns.Add(colCodMoneda)
            _formasCobro.Columns.Add(colCotizacion1)
            _formasCobro.Columns.Add(colCotizacion2)

            ' Línea única
            _formasCobro.PrimaryKey = New DataColumn() {_formasCobro.Columns("Linea")}

            ' With no source the table keeps its columns and no rows, so ObtenerTotalFormasCobro
            ' returns 0 and the save handler reports a mismatch.
            If dtOrigen Is Nothing Then
                Exit Sub
            End If

            Dim dr As DataRow
            ' Because Linea is the primary key, two source rows with the same Linea make Rows.Add
            ' throw a ConstraintException.
            For Each dr In dtOrigen.Rows
                Dim aux As DataRow = _formasCobro.NewRow()
                aux("Linea") = CInt(dr("Linea"))
                aux("CodFormaCobro") = CLng(dr("CodFormaCobro"))
                ' The payment name is trimmed; the numeric columns are converted with CInt, CLng
                ' and CDec, which throw if a value is DBNull.
                aux("FormaCobro") = dr("FormaCobro").ToString().Trim()
                aux("Importe") = CDec(dr("Importe"))
                aux("CodMoneda") = _codMoneda
                aux("Cotizacion1") = _cotizacion1
                aux("Cotizacion2") = _cotizacion2
                _formasCobro.Rows.Add(aux)
            Next
        End Sub

        ''' <summary>
        ''' Loads the invoice settings in a fixed order: default customer, cash payment condition,
        ''' branch number, establishment and issue point (for invoices only), the DETPC row for this
        ''' branch, receipt type and machine, then the authorization stamp, the number preview and
        ''' the customer. It stops at the first gap, shows a warning and returns False, and Load
        ''' then closes the form.
        ''' </summary>
        Private Function CargarConfiguracionFactura() As Boolean
            ' The default customer is read from VENTASCONFIG row 1 of the current company. It is
            ' replaced later if the cashier looks up another document.
            _codCliente = sentFuncion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CODCONFIG", "1", Principal.EmpCodigo)

            If _codCliente <= 0 Then
                MessageBox.Show("No existe un cliente predeterminado configurado en VENTASCONFIG.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' The cash payment condition is looked up first by the number "CON". If that returns
            ' nothing, a second lookup by the description "CONTADO" is tried.
            _codCondicion = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", "CON", Principal.EmpCodigo)

            If _codCondicion <= 0 Then
                _codCondicion = sentFuncion.Buscar_Contado("CODCONDICION", "CONDICIONPAGO", "DESCONDICION", "CONTADO", Principal.EmpCodigo)
            End If

            If _codCondicion <= 0 Then
                MessageBox.Show("No se encontró la condición de pago CONTADO.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' The number printed on the invoice belongs to the parent branch when one is set.
            ' Otherwise it belongs to the current branch: a NULL parent becomes 0 and falls back
            ' to Principal.SucCodigo.
            Dim codSucursalPertenece As Long = sentFuncion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE,0)", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            If codSucursalPertenece <= 0 Then
                codSucursalPertenece = Principal.SucCodigo
            End If

            _numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece.ToString(), Principal.EmpCodigo).ToString().Trim()

            If _numSucursalPertenece = "" Then
                MessageBox.Show("No se pudo determinar el número de sucursal para la factura.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' A fiscal invoice needs both the establishment code and the issue point, because
            ' CargarNumeroFacturaPrevio puts them in front of the number. A ticket clears both and
            ' uses a plain number.
            If Not _esTicket Then
                _puntoExpedicion = Principal.PuntoExpedicion2.Trim()

                If _puntoExpedicion = "" Then
                    MessageBox.Show("No se pudo determinar el punto de expedición.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If

                _codigoEstablecimiento = Principal.CodigoEstablecimiento.Trim()

                If _codigoEstablecimiento = "" Then
                    MessageBox.Show("No se pudo determinar el código de establecimiento.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            Else
                _codigoEstablecimiento = ""
                _puntoExpedicion = ""
            End If

            ' Counts DETPC rows for this company, branch, receipt type and machine IP. Single
            ' quotes in the IP are doubled because the value is placed inside a SQL string
            ' literal.
            Dim sqlDetpc As String =
    "SELECT COUNT(*) " &
    "FROM DETPC " &
    "WHERE CODEMPRESA = " & Principal.EmpCodigo &
    " AND CODSUCURSAL = " & Principal.SucCodigo &
    " AND CODCOMPROBANTE = " & _codComprobante &
    " AND IP = '" & Principal.IpMaquina.Replace("'", "''") & "'"

            ' A NULL or unreadable result leaves the count at 0, which is treated as having no
            ' configuration.
            Dim resultadoDetpc As Object = sentFuncion.ExecuteScalar(sqlDetpc)

            Dim cantidadDetpc As Integer = 0
            If resultadoDetpc IsNot Nothing AndAlso Not resultadoDetpc Is DBNull.Value Then
                Integer.TryParse(resultadoDetpc.ToString(), cantidadDetpc)
            End If

            ' Without a DETPC row there is no numbering range, authorization stamp or printer. The
            ' form stops here and names the receipt type by its number, or by its code if the
            ' number is empty.
            If cantidadDetpc <= 0 Then
                Dim descComprobante As String = ""

                descComprobante = sentFuncion.Descripcion_Tabla(
        "RTRIM(ISNULL(NUMTIPOCOMPRO,''))",
        "TIPOCOMPROBANTE",
        "CODCOMPROBANTE",
        _codComprobante.ToString(),
        Principal.EmpCodigo).ToString().Trim()

                If descComprobante = "" Then
                    descComprobante = _codComprobante.ToString()
                End If

                MessageBox.Show(
        "El tipo de comprobante " & descComprobante & " no posee una configuración en DETPC para esta sucursal y equipo." & vbCrLf & vbCrLf &
        "Debe configurar primeramente el rango del comprobante antes de continuar.",
        "Configuración de comprobante",
        MessageBoxButtons.OK,
        MessageBoxIcon.Warning)

                Return False
            End If
            ' =====================================
            ' Cargar datos de DETPC para el timbrado
            ' =====================================
            _nroTimbrado = sentFuncion.Descripcion_Tabla(
    "ISNULL(NROTIMBRADO,'')",
    "DETPC",
    "CODSUCURSAL = " & Principal.SucCodigo &
    " AND CODCOMPROBANTE = " & _codComprobante &
    " AND IP",
    Principal.IpMaquina,
    Principal.EmpCodigo).ToString().Trim()

            ' The stamp lookup above passes the branch and receipt-type conditions ahead of the IP
            ' column together with Principal.IpMaquina, the same filter as the count query. A NULL
            ' stamp becomes an empty string and stops the invoice.
            If _nroTimbrado = "" Then
                MessageBox.Show(
        "El comprobante no posee un timbrado configurado para esta máquina.",
        "Facturación",
        MessageBoxButtons.OK,
        MessageBoxIcon.Warning)

                Return False
            End If

            ' The start date of the stamp is read with the same DETPC filter and is later passed
            ' to InsertarVentaMotel as a string. An empty value stops the invoice, as an empty
            ' stamp does.
            _inicioValidezTimbrado = sentFuncion.Descripcion_Tabla(
    "ISNULL(INICIOVALIDEZTIMBRADO,'')",
    "DETPC",
    "CODSUCURSAL = " & Principal.SucCodigo &
    " AND CODCOMPROBANTE = " & _codComprobante &
    " AND IP",
    Principal.IpMaquina,
    Principal.EmpCodigo).ToString().Trim()

            If _inicioValidezTimbrado = "" Then
                MessageBox.Show(
        "El comprobante no posee una fecha de inicio de timbrado configurado para esta máquina.",
        "Facturación",
        MessageBoxButtons.OK,
        MessageBoxIcon.Warning)

                Return False
            End If

            ' Called only after the establishment code and issue point are known, because the
            ' fiscal number is built from them.
            CargarNumeroFacturaPrevio()

            ' A default customer without a name, salesman or price list stops the invoice, even
            ' though the cashier could pick another customer later.
            If Not CargarCliente(_codCliente) Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Shows the expected next number as a preview only. After saving, the save handler
        ''' replaces it with the NUMVENTA the database actually stored.
        ''' </summary>
        Private Sub CargarNumeroFacturaPrevio()

            Try

                ' ULTIMO is the last number used in this DETPC range; a NULL value becomes 0.
                Dim ultimo As String =
        sentFuncion.Descripcion_Tabla(
            "ISNULL(ULTIMO,0)",
            "DETPC",
            "CODSUCURSAL = " & Principal.SucCodigo &
            " AND CODCOMPROBANTE = " & _codComprobante &
            " AND IP",
            Principal.IpMaquina,
            Principal.EmpCodigo).ToString().Trim()

                ' If the value does not parse, r stays 0 and the preview shows 1.
                Dim r As Long = 0
                Long.TryParse(ultimo, r)

                ' For example, with ULTIMO 41, establishment "001" and issue point "002", a fiscal
                ' invoice shows "0010020000042" and a ticket shows "42".
                Dim siguienteNumero As Long = r + 1

                If _esTicket Then

                    ' TICKET
                    txtNumeroFactura.Text = siguienteNumero.ToString()

                Else

                    ' FACTURA FISCAL
                    txtNumeroFactura.Text =
                _codigoEstablecimiento &
                _puntoExpedicion &
                siguienteNumero.ToString().PadLeft(7, "0"c)

                End If

            Catch

                ' If any lookup fails, a placeholder is shown and the number is left for the save
                ' to assign.
                txtNumeroFactura.Text = "A GENERAR"

            End Try

        End Sub

        ''' <summary>
        ''' Loads one customer by code and checks that it has a name, a salesman and a price list.
        ''' The fields are assigned only after all three checks pass, so a customer that fails keeps
        ''' the previously loaded customer in place. Returns False for a code of zero or below
        ''' without showing a message.
        ''' </summary>
        Private Function CargarCliente(ByVal codCliente As Long) As Boolean
            If codCliente <= 0 Then
                Return False
            End If

            ' The name is built as surname, a space, then first name. LTRIM removes the leading
            ' space when there is no surname; NULL parts become empty strings.
            Dim nombre As String = sentFuncion.Descripcion_Tabla(
                "LTRIM(ISNULL(RTRIM(APELLIDO),'') + ' ' + ISNULL(RTRIM(NOMBRE),''))", "CLIENTES", "CODCLIENTE", codCliente.ToString(), Principal.EmpCodigo).ToString().Trim()
            Dim ruc As String = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(RUC,''))", "CLIENTES", "CODCLIENTE", codCliente.ToString(), Principal.EmpCodigo).ToString().Trim()
            Dim numCedula As String = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(NUMCEDULA,''))", "CLIENTES", "CODCLIENTE", codCliente.ToString(), Principal.EmpCodigo).ToString().Trim()
            ' NULL salesman or price-list codes become 0, which the checks below reject.
            Dim codVendedor As Long = sentFuncion.Validar_Tabla("ISNULL(CODVENDEDOR,0)", "CLIENTES", "CODCLIENTE", codCliente.ToString(), Principal.EmpCodigo)
            Dim codLista As Long = sentFuncion.Validar_Tabla("ISNULL(CODLISTA,0)", "CLIENTES", "CODCLIENTE", codCliente.ToString(), Principal.EmpCodigo)

            ' These warnings use the title "Cliente", so the cashier can tell them apart from the
            ' invoice-setting warnings.
            If nombre = "" Then
                MessageBox.Show("El cliente seleccionado no posee nombre o razón social.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If codVendedor <= 0 Then
                MessageBox.Show("El cliente seleccionado no posee vendedor asignado.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If codLista <= 0 Then
                MessageBox.Show("El cliente seleccionado no posee lista de precios asignada.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' The salesman and price list come from the customer record and are passed to
            ' InsertarVentaMotel as they are.
            _codCliente = codCliente
            _codVendedor = codVendedor
            _codLista = codLista
            txtNombreRazonSocial.Text = nombre

            ' The RUC is shown when present; otherwise the identity card number is shown, which
            ' may be empty.
            If ruc <> "" Then
                txtRucCi.Text = ruc
            Else
                txtRucCi.Text = numCedula
            End If

            Return True
        End Function

        ''' <summary>
        ''' Opens the counter-customer dialog with the current document already filled in. On OK,
        ''' the document chosen in the dialog is copied back and the Validated handler runs the
        ''' silent document search to load that customer. On cancel, only the focus returns to the
        ''' document box.
        ''' </summary>
        Public Sub CargarCliente()
            Dim f As New ClienteMostrador
            Dim Fun As New Funcion.Funcion
            ' Reset before the dialog opens, so a key left over from an earlier search is not read
            ' as a new selection.
            MdBuscador.Campo_clave_tablas = 0

            f.TextBox2.Text = txtRucCi.Text
            f.TextBox4.Focus()
            f.ShowDialog()

            ' The Validated handler ignores its EventArgs, so Nothing is enough here.
            Dim e As EventArgs = Nothing
            If f.DialogResult = DialogResult.OK Then
                ' Asignar el RUC a nuestra caja de texto
                txtRucCi.Text = f.TextBox2.Text.Trim
                ' Ejecutar el evento Validated para que cargue el cliente
                txtRucCi_Validated(Me, e)
            Else
                ' Enfocar en nuestra caja de texto
                txtRucCi.Focus()
            End If

            ' The dialog is disposed only after its TextBox2 has been read.
            f.Dispose()

        End Sub

        ''' <summary>
        ''' Finds a customer whose RUC or identity card number equals the typed document and loads
        ''' it with CargarCliente. The return value tells the save handler whether a valid customer
        ''' is in place. mostrarMensaje is True for Enter and for the save button, so the cashier is
        ''' told when nothing matches; the Validated event searches without a message.
        ''' </summary>
        Private Function BuscarClientePorDocumento(ByVal mostrarMensaje As Boolean) As Boolean
            Dim documentoTexto As String = txtRucCi.Text.Trim()

            ' With a blank document the customer already loaded stays, usually the default
            ' customer, and the result depends only on its code being set.
            If documentoTexto = "" Then
                Return _codCliente > 0
            End If

            ' Quotes are doubled because the document is placed inside SQL string literals.
            documentoTexto = documentoTexto.Replace("'", "''")

            ' ISNULL(MAX(...),0) always returns one value: 0 when nothing matches, and the highest
            ' client code when several clients share the same document.
            Dim sql As String =
        "SELECT ISNULL(MAX(CODCLIENTE),0) " &
        "FROM CLIENTES " &
        "WHERE CODEMPRESA = " & Principal.EmpCodigo &
        " AND (RTRIM(ISNULL(RUC,'')) = '" & documentoTexto & "'" &
        " OR RTRIM(ISNULL(NUMCEDULA,'')) = '" & documentoTexto & "')"

            Dim resultado As Object = sentFuncion.ExecuteScalar(sql)

            Dim codCliente As Long = 0
            If resultado IsNot Nothing AndAlso resultado IsNot DBNull.Value Then
                Long.TryParse(resultado.ToString(), codCliente)
            End If

            ' A failed search does not clear the customer loaded before, but it does return False,
            ' so the save stops.
            If codCliente <= 0 Then
                If mostrarMensaje Then
                    MessageBox.Show("No se encontró un cliente con el RUC o Cédula ingresado.", "Cliente", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtRucCi.Focus()
                    txtRucCi.SelectAll()
                End If

                Return False
            End If

            ' The customer can still be rejected here if it has no name, salesman or price list.
            Return CargarCliente(codCliente)
        End Function

        Private Sub txtRucCi_Validated(sender As Object, e As EventArgs) Handles txtRucCi.Validated
            ' Skipped while Load is running; see the cargando field.
            If cargando Then
                Exit Sub
            End If

            BuscarClientePorDocumento(False)
        End Sub

        ''' <summary>
        ''' Enter runs the search with messages, and SuppressKeyPress keeps the key from reaching
        ''' the box.
        ''' </summary>
        Private Sub txtRucCi_KeyDown(sender As Object, e As KeyEventArgs) Handles txtRucCi.KeyDown
            If e.KeyCode = Keys.Enter Then
                BuscarClientePorDocumento(True)
                e.SuppressKeyPress = True
            End If
        End Sub

        ''' <summary>
        ''' Schema of the sale lines passed to InsertarVentaMotel. Column names and types must match
        ''' what that method reads.
        ''' </summary>
        Private Function CrearTablaDetalleVenta() As DataTable
            Dim dt As New DataTable("DetalleVentaMotel")
            dt.Columns.Add("CodProducto", GetType(Long))
            dt.Columns.Add("CodMoneda", GetType(Long))
            dt.Columns.Add("Cantidad", GetType(Decimal))
            dt.Columns.Add("PrecioVentaBruto", GetType(Decimal))
            dt.Columns.Add("PrecioVentaNeto", GetType(Decimal))
            dt.Columns.Add("PrecioVentaLista", GetType(Decimal))
            dt.Columns.Add("CostoPromedio", GetType(Decimal))
            dt.Columns.Add("UltimoCosto", GetType(Decimal))
            dt.Columns.Add("PorIva", GetType(Decimal))
            dt.Columns.Add("PorDesc", GetType(Decimal))
            dt.Columns.Add("PorcenComi", GetType(Decimal))
            dt.Columns.Add("Descripcion", GetType(String))
            dt.Columns.Add("TipoMotel", GetType(Integer))
            dt.Columns.Add("CodSucursalStock", GetType(Long))
            Return dt
        End Function

        ''' <summary>
        ''' Rebuilds the sale lines from scratch: one line for the room, then one per consumed
        ''' product. Because the table is recreated on each call, the rebuild after a room-total
        ''' change does not duplicate lines. Throws on any configuration gap or if the lines do not
        ''' add up to _totalGeneral; Load and the save handler both catch the exception.
        ''' </summary>
        Private Sub PrepararDetalleVenta()
            _detallesVenta = CrearTablaDetalleVenta()

            ' The room line is added only when the room charge is above zero, so a stay billed
            ' only for consumption has no room line.
            If _totalHabitacion > 0 Then
                ' The product billed for the room comes from HABITACION.CODPRODUCTO; a NULL value
                ' becomes 0 and stops the invoice.
                Dim codProductoHabitacion As Long = sentFuncion.Validar_Tabla("ISNULL(CODPRODUCTO,0)", "HABITACION", "CODHABITACION", _codigoHabitacion.ToString(), Principal.EmpCodigo)

                If codProductoHabitacion <= 0 Then
                    Throw New Exception("La habitación no posee un producto asociado." & vbCrLf & "Configure HABITACION.CODPRODUCTO antes de facturar.")
                End If

                ' Quantity 1 at the whole room charge. TipoMotel and stock branch are 0, and the
                ' empty description makes AgregarLineaDetalleVenta use the product's own name.
                AgregarLineaDetalleVenta(codProductoHabitacion, 1, _totalHabitacion, 0, 0, "")
            End If

            If _detalleConsumo IsNot Nothing Then
                For Each dr As DataRow In _detalleConsumo.Rows
                    Dim codProducto As Long = CLng(dr("CodProducto"))
                    Dim cantidad As Decimal = CDec(dr("Cantidad"))
                    Dim precio As Decimal = CDec(dr("Precio"))
                    Dim codSucursalStock As Long = CLng(dr("CodSucursalStock"))
                    Dim descripcion As String = dr("Descripcion").ToString().Trim()

                    ' Rows with a quantity of zero or below are skipped without an error. Their
                    ' amounts are then missing from the detail total checked at the end.
                    If cantidad <= 0 Then
                        Continue For
                    End If

                    If codSucursalStock <= 0 Then
                        Throw New Exception("El producto " & descripcion & " no posee sucursal de stock.")
                    End If

                    ' Each consumed product needs a stock branch whose TIPOMOTEL is 2, 3 or 4. Any
                    ' other value, NULL included since it becomes 0, stops the invoice and names
                    ' the product.
                    Dim tipoMotel As Integer = CInt(sentFuncion.Validar_Tabla("ISNULL(TIPOMOTEL,0)", "SUCURSAL", "CODSUCURSAL", codSucursalStock.ToString(), Principal.EmpCodigo))
                    Select Case tipoMotel
                        Case 2, 3, 4
                        Case Else
                            Throw New Exception("La sucursal de stock del producto " & descripcion & " no posee un TIPOMOTEL válido.")
                    End Select

                    AgregarLineaDetalleVenta(codProducto, cantidad, precio, tipoMotel, codSucursalStock, descripcion)
                Next
            End If

            ' For example, a room at 150,000 plus two drinks at 10,000 gives 170,000. That must be
            ' within 0.01 of _totalGeneral, or the invoice is refused and both figures are shown.
            Dim totalDetalle As Decimal = ObtenerTotalDetalleVenta()
            If Math.Abs(totalDetalle - _totalGeneral) > 0.01D Then
                Throw New Exception("El detalle de la venta no coincide con el total de la cuenta." & vbCrLf & "Detalle: " & FormatearImporte(totalDetalle) & " Gs." & vbCrLf & "Cuenta: " & FormatearImporte(_totalGeneral) & " Gs.")
            End If
        End Sub

        ''' <summary>
        ''' Adds one sale line with the product's currency, costs and VAT rate read from
        ''' SentVentas.Ventas.ProductoDatos. precioBruto is the VAT-inclusive unit price. A
        ''' non-empty descripcionForzada replaces the product name, and the line is written with no
        ''' discount and no commission.
        ''' </summary>
        Private Sub AgregarLineaDetalleVenta(ByVal codProducto As Long, ByVal cantidad As Decimal, ByVal precioBruto As Decimal, ByVal tipoMotel As Integer, ByVal codSucursalStock As Long, ByVal descripcionForzada As String)
            ' Throws when the product returns no row, which aborts the whole detail build.
            Dim dtDatos As DataTable = sentVentas.ProductoDatos(codProducto)
            If dtDatos Is Nothing OrElse dtDatos.Rows.Count = 0 Then
                Throw New Exception("No se pudieron recuperar los datos del producto " & codProducto.ToString() & ".")
            End If

            Dim dr As DataRow = dtDatos.Rows(0)

            ' The consumption description, when given, takes the place of the catalog name.
            Dim descripcionProducto As String = dr("DESPRODUCTO").ToString().Trim()
            If descripcionForzada.Trim() <> "" Then
                descripcionProducto = descripcionForzada.Trim()
            End If

            ' A product without its own currency, NULL or 0, takes the invoice currency.
            Dim codMoneda As Long = 0
            If Not IsDBNull(dr("CODMONEDA")) Then
                codMoneda = CLng(dr("CODMONEDA"))
            End If

            If codMoneda <= 0 Then
                codMoneda = _codMoneda
            End If

            ' NULL cost, VAT or coefficient values are read as 0.
            Dim costoPromedio As Decimal = 0
            Dim ultimoCosto As Decimal = 0
            Dim porcentajeIva As Decimal = 0
            Dim coeficiente As Decimal = 0

            If Not IsDBNull(dr("COSTOPP")) Then
                costoPromedio = CDec(dr("COSTOPP"))
            End If

            If Not IsDBNull(dr("ULTIMOCOSTO")) Then
                ultimoCosto = CDec(dr("ULTIMOCOSTO"))
            End If

            If Not IsDBNull(dr("PORCENTAJEIVA")) Then
                porcentajeIva = CDec(dr("PORCENTAJEIVA"))
            End If

            If Not IsDBNull(dr("COHEFICIENTE")) Then
                coeficiente = CDec(dr("COHEFICIENTE"))
            End If

            Dim precioNeto As Decimal
            ' A coefficient stored on the product is used as is. If it is missing, it is derived
            ' from the rate: a rate of 10 gives 1.10, so a gross price of 110,000 gives a net
            ' price of 100,000.00. Products with no VAT keep net equal to gross.
            If porcentajeIva > 0 Then
                If coeficiente <= 0 Then
                    coeficiente = 1 + (porcentajeIva / 100)
                End If

                precioNeto = Math.Round(precioBruto / coeficiente, 2)
            Else
                precioNeto = precioBruto
            End If

            Dim rowDet As DataRow = _detallesVenta.NewRow()
            rowDet("CodProducto") = codProducto
            rowDet("CodMoneda") = codMoneda
            rowDet("Cantidad") = cantidad
            rowDet("PrecioVentaBruto") = precioBruto
            rowDet("PrecioVentaNeto") = precioNeto
            ' The list price is the charged gross price, because no discount is applied on this
            ' screen.
            rowDet("PrecioVentaLista") = precioBruto
            rowDet("CostoPromedio") = costoPromedio
            rowDet("UltimoCosto") = ultimoCosto
            rowDet("PorIva") = porcentajeIva
            rowDet("PorDesc") = 0
            rowDet("PorcenComi") = 0
            rowDet("Descripcion") = descripcionProducto
            rowDet("TipoMotel") = tipoMotel
            rowDet("CodSucursalStock") = codSucursalStock
            _detallesVenta.Rows.Add(rowDet)
        End Sub

        ''' <summary>
        ''' Sum of quantity times gross price over all sale lines, or 0 before the table exists.
        ''' Used to check the detail against _totalGeneral.
        ''' </summary>
        Private Function ObtenerTotalDetalleVenta() As Decimal
            Dim total As Decimal = 0

            If _detallesVenta Is Nothing Then
                Return total
            End If

            For Each dr As DataRow In _detallesVenta.Rows
                total += CDec(dr("Cantidad")) * CDec(dr("PrecioVentaBruto"))
            Next

            Return total
        End Function

        ''' <summary>
        ''' Fills the subtotal and tax labels from the sale lines. The gross prices include VAT, so
        ''' the tax is taken out of each base: 10% VAT is one eleventh and 5% VAT is one
        ''' twenty-first, both rounded to whole units. Lines with a rate other than 0, 5 or 10 are
        ''' not counted in any base.
        ''' </summary>
        Private Sub ActualizarTotalesPantalla()
            Dim base5 As Decimal = 0
            Dim base10 As Decimal = 0
            Dim base0 As Decimal = 0
            Dim iva5 As Decimal = 0
            Dim iva10 As Decimal = 0
            Dim totalIva As Decimal = 0
            Dim subtotal As Decimal = 0

            If _detallesVenta IsNot Nothing Then
                For Each dr As DataRow In _detallesVenta.Rows
                    Dim cantidad As Decimal = CDec(dr("Cantidad"))
                    Dim precioBruto As Decimal = CDec(dr("PrecioVentaBruto"))
                    Dim porIva As Decimal = CDec(dr("PorIva"))
                    Dim importe As Decimal = cantidad * precioBruto

                    If porIva = 0 Then
                        base0 += importe
                    ElseIf porIva = 5 Then
                        base5 += importe
                    ElseIf porIva = 10 Then
                        base10 += importe
                    End If
                Next
            End If

            If base5 > 0 Then
                ' For example, a 5% base of 105,000 gives 5,000 of tax.
                iva5 = Math.Round(base5 / 21, 0)
            End If

            If base10 > 0 Then
                ' For example, a 10% base of 110,000 gives 10,000 of tax.
                iva10 = Math.Round(base10 / 11, 0)
            End If

            totalIva = iva5 + iva10
            ' The taxable amounts without tax; exempt sales are added only when the label is
            ' written.
            subtotal = base5 + base10 - totalIva

            lblSubtotal.Text = FormatearImporte(base0 + subtotal)
            lblIva5.Text = FormatearImporte(iva5)
            lblIva10.Text = FormatearImporte(iva10)
            lblTotalIva.Text = FormatearImporte(totalIva)
            ' The total to pay shows the stored account total, not a sum of the lines. The two
            ' match within 0.01 because PrepararDetalleVenta enforces it.
            lblTotalPagar.Text = FormatearImporte(_totalGeneral)
        End Sub

        ''' <summary>
        ''' Sum of the payment amounts; a DBNull amount is skipped and adds nothing.
        ''' </summary>
        Private Function ObtenerTotalFormasCobro() As Decimal
            Dim total As Decimal = 0

            If _formasCobro Is Nothing Then
                Return total
            End If

            For Each dr As DataRow In _formasCobro.Rows
                If Not IsDBNull(dr("Importe")) Then
                    total += CDec(dr("Importe"))
                End If
            Next

            Return total
        End Function

        ''' <summary>
        ''' Before saving, checks whether the room charge from the caller's callback has changed
        ''' since the form opened. Without a callback, or with a difference of at most 0.01, nothing
        ''' changes. Otherwise the grand total, sale lines and labels are rebuilt. If the payments
        ''' no longer match the new total, the cashier is told to cancel and returns False, because
        ''' this form cannot edit the payment rows.
        ''' </summary>
        Private Function ActualizarTotalHabitacionAntesDeGuardar() As Boolean
            If ObtenerTotalHabitacionActual Is Nothing Then
                Return True
            End If

            Dim totalActualHabitacion As Decimal = ObtenerTotalHabitacionActual.Invoke()

            If Math.Abs(totalActualHabitacion - _totalHabitacion) <= 0.01D Then
                Return True
            End If

            ' For example, a room at 150,000 that is now 170,000, with 20,000 of consumption,
            ' gives a new total of 190,000. If the payments still add up to 170,000, the message
            ' below is shown.
            _totalHabitacion = totalActualHabitacion
            _totalGeneral = _totalHabitacion + _totalConsumos

            ' Can throw if the new lines do not add up. The exception goes to the save handler's
            ' Catch block.
            PrepararDetalleVenta()
            ActualizarTotalesPantalla()

            Dim totalCobrado As Decimal = ObtenerTotalFormasCobro()

            If Math.Abs(totalCobrado - _totalGeneral) > 0.01D Then
                MessageBox.Show(
            "El total de la habitación cambió mientras se preparaba la factura." & vbCrLf & vbCrLf &
            "Nuevo total: " & FormatearImporte(_totalGeneral) & " Gs." & vbCrLf &
            "Cobrado: " & FormatearImporte(totalCobrado) & " Gs." & vbCrLf & vbCrLf &
            "Cancele esta ventana y complete nuevamente el saldo en la forma de cobro.",
            "Total actualizado",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Saves the sale. In order: the button is disabled so a second click cannot save twice,
        ''' the customer is re-checked, the room charge is refreshed, payments are matched against
        ''' the total, the box and opening are checked and the cashier confirms. Every early exit
        ''' and the Catch block enable the button again. On success the dialog returns OK and the
        ''' caller can read CodVentaGenerada.
        ''' </summary>
        Private Sub btnGuardarImprimir_Click(sender As Object, e As EventArgs) Handles btnGuardarImprimir.Click
            Try
                btnGuardarImprimir.Enabled = False

                ' Runs the document search with messages again, so text edited after the last
                ' search is still applied. A blank document keeps the customer already loaded.
                If Not BuscarClientePorDocumento(True) Then
                    btnGuardarImprimir.Enabled = True
                    Exit Sub
                End If

                If Not ActualizarTotalHabitacionAntesDeGuardar() Then
                    btnGuardarImprimir.Enabled = True
                    Exit Sub
                End If

                ' The payments must equal the invoice total within 0.01. This is also checked
                ' after the room refresh, because the refresh can change _totalGeneral.
                Dim totalCobrado As Decimal = ObtenerTotalFormasCobro()

                If Math.Abs(totalCobrado - _totalGeneral) > 0.01D Then
                    MessageBox.Show("La suma de las formas de cobro no coincide con el total de la factura." & vbCrLf & vbCrLf & "Total factura: " & FormatearImporte(_totalGeneral) & " Gs." & vbCrLf & "Total cobrado: " & FormatearImporte(totalCobrado) & " Gs.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    btnGuardarImprimir.Enabled = True
                    Exit Sub
                End If

                ' The box values come from SetDatosCaja; if it was never called they stay 0 and
                ' the checks below stop the save.
                Dim numCaja As Long = Val(_numCaja)
                Dim codApertura As Long = Val(_codApertura)
                Dim codCobrador As Long = Val(_codCobrador)


                If numCaja <= 0 Then
                    MessageBox.Show("No se encontró una caja válida para registrar el cobro.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    btnGuardarImprimir.Enabled = True
                    Exit Sub
                End If

                If codApertura <= 0 Then
                    MessageBox.Show("No existe una apertura de caja activa.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    btnGuardarImprimir.Enabled = True
                    Exit Sub
                End If

                ' The default button is No, so pressing Enter by accident does not save.
                Dim confirmacion As DialogResult = MessageBox.Show("¿Desea guardar la factura por " & FormatearImporte(_totalGeneral) & " Gs.?", "Confirmar Factura", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                If confirmacion <> Windows.Forms.DialogResult.Yes Then
                    btnGuardarImprimir.Enabled = True
                    Exit Sub
                End If

                ' One call saves the sale with its lines, payments, stay, room, box and stamp
                ' data. A code of zero or below means nothing was saved. CDate throws if the date
                ' box does not hold a valid date, and the Catch block reports it.
                _codVentaGenerada = sentVentas.InsertarVentaMotel(
            _codMoneda,
            Principal.UsuCodigo,
            Principal.EmpCodigo,
            Principal.SucCodigo,
            _codCliente,
            _codComprobante,
            CDate(TextBox5.Text),
            _cotizacion1,
            _cotizacion2,
            _codVendedor,
            Principal.IpMaquina,
            _tipoPrecio,
            _codCondicion,
            _codLista,
            _codigoEstablecimiento,
            _puntoExpedicion,
            _nroTimbrado,
            numCaja,
            codApertura,
            _codigoEstadia,
            _codigoHabitacion,
            _detallesVenta,
            _formasCobro,
            _esTicket,
            codCobrador,
            _inicioValidezTimbrado)

                If _codVentaGenerada <= 0 Then
                    MessageBox.Show("La factura no pudo ser generada.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    btnGuardarImprimir.Enabled = True
                    Exit Sub
                End If

                ' Consultar el número real entregado por la base de datos.
                Dim numVenta As String = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", _codVentaGenerada.ToString(), Principal.EmpCodigo).ToString().Trim()
                ' The number read back from VENTAS replaces the preview shown at load, which may
                ' differ if another sale used the range in between.
                If numVenta <> "" Then
                    txtNumeroFactura.Text = numVenta
                End If
                ' Printing errors are caught inside the print methods, so a failed print does not
                ' undo or repeat the save, and the form still closes with OK.
                If CodVentaGenerada > 0 Then
                    If MsgBox("La venta fue generada correctamente." & vbCrLf & "¿Desea imprimir el comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Impresión") = vbYes Then
                        If _esTicket Then
                            ImprimirTicketMotel(CodVentaGenerada)
                        Else
                            ImprimirFacturaMotel(CodVentaGenerada)

                        End If
                    End If

                    DialogResult = Windows.Forms.DialogResult.OK
                    Close()
                    Exit Sub
                End If

                MessageBox.Show("Factura generada correctamente." & vbCrLf & vbCrLf & "La habitación quedó pendiente de limpieza.", "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            Catch ex As Exception
                btnGuardarImprimir.Enabled = True
                MessageBox.Show("No se pudo generar la factura." & vbCrLf & vbCrLf & ex.Message, "Facturación", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Returns Cancel and leaves CodVentaGenerada at 0, so the caller knows nothing was saved.
        ''' </summary>
        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        End Sub

        ''' <summary>
        ''' Amounts are shown without decimals, with the current culture's thousands separator.
        ''' </summary>
        Private Function FormatearImporte(ByVal importe As Decimal) As String
            Return importe.ToString("#,##0")
        End Function

        Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

        End Sub

        ''' <summary>
        ''' A valid date is converted with CDate and written back as text, so the box always holds
        ''' the culture's date format. An invalid date only shows a message. A blank box fails
        ''' IsDate too, so it gets both messages and the focus goes back to it.
        ''' </summary>
        Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated

            If IsDate(TextBox5.Text) Then ' ¿Es fecha válida?
                TextBox5.Text = CDate(TextBox5.Text) ' Grabar la fecha introducida
            Else
                Principal.Mensaje("La fecha introducida no es válida")
            End If
            If TextBox5.Text = "" Then ' ¿El campo de fecha en blanco?
                Principal.Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

        End Sub

        Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress

            Dim KeyAscii As Short = CShort(Asc(e.KeyChar)) ' Devuelve el código del carácter ingresado
            ' Before a digit, a "/" is appended when the box holds 2 or 5
            ' characters, before the typed character is inserted. Typing 0, 1, 0 gives "01/0".
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
                TextBox5.AppendText("/")
            End If
            ' Enter moves on to the customer document box.
            If KeyAscii = 13 Then
                txtRucCi.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True ' No se usa el carácter ingresado
            End If
        End Sub

        Private Sub txtRucCi_TextChanged(sender As Object, e As EventArgs) Handles txtRucCi.TextChanged
        End Sub

        ''' <summary>
        ''' Only characters found in Principal.StringCadena get through; any other key is dropped.
        ''' The "+" key opens the counter-customer dialog through CargarCliente() and is not typed.
        ''' Both search keys work only while the box is editable.
        ''' </summary>
        Private Sub txtRucCi_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRucCi.KeyPress
            Dim KeyAscii As Short = CShort(Asc(e.KeyChar)) ' Devuelve el código del carácter ingresado
            If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                If KeyAscii = 43 And Not txtRucCi.ReadOnly Then
                    CargarCliente()
                    KeyAscii = 0
                End If
                ' The "*" key (42) opens the customer search. A picked customer is loaded through
                ' CargarCliente.
                If KeyAscii = 42 And Not txtRucCi.ReadOnly Then
                    MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(ISNULL(RTRIM(APELLIDO),'')+' '+ISNULL(RTRIM(NOMBRE),''))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")
                    If MdBuscador.Campo_clave_tablas = 0 Then
                        txtRucCi.Tag = 0
                        txtRucCi.Text = ""
                        txtNombreRazonSocial.Text = ""
                    Else
                        txtRucCi.Tag = MdBuscador.Campo_clave_tablas
                        CargarCliente(CLng(MdBuscador.Campo_clave_tablas))
                    End If
                    e.Handled = True
                End If
            End If
            ' KeyAscii is set to 0 to mark a key as consumed; Handled keeps it out of the box.
            If KeyAscii = 0 Then
                e.Handled = True ' No se usa el carácter ingresado
            End If
        End Sub

        ''' <summary>
        ''' Must be called before saving; the save handler refuses a box or opening code of zero or
        ''' below.
        ''' </summary>
        Public Sub SetDatosCaja(ByVal numCaja As Long, ByVal codApertura As Long, ByVal codCobrador As Long)
            _numCaja = numCaja
            _codApertura = codApertura
            _codCobrador = codCobrador
        End Sub

        ''' <summary>
        ''' Prints a non-fiscal ticket for the saved sale on the printer configured in DETPC for
        ''' this branch, receipt type and machine. The cashier's name is printed as the seller.
        ''' Every failure shows a message and returns; nothing is thrown back to the save handler.
        ''' </summary>
        Private Sub ImprimirTicketMotel(ByVal codVenta As Long)
            Try
                If codVenta <= 0 Then
                    MsgBox("No existe una venta generada para imprimir.", vbExclamation, "Impresión")
                    Exit Sub
                End If

                Dim nomImpresora As String = ""

                ' The printer name uses the same DETPC filter as the stamp lookups.
                nomImpresora = Principal.funcion.Descripcion_Tabla(
        "IMPRESORA",
        "DETPC",
        "CODSUCURSAL = " & Principal.SucCodigo &
        " AND CODCOMPROBANTE = " & _codComprobante &
        " AND IP",
        Principal.IpMaquina,
        Principal.EmpCodigo
    )

                If nomImpresora Is Nothing Then
                    nomImpresora = ""
                End If

                nomImpresora = nomImpresora.Trim()

                If nomImpresora = "" Then
                    MsgBox(
            "No existe una impresora configurada para este comprobante." & vbCrLf &
            "Sucursal: " & Principal.SucCodigo & vbCrLf &
            "Comprobante: " & _codComprobante & vbCrLf &
            "IP: " & Principal.IpMaquina,
            vbExclamation,
            "Impresión"
        )
                    Exit Sub
                End If

                ' A PrintDocument is used only to check that the configured printer exists on this
                ' machine, and is disposed right after the check.
                Dim detalle As New Printing.PrintDocument
                detalle.PrinterSettings.PrinterName = nomImpresora

                If Not detalle.PrinterSettings.IsValid Then
                    detalle.Dispose()

                    MsgBox(
            "La impresora configurada no es válida." & vbCrLf &
            "Impresora: " & nomImpresora,
            vbExclamation,
            "Impresión"
        )

                    Exit Sub
                End If

                detalle.Dispose()

                Dim comercial As String = ""

                ' The cashier name comes from COBRADOR using the code from SetDatosCaja.
                comercial = Principal.funcion.Descripcion_Tabla(
        "DESCOBRADOR",
        "COBRADOR",
        "CODCOBRADOR",
        _codCobrador,
        Principal.EmpCodigo
    )

                If comercial Is Nothing Then
                    comercial = ""
                End If

                comercial = comercial.Trim()

                Dim descValor1 As String = "0"
                ' The ticket total is the account total, not a sum recomputed from the saved
                ' lines.
                Dim total As String = _totalGeneral.ToString()

                ' The ticket uses the global ticket stamp and validity from Principal, not the
                ' DETPC values read at load.
                Principal.informe.ImprimirTicket_NO_CONTABLE(
        nomImpresora,
        codVenta,
        Principal.SucCodigo,
        comercial,
        0,
        Principal.EmpCodigo,
        descValor1,
        total,
        Principal.NroTimbrado_TICKET,
        Principal.ValidezTimbrado,
        ""
    )

            Catch ex As Exception
                MsgBox(
        "No se pudo imprimir el comprobante." & vbCrLf &
        ex.Message,
        vbCritical,
        "Impresión"
    )
            End Try
        End Sub

        ''' <summary>
        ''' Checks that a printer is configured in DETPC and valid on this machine, then sends the
        ''' invoice to ImpfacturaMotel. Errors are shown as messages and not passed on, so the saved
        ''' sale is not affected.
        ''' </summary>
        Private Sub ImprimirFacturaMotel(ByVal codVenta As Long)
            Try
                If codVenta <= 0 Then
                    MsgBox("No existe una venta generada para imprimir.", vbExclamation, "Impresión de Factura")
                    Exit Sub
                End If

                Dim nombreImpresora As String = ""

                ' Same DETPC filter as the ticket printer lookup.
                nombreImpresora = Principal.funcion.Descripcion_Tabla(
            "IMPRESORA",
            "DETPC",
            "CODSUCURSAL = " & Principal.SucCodigo &
            " AND CODCOMPROBANTE = " & _codComprobante &
            " AND IP",
            Principal.IpMaquina,
            Principal.EmpCodigo
        )

                If nombreImpresora Is Nothing Then
                    nombreImpresora = ""
                End If

                nombreImpresora = nombreImpresora.Trim()

                If nombreImpresora = "" Then
                    MsgBox(
                "No existe una impresora configurada para esta factura." & vbCrLf &
                "Sucursal: " & Principal.SucCodigo & vbCrLf &
                "Comprobante: " & _codComprobante,
                vbExclamation,
                "Impresión")
                    Exit Sub
                End If

                ' Used only to test PrinterSettings.IsValid and then disposed; the actual printing
                ' goes through the report.
                Dim detalleImpresora As New Printing.PrintDocument
                detalleImpresora.PrinterSettings.PrinterName = nombreImpresora

                If Not detalleImpresora.PrinterSettings.IsValid Then
                    detalleImpresora.Dispose()

                    MsgBox(
                "La impresora configurada no es válida." & vbCrLf &
                nombreImpresora,
                vbExclamation,
                "Impresión")

                    Exit Sub
                End If

                detalleImpresora.Dispose()

                ImpfacturaMotel(nombreImpresora, codVenta)
            Catch ex As Exception
                MsgBox(
            "No se pudo imprimir la factura." & vbCrLf &
            ex.Message,
            vbCritical,
            "Impresión")
            End Try
        End Sub

        ''' <summary>
        ''' Prints one copy of the invoice through the Crystal Reports file impFacturaAut.rpt in the
        ''' application folder. The report is filled from a DataSet built by SentInformes.Informes
        ''' with the DsInforme.xsd schema from the same folder. A missing file or an empty result
        ''' shows a message and returns without printing.
        ''' </summary>
        Public Sub ImpfacturaMotel(nomImpresora As String, codVenta As Long)
            Dim sisFun As New Funcion.Sistema
            Dim sentInfo As New SentInformes.Informes
            Dim FactFis As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing

            Try
                ' The report and the schema are both looked up next to the application, not in a
                ' configured path.
                Dim aplicacion As String = sisFun.AppPath(False)
                Dim rptFactura As String = aplicacion & "\impFacturaAut.rpt"

                If Not System.IO.File.Exists(rptFactura) Then
                    MsgBox(
                "No se encontró el reporte de factura." & vbCrLf & vbCrLf &
                "Ruta buscada:" & vbCrLf &
                rptFactura,
                vbCritical,
                "Impresión")
                    Exit Sub
                End If

                ' Loaded before the schema check; if the schema is missing, the Finally block
                ' still closes the loaded report.
                FactFis = New CrystalDecisions.CrystalReports.Engine.ReportDocument
                FactFis.Load(rptFactura)

                Dim xsd As String = aplicacion & "\DsInforme.xsd"

                If Not System.IO.File.Exists(xsd) Then
                    MsgBox(
                "No se encontró DsInforme.xsd." & vbCrLf & vbCrLf &
                "Ruta buscada:" & vbCrLf &
                xsd,
                vbCritical,
                "Impresión")
                    Exit Sub
                End If

                Dim estilo As Integer = 9

                ' The dataset is requested for this company, branch, sale, receipt type and
                ' machine, with 9 as the style argument.
                Dim ds As DataSet =
            sentInfo.impFacturaAutoimpreso(
                xsd,
                Principal.EmpCodigo,
                Principal.SucCodigo,
                codVenta,
                0,
                estilo,
                _codComprobante,
                Principal.IpMaquina
            )

                ' Nothing, no tables and no rows in the first table are reported separately, so
                ' the cashier can tell which one happened.
                If ds Is Nothing Then
                    MsgBox(
                "La consulta de la factura no devolvió datos.",
                vbExclamation,
                "Impresión")
                    Exit Sub
                End If

                If ds.Tables.Count = 0 Then
                    MsgBox(
                "La consulta de la factura no devolvió ninguna tabla.",
                vbExclamation,
                "Impresión")
                    Exit Sub
                End If

                If ds.Tables(0).Rows.Count = 0 Then
                    MsgBox(
                "No se encontraron datos para la venta Nº " & codVenta.ToString(),
                vbExclamation,
                "Impresión")
                    Exit Sub
                End If

                FactFis.SetDataSource(ds)
                FactFis.PrintOptions.PrinterName = nomImpresora
                ' One copy, not collated, with start and end page 0, which prints every page.
                FactFis.PrintToPrinter(1, False, 0, 0)

            Catch ex As Exception
                MsgBox(
            "Error al imprimir la factura." & vbCrLf & vbCrLf &
            ex.Message,
            vbCritical,
            "Impresión")
            Finally
                ' The report is closed and disposed on every path, and errors from either call are
                ' ignored, so cleanup cannot hide the message already shown.
                If FactFis IsNot Nothing Then
                    Try
                        FactFis.Close()
                    Catch
                    End Try

                    Try
                        FactFis.Dispose()
                    Catch
                    End Try
                End If
            End Try
        End Sub
    End Class
End Namespace
