' Suggests a sale price for a product from its price list, fills the customer balance and credit
' boxes, handles the branch-number box, keeps window state and colours in an XML file beside the
' assembly, and prints a delivery note. Price suggestion scans the product's price rows in up to
' five passes, each looser than the last, and writes the chosen price to TxtMoneda4 and
' precioventalista. The balance routines read SentSaldoCliente data readers into the shared
' totalsaldo before writing the boxes. Printing runs in a fixed order: ImprimirRemision finds a
' printer, then Impremision builds detRemision through MakeTableRemision and MakeDataSetRemision
' before passing it to the report. State such as dr, minimafecha, nomImpresora and detVentas lives
' in class fields shared with the rest of the form.
Imports Funcion.Cadenas
Imports System.IO
Imports System.Reflection
Imports System.Xml
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Chooses one price row for the product on list CODIGO_LISTA and shows it in TxtMoneda4. If no
    ''' row matches in any pass, precioMayorPrioridad stays 0 and 0 is shown, while txtPrecio keeps
    ''' the last row it read.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i, dpre As Integer
        Dim precio, cotizMoneda As Decimal
        Dim precioMayorPrioridad As Decimal
        Dim ds As DataSet
        Dim codmoneda As Long
        Dim precio_lista_pred As Long
        'Codigo de lista
        precio_lista_pred = CODIGO_LISTA
        'TRAER PRECIOS ASOCIADOS AL CODIGO DE UN PRODUCTO
        ds = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        ' detPrecio is a class field, so the price rows stay available to the rest of the form
        ' after this call.
        detPrecio = ds.Tables("Table")
        'Establecer los Precio
        precioMayorPrioridad = 0
        'establecer el tipo de moneda
        For dpre = 1 To 5
            ' Each pass walks every row again, so a row can be visited up to five times before a
            ' match is found.
            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i)("codmoneda")
                ' DecimalPrecio and CotizacionMonedaPrecio run for each row's currency before its
                ' price is read, so whatever they set follows the row being examined.
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                ' cotizMoneda holds the row's own sale price, read back through txtPrecio, not an
                ' exchange rate; passes 3 to 5 convert this value.
                cotizMoneda = txtPrecio.Text
                Dim codListaFila As Decimal = detPrecio.Rows(i)("codlista")
                ' Passes go from strictest to loosest: 1 needs the list, the TextBox6 currency and
                ' the TextBox14 priority; 2 drops the priority; 3 and 4 accept the TextBox15 or
                ' TextBox16 currency with conversion; 5 accepts any currency on the list.
                Select Case dpre
                    Case 1
                        If detPrecio.Rows(i)("codlista") = precio_lista_pred And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            precioMayorPrioridad = txtPrecio.Text
                            ' Setting dpre to 5 and leaving the row scan ends the outer loop
                            ' with this price.
                            dpre = 5
                            ' After Exit For, the outer Next moves dpre from 5 to 6, so no later
                            ' pass runs and the price found here is final.
                            Exit For
                        End If
                    Case 2
                        ' The same as pass 1 without the priority check, so the first row on the
                        ' list in the sale currency wins.
                        If detPrecio.Rows(i)("CODLISTA") = precio_lista_pred And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            precioMayorPrioridad = txtPrecio.Text
                            dpre = 5
                            Exit For
                        End If
                    Case 3
                        ' la moneda del parametro de venta es la miscelanea
                        If detPrecio.Rows(i)("CODLISTA") = precio_lista_pred And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            Dim precio2, cotizacion2 As Decimal
                            precio2 = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text
                            'cotización y precio de venta en parametro de venta
                            txtPrecio.Text = sentFuncion.Ajuste((cotizMoneda * cotizacion2) / precio2, canDecimales)
                            precioMayorPrioridad = txtPrecio.Text
                            dpre = 5
                            Exit For
                        End If
                    Case 4
                        ' Miscelanea en comprobantes
                        If detPrecio.Rows(i)("CODLISTA") = precio_lista_pred And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            Dim precio2, cotizacion2 As Decimal
                            precio2 = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text
                            ' Uses the same conversion as pass 3, for rows in the TextBox16
                            ' currency.
                            txtPrecio.Text = sentFuncion.Ajuste((cotizMoneda * cotizacion2) / precio2, canDecimales)
                            precioMayorPrioridad = txtPrecio.Text
                            dpre = 5
                            Exit For
                        End If
                    Case 5
                        ' This pass has no Exit For, so the scan goes on and the last row on the
                        ' list, in any currency, sets the price.
                        If detPrecio.Rows(i)("CODLISTA") = precio_lista_pred Then
                            Dim precio2, cotizacion2 As Decimal
                            precio2 = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((cotizMoneda * cotizacion2) / precio2, canDecimales)
                            precioMayorPrioridad = txtPrecio.Text
                            dpre = 5
                        End If
                End Select
            Next
        Next
        ' The chosen price is kept in precioventalista as well as shown, so other code can read it
        ' without parsing the text box.
        precioventalista = precioMayorPrioridad
        TxtMoneda4.Text = precioMayorPrioridad
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub


    ''' <summary>
    ''' Gives the customer's total open balance from invoices and promissory notes only, each row
    ''' weighted by its cotizacion1, and puts that total in TxtMoneda25. saldocliente puts available
    ''' credit in the same box instead.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        ' dr is a shared class field; it is closed after each loop so it can be reused for the
        ' next query.
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        While dr.Read
            ' si su moneda de cotizacion es diferente a la moneda de la factura
            '  se multiplica la moneda de cotizacion * saldo de la factura
            totalsaldo += dr("saldo") * dr("cotizacion1")
        End While
        dr.Close()

        ' Note balances add to the same running total, so TxtMoneda25 shows invoices plus notes.
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo += dr("saldo") * dr("cotizacion1")
        End While
        dr.Close()


        ' Any data binding is removed before the text is set.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = CStr(totalsaldo)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

    End Sub
    ''' <summary>
    ''' Computes available credit and cheque balance for the customer at the date in TextBox5, and
    ''' keeps the earliest due date found in the minimafecha field.
    ''' </summary>
    Private Sub saldocliente()
        Dim minimafecha2, fechacorteF As String
        Dim banderafactura, banderapagare As Integer


        totalsaldo = 0
        totalcheques = 0
        ' Balances and cheques are summed over all rows, but the two dates and two counters are
        ' overwritten on each row, so only the last row's values are used below.
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)
        While dr.Read
            totalsaldo += dr("saldocliente")
            totalcheques += dr("saldocheque")
            minimafecha2 = dr("vencimientofactura")
            fechacorteF = dr("vencimientopagare")
            banderafactura = dr("cuentafactura")
            banderapagare = dr("cuentapagare")
        End While
        dr.Close()
        ' A note due date, when notes exist, becomes the starting candidate; otherwise minimafecha
        ' keeps whatever value it had before this call.
        If banderapagare > 0 Then
            minimafecha = fechacorteF
        End If
        ' With open invoices, the invoice due date replaces the candidate only when it is earlier,
        ' or when there is no candidate yet.
        If banderafactura > 0 Then
            If minimafecha <> "" Then
                If CDate(minimafecha2) < CDate(minimafecha) Then
                    minimafecha = minimafecha2
                End If
            Else
                minimafecha = minimafecha2
            End If
        End If
        TxtMoneda25.DataBindings.Clear()
        ' Available credit is the limit minus the balance: a limit of 1000 and a balance of 300
        ' shows 700, and a balance above the limit shows a negative figure.
        TxtMoneda25.Text = CStr(LimiteCredito - totalsaldo)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = CStr(totalcheques)
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)

    End Sub
    ''' <summary>
    ''' Accepts only the listed letters, digits, symbols, Backspace, Enter, space and '*'; any other
    ''' key sets Keyascii to 0 and is discarded by the last line.
    ''' </summary>
    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Dim caracteresValidos As Object

        caracteresValidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(caracteresValidos, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' On Enter, focus passes through TextBox3 and TextBox24_Validated runs by hand before
            ' focus ends on RadioButton1.
            If Keyascii = 13 Then
                TextBox3.Focus()

                TextBox24_Validated(Nothing, Nothing)
                GroupBox4.Focus()
                RadioButton1.Focus()
            End If


            ' '*' (code 42) opens the branch lookup, but only while the box can be edited;
            ' buscar_tabla leaves the chosen key in Campo_clave_tablas.
            If Keyascii = 42 And txtNumSucursal.ReadOnly = False Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                ' A key of 0 means nothing was chosen, so the box, its Tag and the label are
                ' cleared.
                If Campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = Campo_clave_tablas
                    txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                End If
                ' Marking the key handled keeps the '*' out of the box after the lookup fills it.
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between fields, matching the field order used with Enter.
    ''' </summary>
    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed branch number only while saving is possible, and stores its key in Tag
    ''' along with the number of the branch it belongs to.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated

        If cmdGrabar.Enabled = True Then
            'Verificar codigo de sucursal existe
            If txtNumSucursal.Text.Length = 0 Then
                Exit Sub
            End If
            lblDescripSuc.Text = ""

            ' Validar_Tabla turns the typed NUMSUCURSAL into its CODSUCURSAL, and 0 means no such
            ' branch exists.
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                txtNumSucursal.Focus()
                Exit Sub
            End If
            lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)

            ' The parent branch key is read from the branch's CODSUCURSALPERTENECE column, then
            ' turned back into a branch number.
            codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)

            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo)

            ' When the parent lookup gives 0, the branch's own number is used, so
            ' numSucursalPertenece always holds some branch number.
            If numSucursalPertenece = 0 Then
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in ElriVo.xml, in the assembly's folder,
    ''' and applies the window state and the two gradient colours.
    ''' </summary>
    Sub Configuraciones()
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim Ubicacion As String = assem.Location
        Dim UbicCarpeta As String

        UbicCarpeta = Ubicacion
        ' Only the folder of the assembly path is kept, so the XML file is looked for beside the
        ' executable.
        UbicCarpeta = Path.GetDirectoryName(Ubicacion)

        Dim ArchivoInfo As New IO.FileInfo(UbicCarpeta & "\ElriVo.xml")
        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc.Load(ArchivoInfo.FullName) 'Loads the XML file
        Dim node As XmlNode 'Agregamos un nodo de tipo Xml
        For Each node In xmlDoc("configuration")("Usuario") 'Recorremos el elemento con llaves
            If node.Name = "add" Then 'Si el attributo del nodo se llama add 
                If node.Attributes.GetNamedItem("key").Value = "Ventas" Then 'Mostramos las opciones que almacenan el attributo "Ventas
                    ' A value of "1" means maximized; any other value gives a normal window.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    ' Colours are read by name through Color.FromName, so the stored values are
                    ' colour names.
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and the Color1 and Color2 values into ElriVo.xml, then
    ''' releases this machine and any pending authorizations as the form closes.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim Ubicacion As String = assem.Location
        Dim UbicCarpeta As String

        UbicCarpeta = Ubicacion
        UbicCarpeta = Path.GetDirectoryName(Ubicacion)

        Dim ArchivoInfo As New IO.FileInfo(UbicCarpeta & "\ElriVo.xml")
        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc.Load(ArchivoInfo.FullName) 'Loads the XML file
        Dim node As XmlNode 'Agregamos un nodo de tipo Xml
        For Each node In xmlDoc("configuration")("Usuario") 'Recorremos el elemento con llaves
            If node.Name = "add" Then 'Si el attributo del nodo se llama add 
                If node.Attributes.GetNamedItem("key").Value = "Ventas" Then 'Mostramos las opciones que almacenan el attributo "Ventas
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' The colour keys written here are VentasColor1 and VentasColor2, a different pair
                ' from the MadreColor keys that Configuraciones reads.
                If node.Attributes.GetNamedItem("key").Value = "VentasColor1" Then 'Mostramos las opciones que almacenan el attributo "Ventas
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasColor2" Then 'Mostramos las opciones que almacenan el attributo "Ventas
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        ' The file is saved before the database calls, so the settings are kept even if those
        ' calls fail.
        xmlDoc.Save(ArchivoInfo.FullName) 'Guardamos los cambios realizados en el archivo
        ' Marks this machine, found by IP, as inactive for the user; a False result only shows a
        ' message and does not stop the close.
        If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        ' Authorizations are cleared only when an expiry or credit-limit authorization was used
        ' during the session.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds detVentas2 as a list of the distinct codes that Extrae returns, with arguments 1 and
    ''' 6, from each detVentas Codigo, so lots or series can be checked per parent code.
    ''' </summary>
    Sub RecargarCantidadMadre()
        Dim k, w As Integer

        'esta carga la hice para poder cargar el codigo madre para validar los
        'lotes o series del mismo
        con = 0

        ban = 0 'Para saber si el madre esta en el detVentas2

        ' With no sale lines, detVentas2 is not rebuilt and keeps its previous contents.
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim cd1 As DataColumn = New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(cd1)

            For m = 1 To detVentas.Rows.Count
                ban = 0
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1)("Codigo"), 1, 6)
                'recorre hacia el detVentas2
                For k = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(k - 1)("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim NewRow1 As DataRow
                    Dim As1 As Integer = detVentas2.Rows.Count + 1
                    NewRow1 = detVentas2.NewRow
                    detVentas2.Rows.Add(NewRow1)
                    detVentas2.Rows(As1 - 1)("Codigo") = madre
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus out of it, to TxtMoneda3 while editing and to cmdNuevo
    ''' otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub


    '**************************************
    Private Sub MostrarDataGrid()
        ' Binds DgCuotas to the detCobranza table and selects the first column of its last row;
        ' any exception is caught and ignored.
        Try
            DgCuotas.DataSource = Nothing

            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim ultimafila As Integer
                ultimafila = detCobranza.Rows.Count - 1
                Dim myCell As New DataGridCell(ultimafila, 0)
                DgCuotas.CurrentCell = myCell
            Else
                ' With no rows, the table styles and the data source are both cleared so the grid
                ' shows nothing.
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        ' The installment grid is rebuilt each time Panel1 becomes visible, so it reflects
        ' detCobranza at that moment.
        If Panel1.Visible = True Then
            MostrarDataGrid()

        End If
    End Sub

    Public Sub CargarCliente()
        Dim frmCliente As New ClienteMostradorSET
        Dim f As New Funcion.Funcion

        Dim Cadena As String
        Dim NumEntrada As Long

        ' The lookup key is cleared before the dialog opens, so a value from an earlier lookup is
        ' not reused.
        Campo_clave_tablas = 0

        frmCliente.TextBox2.Text = TextBox2.Text

        frmCliente.TextBox4.Focus()
        frmCliente.ShowDialog()

        ' Only an OK result runs TextBox2_Validated, which reloads the customer into this form;
        ' otherwise focus returns to the customer box.
        If frmCliente.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        frmCliente.Dispose()

    End Sub


    ''' <summary>
    ''' Enter moves to TextBox9, and other keys pass through unchanged.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox9.Focus()
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between fields, matching the field order used with Enter.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub

    '------------------segun factura
    Private Sub CargarVencimiento()
        Dim Vencimiento As New frmVencimiento

        Vencimiento.TextBox19.Focus()
        Vencimiento.ShowDialog()

        ' Val turns non-numeric text into 0, so an empty entry makes the due date equal to the
        ' date in TextBox5.
        frecuencia = Val(Vencimiento.TextBox19.Text)
        Vencimiento.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        ' The due date is the date in TextBox5 plus frecuencia days; with 30 it falls 30 days
        ' later. The installment count is reset to 0 first.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    'SOLO EN 1CUOTA

    Private Sub CargarPrimerVencimiento()
        ' Works like CargarVencimiento but takes the day count from TextBox26 without opening a
        ' dialog.
        frecuencia = Val(TextBox26.Text)
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub


    ''' <summary>
    ''' Shows the stock dialog for the product, passing its code through Tag; no value is assigned,
    ''' so the function returns Nothing.
    ''' </summary>
    Function verexistencias(codigo_producto As Long)
        Dim ver_inventario As New existencias
        ver_inventario.Tag = codigo_producto
        ver_inventario.ShowDialog()
        ver_inventario.Dispose()
    End Function

    Private Sub ImprimirRemision()

        Dim MensajeNuevo As New Stock.frmMensaje
        MensajeNuevo.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"

        MensajeNuevo.ShowDialog()
        ' Printing happens only when the user answers Yes in the confirmation dialog.
        If MensajeNuevo.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' nomImpresora is a class field, so once a printer is found it is reused by later
            ' prints without another query.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(CLng(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows come back, the last one read sets the printer; read
                        ' errors are caught and ignored.
                        While dr.Read()
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If

            If nomImpresora = "" Then
                Call Mensaje("No ha seleccionado una impresora")
            Else
                Call Impremision(nomImpresora)
            End If
        End If

        MensajeNuevo.Dispose()
    End Sub

    Sub Impremision(ByVal nomImpresora As String)
        Dim appo As String
        Dim sistema As New Funcion.Sistema
        Dim op As New SentInformes.Informes
        Dim imprimirRemision As New impRemision
        appo = sistema.AppPath(False)
        Try
            Dim Mostrar As String
            ' When the application path ends in "bin", the last four characters are removed so the
            ' schema path points at the parent folder.
            Mostrar = appo.Substring(appo.Length - 3, 3)
            If Mostrar = "bin" Then
                appo = appo.Substring(0, appo.Length - 4)
            End If
        Finally

        End Try
        appo = appo & "\DsInforme.xsd"

        ' The table must be created before it is filled, since MakeDataSetRemision adds rows to
        ' the detRemision that MakeTableRemision creates.
        Call MakeTableRemision()
        Call MakeDataSetRemision()
        Dim RemisionNuevo As New Stock.Remision
        ' The delivery-note dialog gets the filled detRemision through Tag before the report is
        ' built from that same table.
        RemisionNuevo.Tag = detRemision
        RemisionNuevo.ShowDialog()
        RemisionNuevo.Dispose()


        imprimirRemision.SetDataSource(op.ImpRemision(appo, EmpCodigo, EmpDescripcion, _
        SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        imprimirRemision.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy to the named printer, with 0 and 0 as the page range.
        imprimirRemision.PrintToPrinter(1, False, 0, 0)
        imprimirRemision.Dispose()
    End Sub

    Private Sub MakeTableRemision()
        ' Creates a new detRemision on each call, so rows from an earlier print are dropped.
        detRemision = New DataTable("detRemision")
        Dim dtcLin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim dtcCodigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim dtcCodProducto As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim dtcDescripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim dtcCantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim dtcEliminado As DataColumn = New DataColumn("Eliminado", GetType(Short))

        detRemision.Columns.Add(dtcLin)
        detRemision.Columns.Add(dtcCodigo)
        detRemision.Columns.Add(dtcDescripcion)
        detRemision.Columns.Add(dtcCantidad)
        detRemision.Columns.Add(dtcEliminado)
        ' CodProducto is added last, after Eliminado, so the column order differs from the
        ' declaration order.
        detRemision.Columns.Add(dtcCodProducto)

    End Sub

    Private Sub MakeDataSetRemision()

        Dim NewRow As DataRow
        Dim nr As Integer
        Dim cod As Integer

        ' Copies every sale line, including those flagged Eliminado, carrying the flag across
        ' instead of filtering on it.
        For nr = 1 To detVentas.Rows.Count
            Dim fila As Integer = detRemision.Rows.Count + 1
            NewRow = detRemision.NewRow

            ' Lin is a 1-based line number; because detRemision starts empty, it equals the loop
            ' counter nr.
            NewRow("Lin") = fila
            detRemision.Rows.Add(NewRow)
            detRemision.Rows(fila - 1)("Codigo") = detVentas.Rows(nr - 1)("Codigo")
            detRemision.Rows(fila - 1)("Descripcion") = detVentas.Rows(nr - 1)("Descripcion")
            detRemision.Rows(fila - 1)("Cantidad") = detVentas.Rows(nr - 1)("Cantidad")
            detRemision.Rows(fila - 1)("Eliminado") = detVentas.Rows(nr - 1)("Eliminado")
            detRemision.Rows(fila - 1)("CodProducto") = detVentas.Rows(nr - 1)("CodProducto")
        Next
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox29, and other keys pass through unchanged.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox29.Focus()
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between fields, matching the field order used with Enter.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub


End Class
End Namespace
