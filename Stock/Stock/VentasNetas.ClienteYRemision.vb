' Part of the sales form. It suggests a list price for a product by searching its price rows in
' five passes, totals the customer's outstanding balance, and handles keyboard navigation and
' lookup validation for several entry fields. Window state and two colours are read from
' ElriVo.xml, in the executing assembly's folder, by Configuraciones, and written back when the
' form closes. Printing a remission copies detVentas into a new detRemision table, shows it in a
' Remision dialog and prints a Crystal Reports document on the printer looked up for this machine.
' Methods share form-level fields such as detPrecio, totalsaldo, minimafecha and nomImpresora, and
' the Tag values of the text boxes. Option Compare Text makes string comparisons in this file
' case-insensitive, including the XML key checks.
Option Compare Text

Imports System.Xml
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each pass is looser than the one before. Pass 1 needs the client type, the currency in
    ''' TextBox6.Tag and the priority in TextBox14.Tag to match. Pass 2 drops the priority. Passes 3
    ''' and 4 match the client type and the currency in TextBox15.Tag or TextBox16.Tag, then convert
    ''' the price. Pass 5 needs only the client type. If no row matches in any pass, the suggestion
    ''' stays 0.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long)
        Dim con As Integer, porcentaje As Integer
        Dim monto As Decimal, monto1 As Decimal, monto2 As Decimal, preciosugerido As Decimal
        Dim ds As DataSet
        Dim Varmoneda As Long
        ' The product's price rows are kept in the form-level detPrecio, which every pass below
        ' scans from the first row.
        ds = sentVentas.PreciosProducto(codigo, EmpCodigo).DataSet
        detPrecio = ds.Tables("Table")
        preciosugerido = 0
        porcentaje = 1
        Do While porcentaje <= 5
            For con = 0 To detPrecio.Rows.Count - 1
                Varmoneda = detPrecio.Rows(con).Item("codmoneda")
                ' Both are called with each row's currency before its price is read. The
                ' conversions below read canDecimales and the TxtMoneda1 and TxtMoneda24 boxes.
                DecimalPrecio(Varmoneda)
                CotizacionMonedaPrecio(Varmoneda)
                ' The raw price goes through txtPrecio.Text and is converted back to Decimal as
                ' monto. Passes 3 to 5 use monto as the base for their conversion.
                txtPrecio.Text = detPrecio.Rows(con).Item("precioventa")
                monto = txtPrecio.Text
                Select Case porcentaje
                    Case 1
                        If detPrecio.Rows(con).Item("codtipocliente") = tipocliente And detPrecio.Rows(con).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(con).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(con).Item("precioventa")
                            preciosugerido = txtPrecio.Text
                            ' Setting porcentaje to 5 and leaving the For means the increment
                            ' after Next pushes it to 6, which ends the Do While. The first match
                            ' in the tightest pass wins.
                            porcentaje = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(con).Item("codtipocliente") = tipocliente And detPrecio.Rows(con).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(con).Item("precioventa")
                            preciosugerido = txtPrecio.Text
                            porcentaje = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(con).Item("codtipocliente") = tipocliente And detPrecio.Rows(con).Item("codmoneda") = TextBox15.Tag Then
                            monto2 = TxtMoneda1.Text
                            monto1 = TxtMoneda24.Text
                            ' Converted price is monto times TxtMoneda24 divided by TxtMoneda1,
                            ' adjusted by Ajuste to canDecimales. For example, 100 with
                            ' TxtMoneda24 at 7000 and TxtMoneda1 at 1 gives 700000.
                            txtPrecio.Text = sentFuncion.Ajuste(Decimal.Divide(Decimal.Multiply(monto, monto1), monto2), canDecimales)
                            preciosugerido = txtPrecio.Text
                            porcentaje = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(con).Item("codtipocliente") = tipocliente And detPrecio.Rows(con).Item("codmoneda") = TextBox16.Tag Then
                            monto2 = TxtMoneda1.Text
                            monto1 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(Decimal.Divide(Decimal.Multiply(monto, monto1), monto2), canDecimales)
                            preciosugerido = txtPrecio.Text
                            porcentaje = 5
                            Exit For
                        End If

                    Case 5
                        ' Pass 5 has no Exit For, so later rows are still tested. The last row
                        ' with a matching client type sets the suggestion.
                        If detPrecio.Rows(con).Item("codtipocliente") = tipocliente Then
                            monto2 = TxtMoneda1.Text
                            monto1 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(Decimal.Divide(Decimal.Multiply(monto, monto1), monto2), canDecimales)
                            preciosugerido = txtPrecio.Text
                            porcentaje = 5
                        End If
                End Select
            Next
            ' Without a match, this moves on to the next, looser pass. After a match it lifts
            ' porcentaje from 5 to 6 and the search stops.
            porcentaje = porcentaje + 1
        Loop
        ' The result goes both to precioventalista and to TxtMoneda4, so the stored value and the
        ' shown value agree.
        precioventalista = preciosugerido
        TxtMoneda4.Text = preciosugerido
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
    ''' <summary>
    ''' Adds up the customer's invoice and pagare balances for the client key in TextBox2.Tag. Each
    ''' row contributes saldo times cotizacion1. For example, an invoice of 50 at rate 2 plus a
    ''' pagare of 10 at rate 1 gives 110.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr("saldo") * dr("cotizacion1"))
        End While
        dr.Close()
        
        ' Bindings are cleared first so that no bound source replaces the computed total written
        ' into TxtMoneda25.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub
    ''' <summary>
    ''' Sums saldocliente for the client in TextBox2.Tag and the date in TextBox5. The due dates and
    ''' counts are taken from the last row read; a due date counts only when its count column is
    ''' above zero.
    ''' </summary>
    Private Sub saldocliente()
        Dim fechafac As String, fechapagare As String
        Dim cuentafac As Integer, cuentapag As Integer
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)
        While dr.Read
            totalsaldo = totalsaldo + dr("saldocliente")
            fechafac = dr("vencimientofactura")
            fechapagare = dr("vencimientopagare")
            cuentafac = dr("cuentafactura")
            cuentapag = dr("cuentapagare")
        End While
        dr.Close()

        ' The pagare date is taken first. The invoice date replaces it only when earlier. For
        ' example, a pagare due 10 May and an invoice due 3 May leave 3 May.
        If cuentapag > 0 Then
            minimafecha = fechapagare
        End If
        If cuentafac > 0 Then
            ' An empty minimafecha means no date is held yet, so the invoice date is taken without
            ' comparison.
            If minimafecha <> "" Then
                If CDate(fechafac) < CDate(minimafecha) Then minimafecha = fechafac
            Else
                minimafecha = fechafac
            End If
        End If

        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

    End Sub

    ''' <summary>
    ''' Letters, digits, space, Backspace, Enter and the symbols / &amp; # @ * pass; any other key
    ''' is swallowed. Enter moves to TextBox3. The asterisk opens the SUCURSAL lookup instead of
    ''' being typed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)

        Dim Permitidos
        Permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " " & "*"
        If InStr(Permitidos, Chr(Car), CompareMethod.Text) = 0 Then
            ' Car = 0 marks the key as rejected. The last line then sets e.Handled, so the key
            ' never reaches the box.
            Car = 0
        Else
            If Car = Keys.Enter Then
                TextBox3.Focus()
            End If
            ' 42 is the character code of the asterisk.
            If Car = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A non-zero Campo_clave_tablas means a row was chosen. The key goes to Tag,
                ' NUMSUCURSAL to Text and DESSUCURSAL to Label31.
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                Car = 0
            End If
        End If
        If Car = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        ' Arrow keys move focus like Enter: Down goes forward to TextBox3 and Up goes back to
        ' TxtMoneda17.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks run only while cmdGrabar is enabled and the box has text. The typed NUMSUCURSAL is
    ''' resolved to its CODSUCURSAL key in Tag. A 0 result counts as not found: the user is warned
    ''' and focus returns. Otherwise Label31 shows the description.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length <> 0 Then
                Label31.Text = ""
                TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
                If TextBox17.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox17.Focus()
                Else
                    Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Among the add elements under configuration/Usuario, key Ventas with value 1 maximizes the
    ''' form and any other value restores it to normal. VentasColor1 and VentasColor2 set the two
    ''' colours. Ventas_Closing writes these same keys back.
    ''' </summary>
    Sub Configuraciones()
        Dim assemblyPath, assemblyLocation As String
        Dim assembly As Reflection.Assembly
        ' Creo un objeto FileInfo para saber la ruta donde se encuentra el assembly y poder acceder al XML que contiene las Configuraciones.
        assembly = Reflection.Assembly.GetExecutingAssembly
        assemblyLocation = assembly.Location
        assemblyPath = assemblyLocation
        assemblyPath = System.IO.Path.GetDirectoryName(assemblyLocation)

        Dim fi As New FileInfo(assemblyPath & "\ElriVo.xml")
        'Creo un objeto XmlDocument y lo cargo a través del objeto FileInfo, en este objeto se 
        'encuentra la persona que corresponde al nombre de usuario ingresado.
        Dim d As New XmlDocument
        d.Load(fi.FullName)
        Dim C As XmlNode
        ' Only child nodes named add are read, so other nodes under Usuario are passed over.
        For Each C In d("configuration")("Usuario")
            If C.Name = "add" Then
                If C.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If C.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If C.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' AColor reads a saved hex ARGB name as well as a colour name.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(C.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If C.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(C.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Stores the window state (1 when maximized, 0 otherwise) and Color1 and Color2 in the keys
    ''' Configuraciones reads, then saves the file so the next opening restores them. Then it
    ''' deactivates this machine and, when any authorization flag is 1, clears authorizations for
    ''' this machine and user. Failures only show a message and do not cancel the closing.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assemblyPath, assemblyLocation As String
        Dim assembly As Reflection.Assembly
        ' Creo un objeto FileInfo para saber la ruta donde se encuentra el assembly y poder acceder al XML que contiene las Configuraciones.
        assembly = Reflection.Assembly.GetExecutingAssembly
        assemblyLocation = assembly.Location
        assemblyPath = assemblyLocation
        assemblyPath = System.IO.Path.GetDirectoryName(assemblyLocation)

        Dim fi As New FileInfo(assemblyPath & "\ElriVo.xml")
        'Creo un objeto XmlDocument y lo cargo a través del objeto FileInfo, en este objeto se 
        'encuentra la persona que corresponde al nombre de usuario ingresado.
        Dim d As New XmlDocument
        d.Load(fi.FullName)
        Dim C As XmlNode
        For Each C In d("configuration")("Usuario")
            If C.Name = "add" Then
                If C.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        C.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        C.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If C.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    C.Attributes.GetNamedItem("value").Value = Color1
                End If
                If C.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    C.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Only add elements already in the file are updated; a missing key is not created, so its
        ' setting is not saved.
        d.Save(fi.FullName)

        If Not sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If
        If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
            If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills detVentas2 with the distinct values of Extrae(Codigo, 1, 6) over the rows of
    ''' detVentas, in first-seen order. For example, rows giving A, B, A produce A then B. When
    ''' detVentas is empty, detVentas2 is not rebuilt.
    ''' </summary>
    Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim NewColumn As DataColumn = New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(NewColumn)
            For m = 1 To detVentas.Rows.Count
                ban = 0
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                Dim arr As Integer
                ' Linear search of the values collected so far. ban = 1 marks a duplicate, which
                ' is not added again.
                For arr = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(arr - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim FilaNueva As DataRow
                    Dim cuenta As Integer

                    ' cuenta is the 1-based position of the row about to be added, so cuenta - 1
                    ' addresses it after Add.
                    cuenta = detVentas2.Rows.Count + 1
                    FilaNueva = detVentas2.NewRow()
                    detVentas2.Rows.Add(FilaNueva)
                    detVentas2.Rows(cuenta - 1).Item("Codigo") = madre
                End If
            Next
        End If
    End Sub
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' Scrolling the detail grid moves focus out of it: to TextBox9 while saving is possible,
        ' otherwise to cmdNuevo.
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' With rows, DgCuotas is bound to detCobranza in myDataSet2 and the current cell goes to
    ''' column 0 of the last row. With none, the table styles are cleared and the grid is left
    ''' unbound. Any exception is caught and ignored.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            Dim currentCell As System.Windows.Forms.DataGridCell
            DgCuotas.DataSource = Nothing

            'agregamos a grid1,tabla 2 la fila correspondiente
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim Row As Integer = detCobranza.Rows.Count - 1
                currentCell = New DataGridCell(Row, 0)
                DgCuotas.CurrentCell = currentCell
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If

        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The grid is refreshed each time Panel1 becomes visible, so it reflects the current
    ''' detCobranza rows.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub
    ''' <summary>
    ''' Opens ClienteMostrador2 for a new client when Van is 0, passing the number typed in
    ''' TextBox2. Otherwise it opens the dialog to modify the current client, passing TextBox2's
    ''' text and Tag, disabling several fields and showing cmdModificar. On OK with text in
    ''' TextBox2, TextBox2_Validated reloads the client; any other result returns focus to TextBox2.
    ''' </summary>
    Sub CargarCliente(ByVal Van As Long)
        Dim oform As New ClienteMostrador2
        Dim sentfuncion As New Funcion.Funcion
        Campo_clave_tablas = 0

        Dim Permitidos, u, s As String
        If Van = 0 Then
            ' Despite its name, Permitidos here lists refused characters: letters and symbols. Any
            ' of them in TextBox2 stops the method with the message that only digits and hyphens
            ' are accepted.
            Permitidos = ",.; :_" & "´" & "ç" & "¨" & "Ç" & "`" & "+" & "^" & "*" & "¡" & "º" & "ª" & "!" & "·" & "$" & "%" & "&" & "/" & "(" & ")" & "=" & "?" & "¿" & "¡" & "\" & "|" & "@" & "#" & "~" & "€" & "¬" & "[" & "]" & "{" & "}" & "<" & ">" & "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "@" & "*" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
            Dim long1 As Integer = TextBox2.Text.Trim.Length
            For i As Integer = 0 To long1 - 1
                s = TextBox2.Text.Substring(i, 1)
                ' InStr returns the 1-based position or 0, and a non-zero position counts as True.
                If InStr(Permitidos, s, CompareMethod.Text) Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TextBox2.Focus()
                    Exit Sub
                End If
            Next

            oform.TextBox2.Text = TextBox2.Text
            oform.TextBox4.Focus()
            If oform.DialogResult = Windows.Forms.DialogResult.OK Then
                TextBox2_Validated(Me, Nothing)
            Else
                TextBox2.Focus()
            End If

        Else
            'modificacion
            oform.TextBox1.Text = TextBox2.Text
            oform.TextBox1.Tag = TextBox2.Tag
            oform.TextBox2.Enabled = False
            oform.TextBox4.Enabled = False
            oform.TextBox17.Enabled = False
            oform.TextBox18.Enabled = False
            oform.TextBox7.Enabled = False
            oform.cmdModificar.Visible = True
            oform.TextBox6.Focus()
        End If
        oform.ShowDialog()
        If oform.DialogResult = Windows.Forms.DialogResult.OK Then
            If TextBox2.Text <> "" Then
                TextBox2_Validated(Me, Nothing)
            End If
        Else
            TextBox2.Focus()
        End If
        ' The dialog is disposed only after its DialogResult has been read.
        oform.Dispose()
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim Car As Short
        Car = Asc(e.KeyChar)
        ' Enter moves focus forward to TextBox20.
        If Car = Keys.Enter Then
            TextBox20.Focus()
        End If
        If Car = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Val turns the number typed in frmVencimiento's TextBox19 into days, with non-numeric text
    ''' giving 0. The instalment count is reset to 0. TextBox22 gets TextBox5's date plus those
    ''' days; for example, 1 March plus 30 gives 31 March. TextBox5 must hold text CDate accepts.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim oform As New frmVencimiento
        oform.TextBox19.Focus()
        oform.ShowDialog()
        frecuencia = Val(oform.TextBox19.Text)
        oform.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub
    ''' <summary>
    ''' Shows the existencias form modally, passing the product code through its Tag.
    ''' </summary>
    Function verexistencias(ByVal codigo_producto As Long)
        Dim existenciaactual, existencia As Decimal
        Dim oform As New existencias
        oform.Tag = codigo_producto
        oform.ShowDialog()
        oform.Dispose()
    End Function
    ''' <summary>
    ''' Asks for confirmation. On Yes the printer comes from nomImpresora or, when that is empty,
    ''' from the impresora column returned by sentdetpc.Ultimo for TextBox3.Tag and this machine,
    ''' keeping the last row read. Lookup errors are swallowed, so an unset printer ends in a
    ''' message rather than an exception.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim oform As New frmMensaje
        oform.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"

        oform.ShowDialog()
        If oform.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' nomImpresora is a form field, so once a printer is found later prints skip the
            ' lookup.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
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
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(nomImpresora)
            End If
        End If
        oform.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the path to DsBalance.xsd from the application path. Fills detRemision from detVentas
    ''' and shows it in the Remision dialog. Then binds the impRemision report to the data from
    ''' informes.ImpRemision and sends it to the named printer.
    ''' </summary>
    Sub Impremision(ByVal nomImpresora As String)
        Dim sistema As New Funcion.Sistema
        Dim informes As New SentInformes.Informes
        Dim impRemision As New impRemision

        Dim impPath As String = sistema.AppPath(False)
        Try
            Dim carpeta As String = impPath.Substring(impPath.Length - 3, 3)
            ' A path ending in bin loses its last four characters, the separator and bin. For
            ' example, C:\App\bin becomes C:\App, and the schema is looked for there.
            If carpeta = "bin" Then
                impPath = impPath.Substring(0, impPath.Length - 4)
            End If
        Finally
        End Try
        impPath = impPath & "\" & "DsBalance.xsd"
        Dim oform As Remision
        ' The table must be created before its rows are filled; both steps run before the dialog
        ' and the report read detRemision.
        MakeTableRemision()
        MakeDataSetRemision()
        oform = New Remision
        ' The dialog receives the same DataTable object that is printed afterwards.
        oform.Tag = detRemision
        oform.ShowDialog()
        oform.Dispose()
        impRemision.SetDataSource(informes.ImpRemision(impPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        impRemision.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy; 0 and 0 as start and end page print all pages.
        impRemision.PrintToPrinter(1, False, 0, 0)
        impRemision.Close()
        impRemision.Dispose()
    End Sub
    ''' <summary>
    ''' Cantidad is a String column, so quantities are printed as copied, without numeric
    ''' formatting. CodProducto is added last, after Eliminado.
    ''' </summary>
    Private Sub MakeTableRemision()

        detRemision = New DataTable("detRemision")
        'Creating DataColumn objects 
        Dim imp_lin, imp_Codigo, imp_Descripcion, imp_Cantidad, imp_de, imp_CodProducto As DataColumn
        Dim imp_eliminado As DataColumn

        imp_lin = New DataColumn("Lin", GetType(Long))
        imp_Codigo = New DataColumn("Codigo", GetType(String))
        imp_CodProducto = New DataColumn("CodProducto", GetType(Long))
        imp_Descripcion = New DataColumn("Descripcion", GetType(String))
        imp_Cantidad = New DataColumn("Cantidad", GetType(String))
        imp_eliminado = New DataColumn("Eliminado", GetType(Short))

        detRemision.Columns.Add(imp_lin)
        detRemision.Columns.Add(imp_Codigo)
        detRemision.Columns.Add(imp_Descripcion)
        detRemision.Columns.Add(imp_Cantidad)
        detRemision.Columns.Add(imp_eliminado)
        detRemision.Columns.Add(imp_CodProducto)

    End Sub
    ''' <summary>
    ''' Copies each row of detVentas, including its Eliminado flag, into detRemision. Lin numbers
    ''' continue from the rows already present: on a fresh table, three sales rows get Lin 1, 2 and
    ''' 3.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim impnew As DataRow
        Dim cuenta As Integer
        For cuenta = 1 To detVentas.Rows.Count
            Dim cuenta2 As Integer
            cuenta2 = detRemision.Rows.Count + 1
            impnew = detRemision.NewRow()
            impnew("Lin") = cuenta2
            detRemision.Rows.Add(impnew)
            detRemision.Rows(cuenta2 - 1).Item("Codigo") = detVentas.Rows(cuenta - 1).Item("Codigo")
            detRemision.Rows(cuenta2 - 1).Item("Descripcion") = detVentas.Rows(cuenta - 1).Item("Descripcion")
            detRemision.Rows(cuenta2 - 1).Item("Cantidad") = detVentas.Rows(cuenta - 1).Item("Cantidad")
            detRemision.Rows(cuenta2 - 1).Item("Eliminado") = detVentas.Rows(cuenta - 1).Item("Eliminado")
            detRemision.Rows(cuenta2 - 1).Item("CodProducto") = detVentas.Rows(cuenta - 1).Item("CodProducto")
        Next cuenta
    End Sub

    Private Sub TxtMoneda27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.Validated

    End Sub
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress

        Dim Car As Short
        Car = Asc(e.KeyChar)
        ' Enter moves focus forward to TextBox29.
        If Car = Keys.Enter Then
            TextBox29.Focus()
        End If
        If Car = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled, its caption is &amp;Grabar and TxtMoneda27 has text.
    ''' The text is uppercased and looked up in CLIENTES by NUMCLIENTE. A positive key fills Label47
    ''' with the trimmed APELLIDO and NOMBRE; a 0 leaves the label empty. An empty box warns that a
    ''' professional must be assigned.
    ''' </summary>
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper
                Label47.Text = ""
                If TextBox29.Text <> "" Then
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo, True)
                    If TextBox29.Tag > 0 Then
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo, True)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If
            End If

        End If
    End Sub

    Private Sub textbox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        ' Up is matched but does nothing, so focus stays put; Down goes to TextBox18.
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

End Class
End Namespace
