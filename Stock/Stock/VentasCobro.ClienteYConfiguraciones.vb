' Form logic for a sales-and-collection screen: it suggests a sale price from a product's price
' lists, shows a client's balance and credit room, and handles branch entry and lookup. It also
' reads and saves window settings in ElriVo.xml, sets installment due dates and prints a delivery
' note. Most methods share class-level fields rather than parameters, such as detPrecio,
' detVentas, detRemision, totalsaldo, minimafecha and nomImpresora. Configuraciones reads the XML
' when the form opens and Ventas_Closing writes it back on close. Printing needs MakeTableRemision
' to run before MakeDataSetRemision, and Impremision calls them in that order.
Imports Funcion
Imports Reportes
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Drawing.Color
Imports System.Xml
Imports System.IO
Imports Stock.sentFuncion
Imports Stock.sentfechas
Imports Stock.SentPrecioVenta
Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a price for product codigo in list CODIGO_LISTA by making up to five passes over its
    ''' price rows, loosening the match on each pass. The result goes to precioventalista and
    ''' TxtMoneda4. If no pass matches, precioventa stays 0, although txtPrecio is left holding the
    ''' last row's price.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        '------------------------------------------------------------------------------------------------------------------
        '------------------------------------------------------------------------------------------------------------------
        'Esta parte es la que logro hacer funcionar
        '-----------------------------------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------
        Dim x, row As Integer
        Dim lista, precioventa, precioComparar, cotizmonPrecio, cotizmon As Decimal
        Dim CodMoneda As Long
        Dim ds As DataSet
        Dim codigoLista As Long = CODIGO_LISTA
        ' detPrecio is a class-level field, so the rows loaded here stay visible to other methods
        ' after this call.
        ds = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = ds.Tables("Table")
        precioventa = 0 'Inicio el precio 
        row = 1
        ' row doubles as the pass number (1 to 5) and as the stop flag: a match sets it to 5, and
        ' the increment at the end of the pass makes it 6, which ends the loop.
        Do While row <= 5
            ' paso keeps this pass's number fixed, because row can change to 5 in the middle of
            ' the For.
            Dim paso As Integer = row
            For x = 0 To detPrecio.Rows.Count - 1
                CodMoneda = detPrecio.Rows(x).Item("codmoneda")
                ' DecimalPrecio and CotizacionMonedaPrecio run with each row's currency before
                ' that row is compared, so they see every currency in turn, not only the matching
                ' one.
                DecimalPrecio(CodMoneda)
                CotizacionMonedaPrecio(CodMoneda)
                txtPrecio.Text = detPrecio.Rows(x).Item("precioventa") 'el precio de la lista 0 que funciona actualmente
                precioComparar = txtPrecio.Text 'precio de la lista para comparar 
                lista = detPrecio.Rows(x).Item("codlista")
                Select Case paso
                    Case 1 'Convertir de cotizacion  a unidades que 
                        ' Pass 1 needs all three to match: the requested list, the currency in
                        ' TextBox6.Tag and the priority in TextBox14.Tag. The price is taken as
                        ' stored, with no conversion.
                        If detPrecio.Rows(x).Item("codlista") = codigoLista And detPrecio.Rows(x).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(x).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(x).Item("precioventa")
                            precioventa = txtPrecio.Text
                            ' The For still scans the remaining rows of this pass, so a later row
                            ' that also matches overwrites precioventa. Only the passes after this
                            ' one are skipped.
                            row = 5
                        End If
                    Case 2
                        ' Pass 2 drops the priority check and keeps the list and the TextBox6.Tag
                        ' currency, still with no conversion.
                        If detPrecio.Rows(x).Item("CODLISTA") = codigoLista And detPrecio.Rows(x).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(x).Item("precioventa")
                            precioventa = txtPrecio.Text
                            row = 5
                        End If
                    Case 3
                        ' Pass 3 accepts the currency in TextBox15.Tag and converts the stored
                        ' price with the two rates in the text boxes.
                        If detPrecio.Rows(x).Item("CODLISTA") = codigoLista And detPrecio.Rows(x).Item("codmoneda") = TextBox15.Tag Then
                            'buscar la conversion entre la moneda y el dolar 
                            cotizmonPrecio = TxtMoneda1.Text 'del dolar
                            cotizmon = TxtMoneda24.Text 'del precio
                            ' Converted price = stored price × TxtMoneda24 ÷ TxtMoneda1, rounded
                            ' by Ajuste to canDecimales. For example, 100 × 2 ÷ 4 = 50. Decimal
                            ' division throws if TxtMoneda1 holds 0.
                            txtPrecio.Text = sentFuncion.Ajuste(precioComparar * cotizmon / cotizmonPrecio, canDecimales)
                            precioventa = txtPrecio.Text
                            row = 5
                        End If
                    Case 4
                        ' Pass 4 is like pass 3 but for the currency in TextBox16.Tag. It uses the
                        ' same two rates whichever currency matched.
                        If detPrecio.Rows(x).Item("CODLISTA") = codigoLista And detPrecio.Rows(x).Item("codmoneda") = TextBox16.Tag Then
                            'buscar la conversion entre la moneda y el dolar 
                            cotizmonPrecio = TxtMoneda1.Text 'del dolar
                            cotizmon = TxtMoneda24.Text 'del precio
                            txtPrecio.Text = sentFuncion.Ajuste(precioComparar * cotizmon / cotizmonPrecio, canDecimales)
                            precioventa = txtPrecio.Text
                            row = 5
                        End If
                    Case 5
                        ' Pass 5 is the last resort: any row of the requested list, in any
                        ' currency, converted with the same formula.
                        If detPrecio.Rows(x).Item("CODLISTA") = codigoLista Then
                            'buscar la conversion entre la moneda y el dolar 
                            cotizmonPrecio = TxtMoneda1.Text 'del dolar
                            cotizmon = TxtMoneda24.Text 'del precio
                            txtPrecio.Text = sentFuncion.Ajuste(precioComparar * cotizmon / cotizmonPrecio, canDecimales)
                            precioventa = txtPrecio.Text
                            row = 5
                        End If
                End Select
            Next
            row = row + 1
        Loop
        ' precioventalista keeps the chosen price for other methods of the form after this call.
        precioventalista = precioventa 'Guardo precio de ventas en esta variable que le doy alance global
        TxtMoneda4.Text = precioventa
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
    ''' <summary>
    ''' Sums invoice and promissory-note balances for the client in TextBox2.Tag, each turned into
    ''' one currency by its own rate. For example, a saldo of 100 at cotizacion1 7000 adds 700000.
    ''' It writes the same TxtMoneda25 that saldocliente fills, so whichever ran last decides what
    ''' is shown.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        ' Each reader is closed before dr is reassigned, because dr is a shared field and the next
        ' query reuses it.
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1")) 'saldo
        End While
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1")) 'saldo
        End While
        dr.Close()

        ' Bindings are cleared first so that a bound source cannot overwrite the Text assigned
        ' next.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub
    ''' <summary>
    ''' Loads the client's open balance and cheque balance as of the date in TextBox5. It then sets
    ''' minimafecha to the earliest due date among invoices and promissory notes, and shows credit
    ''' left (LimiteCredito minus balance) in TxtMoneda25 and cheques in TxtMoneda35.
    ''' </summary>
    Private Sub saldocliente()
        '(saldo de facturas menos las FECHAS VENCIDAS de facturas y pagares)
        totalsaldo = 0 'capa de factura vencida por cliente
        totalcheques = 0
        Dim minimafecha2, minimafecha3 As String
        Dim cuentafactura, cuentapagare As Integer
        dr = SentSaldoCliente.SaldoCliente_v(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldocliente") 'saldo
            totalcheques = totalcheques + dr.Item("saldocheque") 'saldo
            ' The due dates and counts are overwritten on each row, so only the last row's values
            ' reach the comparison below, while the balances add up over all rows.
            minimafecha2 = dr.Item("vencimientofactura")
            minimafecha3 = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        End While
        dr.Close()
        ''''''''calculo de la primera fecha vencida para mostrar
        If cuentapagare > 0 Then minimafecha = minimafecha3 'PRIMERO SE ASIGNA EL PAGARE Y ENTONCES SE COMPARA CON LA FACTURA
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                ' CDate throws if either due-date string is not a valid date.
                If CDate(minimafecha2) < CDate(minimafecha) Then 'SI EL VENCIMIENTO DE LA FACTURA ES ANTERIOR AL DEL PAGARE
                    minimafecha = minimafecha2
                End If
            Else
                minimafecha = minimafecha2
            End If
        End If
        TxtMoneda25.DataBindings.Clear()
        ' For example, with a limit of 1000 and a balance of 300, TxtMoneda25 shows 700. A
        ' negative value means the client is over the limit.
        TxtMoneda25.Text = LimiteCredito - totalsaldo 'SALDO
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques 'CHEQUES
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
    End Sub


    ''' <summary>
    ''' Lets only the listed letters, digits, a few symbols, space, '*', Backspace and Enter
    ''' through. car is set to 0 to mark a rejected key, which the last line turns into Handled.
    ''' </summary>
    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim car As Short = Asc(e.KeyChar)
        Const letras As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(letras, Chr(car)) = 0 Then
            car = 0
        Else
            ' Enter is in the allowed list, so it moves focus to TextBox3 and is still passed on
            ' to the box.
            If car = Keys.Enter Then
                TextBox3.Focus()
            End If
            ' Code 42 is '*'. It opens the branch lookup only when the box is editable, and the
            ' picked key comes back in Campo_clave_tablas, where 0 means nothing was picked.
            If car = 42 And txtNumSucursal.ReadOnly = False Then
                'OPCION BUSCADOR
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                If Campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = Campo_clave_tablas
                    txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                End If
                ' The '*' itself is swallowed so it never appears in the branch number.
                e.Handled = True
            End If
        End If
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down move between fields in a fixed order: TextBox23 above, TextBox3 below.
    ''' </summary>
    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        'Es necesario solo para los upload. Me permite subir y bajar los campos.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs only while saving is possible (cmdGrabar enabled), and an empty box is left alone. The
    ''' branch number is turned into CODSUCURSAL, where 0 means not found and keeps focus in the
    ''' box.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        If cmdGrabar.Enabled = True Then
            If txtNumSucursal.Text.Length = 0 Then Exit Sub
            lblDescripSuc.Text = ""
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                txtNumSucursal.Focus()
            Else
                lblDescripSuc.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
                ' Also resolves the branch this one belongs to. If that parent's number comes back
                ' 0, numSucursalPertenece falls back to this branch's own number.
                codSucursalPertenece = Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo)
                numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
                If numSucursalPertenece = 0 Then numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in ElriVo.xml. The Ventas key chooses
    ''' maximized (value "1") or normal window, and MadreColor1/MadreColor2 set the two gradient
    ''' colors by color name.
    ''' </summary>
    Public Sub Configuraciones() 'assigna las cofiguraciones del xml a los objetos
        Dim LaEnsambladoraActual As System.Reflection.Assembly
        Dim elArchivo, ruta As String
        'Obtengo el path y el nombre del archivo ElriVo.xml
        LaEnsambladoraActual = System.Reflection.Assembly.GetExecutingAssembly()
        elArchivo = LaEnsambladoraActual.Location
        ruta = elArchivo
        ruta = Path.GetDirectoryName(elArchivo)
        Dim oFile As System.IO.FileInfo
        ' ElriVo.xml must sit beside the executing assembly. A missing file makes Load throw.
        oFile = New System.IO.FileInfo(ruta & "\ElriVo.xml")
        Dim oXmlDoc As New System.Xml.XmlDocument
        oXmlDoc.Load(oFile.FullName)
        Dim oXmlNode As System.Xml.XmlNode

        ' An add node missing a key or value attribute makes GetNamedItem return Nothing, and
        ' reading Value then throws. The configuration and Usuario elements must also exist.
        For Each oXmlNode In oXmlDoc("configuration")("Usuario")
            If oXmlNode.Name = "add" Then
                If oXmlNode.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If oXmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                'Color de fondo del Menu Principal MDI Parent de VentasCobro
                If oXmlNode.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(oXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oXmlNode.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(oXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' On close, stores the window state as "1" or "0" under the Ventas key and Color1 and Color2
    ''' under VentasColor1/VentasColor2, then saves the file in place. After that it marks this
    ''' machine inactive and clears pending authorizations.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim LaEnsambladoraActual As System.Reflection.Assembly
        Dim elArchivo, ruta As String
        'Obtengo el path y el nombre del archivo ElriVo.xml
        Dim Ventas As String
        LaEnsambladoraActual = System.Reflection.Assembly.GetExecutingAssembly()
        elArchivo = LaEnsambladoraActual.Location
        ruta = elArchivo
        ruta = Path.GetDirectoryName(elArchivo)
        Dim oFile As System.IO.FileInfo
        oFile = New System.IO.FileInfo(ruta & "\ElriVo.xml")
        Dim oXmlDoc As New System.Xml.XmlDocument
        oXmlDoc.Load(oFile.FullName)
        Dim oXmlNode As System.Xml.XmlNode

        For Each oXmlNode In oXmlDoc("configuration")("Usuario")
            If oXmlNode.Name = "add" Then
                If oXmlNode.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        oXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                'Color de fondo del VentasCobro
                If oXmlNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    oXmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oXmlNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    oXmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save runs before the database calls, so the settings are kept even if those calls fail.
        oXmlDoc.Save(oFile.FullName)
        If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If
        ' Authorizations are cleared only when one of the expiry or credit-limit flags is 1. The
        ' close is not cancelled on failure, because e.Cancel is never set.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
                Exit Sub
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds detVentas2 as a one-column list of distinct madre values, taken by Extrae(Codigo,
    ''' 1, 6) from each detVentas row. An empty detVentas leaves detVentas2 as it was.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        'adicionar a un dataset auxiliar los codigos madres q encuentre en el dataset 

        Dim i, y As Integer
        con = 0
        ban = 0
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim Codigo2 As DataColumn = New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(Codigo2)

            For m = 1 To detVentas.Rows.Count
                ban = 0
                madre = Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                ' A linear scan over the values gathered so far. ban = 1 marks a duplicate, so
                ' each madre is added once, in order of first appearance.
                For y = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(y - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim orow As DataRow
                    'Adicionar a la tabla
                    i = detVentas2.Rows.Count + 1
                    orow = detVentas2.NewRow
                    ' The row is added before it is filled, so the value is written through index
                    ' i - 1, which is the new last row.
                    detVentas2.Rows.Add(orow)
                    detVentas2.Rows(i - 1).Item("Codigo") = madre
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid sends focus out of it: to TxtMoneda3 while saving is possible,
    ''' otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Binds DgCuotas to the installment table and moves the cursor to its last row. An empty table
    ''' clears the grid styles instead. Any exception is swallowed, so a failed bind just leaves the
    ''' grid empty.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count = 0 Then
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            Else
                ' The row count is read from detCobranza, while the data source is the table named
                ' detCobranza inside myDataSet2.
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim row As Integer
                row = detCobranza.Rows.Count - 1
                Dim dc As New DataGridCell(row, 0)
                DgCuotas.CurrentCell = dc
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The grid is refreshed only when the panel becomes visible, not when it hides.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub
    ''' <summary>
    ''' Opens the client search dialog seeded with the current text and Campo_clave_tablas reset to
    ''' 0. On OK it copies the trimmed result back and runs TextBox2_Validated directly, passing an
    ''' EventArgs that was never assigned.
    ''' </summary>
    Public Sub CargarCliente()
        Dim sentVentas As New ClienteMostrador
        Dim biblio As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        sentVentas.TextBox2.Text = TextBox2.Text
        sentVentas.TextBox4.Focus()
        sentVentas.ShowDialog()
        Dim e As System.EventArgs
        If sentVentas.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = sentVentas.TextBox2.Text.Trim
            TextBox2_Validated(Me, e)
        Else
            TextBox2.Focus()
        End If
        sentVentas.Dispose()
    End Sub
    ''' <summary>
    ''' Enter jumps to TextBox9. car is 0 only for a NUL character, so no other key is suppressed.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim car As Short = Asc(e.KeyChar)
        If car = Keys.Enter Then
            TextBox9.Focus()
        End If
        If car = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        'Es necesario solo para los upload. Me permite subir y bajar los campos.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Asks for a frequency in days and resets the installment count to 0. The first due date is
    ''' the date in TextBox5 plus that many days, so 30 gives a date thirty days later. Val makes a
    ''' non-numeric entry 0, and CDate throws if TextBox5 is not a date.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim sentVen As New frmVencimiento

        sentVen.TextBox19.Focus()
        sentVen.ShowDialog()
        frecuencia = Val(sentVen.TextBox19.Text)
        sentVen.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Same as CargarVencimiento, but the day count comes from TextBox26 without showing a dialog.
    ''' </summary>
    Private Sub CargarPrimerVencimiento()
        frecuencia = Val(TextBox26.Text)
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Shows the stock form for one product, whose code is passed through Tag, and waits for it to
    ''' close. No value is returned.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim oexistencias As New existencias
        oexistencias.Tag = codigo_producto
        oexistencias.ShowDialog()
        oexistencias.Dispose()
    End Function

    ''' <summary>
    ''' Asks whether to print the delivery note. The printer name is cached in nomImpresora and is
    ''' looked up for TextBox3.Tag and this machine only while it is empty, so later prints reuse
    ''' it.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim frmMensa As New frmMensaje
        frmMensa.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        frmMensa.ShowDialog()
        If frmMensa.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        ' If several rows come back, the last one's printer is used. Errors are
                        ' passed to the outer handler, which reports them and stops.
                        While dr.Read()
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                        Throw
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    ' A lookup failure reports the error and stops without printing.
                    Mensaje("Error al buscar la impresora: " & ex.Message)
                    frmMensa.Dispose()
                    Exit Sub
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(nomImpresora)
            End If
        End If
        frmMensa.Dispose()
    End Sub

    ''' <summary>
    ''' Finds DsInforme.xsd, fills detRemision from the sale lines and shows it in the Remision
    ''' form. It then binds the report to the data from oInformes.ImpRemision and prints one copy to
    ''' nomImpresora, with start and end page both 0.
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)
        Dim oSistema As New Sistema, pathTemp As String

        Dim oInformes As New SentInformes.Informes
        Dim objImpresoraminforme As New impRemision
        pathTemp = oSistema.AppPath(False)
        Try
            Dim terminacion As String
            ' If the app path ends in "bin", the last four characters ("\bin") are removed, so the
            ' schema is read from the folder above. A path shorter than three characters makes
            ' Substring throw, and the empty Finally does not stop that.
            terminacion = pathTemp.Substring(pathTemp.Length - 3, 3)
            If terminacion = "bin" Then
                pathTemp = pathTemp.Substring(0, pathTemp.Length - 4)
            End If
        Finally
        End Try


        pathTemp = pathTemp & "\DsInforme.xsd"
        MakeTableRemision()
        MakeDataSetRemision()
        Dim objImpresoraminforme27 As New Remision
        ' The Remision dialog gets detRemision through Tag and runs before printing, so it sees
        ' the same table the report is built from.
        objImpresoraminforme27.Tag = detRemision
        objImpresoraminforme27.ShowDialog()
        objImpresoraminforme27.Dispose()
        objImpresoraminforme.SetDataSource(oInformes.ImpRemision(pathTemp, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        objImpresoraminforme.PrintOptions.PrinterName = nomImpresora 'referencia a la impresora

        objImpresoraminforme.PrintToPrinter(1, False, 0, 0)
        objImpresoraminforme.Close()
        objImpresoraminforme.Dispose()
    End Sub

    ''' <summary>
    ''' Recreates detRemision empty on each call. Columns are added in a different order from their
    ''' declaration, with CodProducto last, so code that reads them by position sees that order.
    ''' Cantidad is stored as text.
    ''' </summary>
    Private Sub MakeTableRemision()
        detRemision = New DataTable("detRemision")
        Dim lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Codigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim Eliminado As DataColumn = New DataColumn("Eliminado", GetType(Short))
        detRemision.Columns.Add(lin)
        detRemision.Columns.Add(Codigo)
        detRemision.Columns.Add(Descripcion)
        detRemision.Columns.Add(Cantidad)
        detRemision.Columns.Add(Eliminado)
        detRemision.Columns.Add(CodProducto)
    End Sub

    ''' <summary>
    ''' Copies every detVentas line into detRemision with Lin numbered from 1, and keeps the
    ''' Eliminado flag rather than dropping those lines. detRemision must already exist, and rows
    ''' are appended after any already in it.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim dNewRow As DataRow
        Dim i, x As Integer
        For x = 1 To detVentas.Rows.Count
            i = detRemision.Rows.Count + 1
            dNewRow = detRemision.NewRow()
            dNewRow("Lin") = i
            detRemision.Rows.Add(dNewRow)

            'detVentas Este es el DataTable de la Grilla
            detRemision.Rows(i - 1).Item("Codigo") = detVentas.Rows(x - 1).Item("Codigo")
            detRemision.Rows(i - 1).Item("Descripcion") = detVentas.Rows(x - 1).Item("Descripcion")
            detRemision.Rows(i - 1).Item("Cantidad") = detVentas.Rows(x - 1).Item("Cantidad")
            detRemision.Rows(i - 1).Item("Eliminado") = detVentas.Rows(x - 1).Item("Eliminado")
            detRemision.Rows(i - 1).Item("CodProducto") = detVentas.Rows(x - 1).Item("CodProducto")
        Next

    End Sub
    ''' <summary>
    ''' Enter moves to TextBox29. Only a NUL character is suppressed.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim car As Short = Asc(e.KeyChar)
        If car = Keys.Enter Then
            TextBox29.Focus()
        End If
        If car = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up goes to TextBox18 and Down to TextBox29, following the same field order as the Enter key.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        'Es necesario solo para los upload. Me permite subir y bajar los campos.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub textbox29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox29.TextChanged
    End Sub

End Class
End Namespace
