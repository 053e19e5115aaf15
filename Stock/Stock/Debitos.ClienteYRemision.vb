' Handles part of a sales form: suggesting a unit price from the product's price lists, totalling
' the client's balances, choosing a branch, saving window settings, and building and printing a
' remission note from the sale lines. Many methods share form-level fields rather than parameters:
' dr, totalsaldo, minimafecha, detPrecio, detVentas, detRemision, Campo_clave_tablas and
' Principal.nomImpresora. Configuraciones reads ElriVo.xml from the assembly folder, and the
' Closing handler writes the same file back. For printing, Impremision calls MakeTableRemision
' before MakeDataSetRemision, shows the Remision form with the filled table, then sends the report
' to the printer.
Imports System.Data.SqlClient
Imports System.Xml
Imports Funcion
Imports BD.Persistencia
Imports System.IO

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans the product's price rows in up to five passes, and each pass matches more loosely.
    ''' Pass 1 needs the list, the currency in TextBox6.Tag and the priority in TextBox14.Tag. Pass
    ''' 2 drops the priority. Passes 3 and 4 take the currency in TextBox15.Tag or TextBox16.Tag and
    ''' convert the price. Pass 5 takes any row of the list and converts it. The first pass that
    ''' matches wins, and the result is 0 when no pass matches.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i, e As Integer
        Dim mPrecioSugerido As Decimal
        Dim mPrecioOriginal As Decimal
        Dim MonedaItemCotizacion As Decimal
        Dim CotizacionLocal As Decimal
        Dim Ds As DataSet
        Dim codmonedaLocalSugerido As Long
        Dim codigolista As Long
        Dim PER As Decimal
        'cod_lista del Clientes asocia
        codigolista = CODIGO_LISTA
        Ds = SentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = Ds.Tables("Table")
        mPrecioSugerido = 0
        e = 1
        ' e is both the pass number and the exit flag: a match sets it to 5, and the increment at
        ' the end of the loop makes it 6, which ends the Do.
        Do While e <= 5
            For i = 0 To detPrecio.Rows.Count - 1 Step 1
                codmonedaLocalSugerido = detPrecio.Rows(i).Item("codmoneda")
                ' Both helpers run for every row, matching or not, before the row's price is read.
                DecimalPrecio(codmonedaLocalSugerido)
                CotizacionMonedaPrecio(codmonedaLocalSugerido)
                ' txtPrecio is overwritten with each scanned row's price, and mPrecioOriginal is
                ' parsed from it, so the conversions below start from the current row's price.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                mPrecioOriginal = CType(txtPrecio.Text, Decimal)
                PER = CType(detPrecio.Rows(i).Item("codlista"), Decimal)
                Select Case e
                    Case 1
                        ''verificar el cod_lista esoga al puesto que esta logueado,si es asi significaq ue se le sugiere el precio de lista que tiene asosiado
                        ''a su máquina
                        If detPrecio.Rows(i).Item("codlista") = codigolista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            mPrecioSugerido = CDec(txtPrecio.Text)
                            e = 5
                            Exit For
                        End If

                    Case 2
                        ''verificar el cod_lista esoga al puesto que esta logueado,si es asi significaq ue se le sugiere el precio de lista que tiene asosiado
                        ''a su máquina

                        If detPrecio.Rows(i).Item("CODLISTA") = codigolista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            mPrecioSugerido = CDec(txtPrecio.Text)
                            e = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = codigolista And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            MonedaItemCotizacion = CType(Me.TxtMoneda1.Text, Decimal)
                            CotizacionLocal = CType(Me.TxtMoneda24.Text, Decimal)
                            ' Converts by multiplying by TxtMoneda24 and dividing by TxtMoneda1,
                            ' then rounds to canDecimales, e.g. price 10 with TxtMoneda24 = 7000
                            ' and TxtMoneda1 = 1 gives 70000.
                            txtPrecio.Text = sentFuncion.Ajuste((mPrecioOriginal * CotizacionLocal) / MonedaItemCotizacion, canDecimales)
                            mPrecioSugerido = CDec(txtPrecio.Text)
                            e = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = codigolista And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            MonedaItemCotizacion = CType(TxtMoneda1.Text, Decimal)
                            CotizacionLocal = CType(TxtMoneda24.Text, Decimal)
                            txtPrecio.Text = sentFuncion.Ajuste((mPrecioOriginal * CotizacionLocal) / MonedaItemCotizacion, canDecimales)
                            mPrecioSugerido = CDec(txtPrecio.Text)
                            e = 5
                            Exit For
                        End If
                    Case 5
                        ' There is no Exit For in this last pass, so when several rows carry the
                        ' list code, the last one scanned sets the price.
                        If detPrecio.Rows(i).Item("CODLISTA") = codigolista Then
                            MonedaItemCotizacion = CType(Me.TxtMoneda1.Text, Decimal)
                            CotizacionLocal = CType(Me.TxtMoneda24.Text, Decimal)
                            txtPrecio.Text = sentFuncion.Ajuste((mPrecioOriginal * CotizacionLocal) / MonedaItemCotizacion, canDecimales)
                            mPrecioSugerido = CDec(txtPrecio.Text)
                            e = 5
                        End If
                End Select

            Next
            e = e + 1
        Loop
        ' The suggested price goes both to PrecioVentaLista and to TxtMoneda4; with no match both
        ' become 0.
        PrecioVentaLista = mPrecioSugerido
        TxtMoneda4.Text = mPrecioSugerido
        TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
    End Sub
    'Calcular solo la Factura y Pagare
    Private Sub saldoclienteSoloFacturayPagare()
        ' Adds every invoice balance and then every promissory-note balance, each times its
        ' cotizacion1, e.g. saldo 100 at 7000 adds 700000, so rows in different currencies are
        ' summed in one unit.
        totalsaldo = 0

        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))

        End While
        ' The shared reader must be closed before dr is reused for the second query.
        dr.Close()
        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
        ' Bindings are cleared before the total is written, so the text box shows this computed
        ' value and is no longer tied to a data source.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        Me.TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
    End Sub
    ''' <summary>
    ''' Sums the client's balance and cheque amounts over the rows returned for the date in
    ''' TextBox5. The due dates and counts come from the last row read. It then shows the available
    ''' credit and the cheque total.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        totalcheques = 0

        dr = Me.SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)
        Dim vencfac As String
        Dim venscpagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            vencfac = dr.Item("vencimientofactura")
            venscpagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")

        End While
        dr.Close()

        ' minimafecha is not reset here, so when there are no promissory notes, a value left by an
        ' earlier call still takes part in the comparison below.
        If cuentapagare > 0 Then minimafecha = venscpagare


        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                ' Both strings are parsed as dates, and the earlier one is kept as the earliest
                ' pending due date.
                If CType(vencfac, Date) < CType(minimafecha, Date) Then
                    minimafecha = vencfac
                End If
            Else
                minimafecha = vencfac
            End If
        End If

        TxtMoneda25.DataBindings.Clear()
        ' Shows the remaining credit, e.g. limit 5000000 minus balance 1200000 shows 3800000; a
        ' negative result means the limit is exceeded.
        TxtMoneda25.Text = LimiteCredito - totalsaldo
        Me.TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        Me.TxtMoneda35.TextoSQL(Me.TxtMoneda35.Text)

    End Sub

    ''' <summary>
    ''' Only letters, accented vowels, digits, / &amp; # @, Backspace, Enter, space and * get
    ''' through; any other key is reset to 0 and swallowed. Enter moves focus, and * opens a branch
    ''' lookup when the box is editable.
    ''' </summary>
    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim carc As Object
        carc = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " " & Chr(42)
        ' InStr returns 0 when the typed character is not in the allowed set.
        If InStr(CStr(carc), CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Focus passes through TextBox3 and ends on TextBox24.
                TextBox3.Focus()
                TextBox24.Focus()
            End If
            If KeyAscii = 42 And Me.txtNumSucursal.ReadOnly = False Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                ' buscar_tabla leaves its choice in Campo_clave_tablas, and 0 means nothing was
                ' chosen, so the number, code and description are cleared.
                If Campo_clave_tablas = 0 Then
                    Me.txtNumSucursal.Tag = 0
                    Me.txtNumSucursal.Text = ""
                    Me.lblDescripSuc.Text = ""
                Else
                    Me.txtNumSucursal.Tag = Campo_clave_tablas
                    Me.txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                    Me.lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                End If
                ' Marked handled so the asterisk itself is not typed into the box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between the neighbouring input fields.
    ''' </summary>
    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox23.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only while saving is enabled and the box is not empty. It turns the typed branch number
    ''' into its code, with 0 meaning not found. It then loads the description and the number of the
    ''' branch this one belongs to.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        If Me.cmdGrabar.Enabled Then
            If txtNumSucursal.Text.Length = 0 Then Exit Sub

            lblDescripSuc.Text = ""
            txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.txtNumSucursal.Text, Principal.EmpCodigo)
            If txtNumSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                txtNumSucursal.Focus()
            Else
                lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.txtNumSucursal.Text, Principal.EmpCodigo)
                codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Me.txtNumSucursal.Tag, Principal.EmpCodigo)
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
                ' When the parent lookup gives 0, the branch's own number is used instead.
                If numSucursalPertenece = 0 Then numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.txtNumSucursal.Tag, Principal.EmpCodigo)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in ElriVo.xml, next to the running
    ''' assembly. Key Ventas with value 1 maximizes the form, and any other value restores it.
    ''' MadreColor1 and MadreColor2 give the gradient corner colours by colour name.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As System.Reflection.Assembly
        Dim strAsmLoc As String
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        strAsmLoc = asm.Location
        Dim p As String = strAsmLoc

        p = System.IO.Path.GetDirectoryName(strAsmLoc)
        Dim archivo As New FileInfo(p + "\ElriVo.xml")

        Dim doc As New XmlDocument

        ' Load throws if the file is absent.
        doc.Load(archivo.FullName)

        For Each nodoconfig As System.Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If nodoconfig.Name = "add" Then
                If nodoconfig.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If nodoconfig.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodoconfig.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = Color.FromName(nodoconfig.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodoconfig.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = Color.FromName(nodoconfig.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves the form's maximized state (1 or 0) and the current Color1 and Color2 into the same
    ''' XML file that Configuraciones reads. It then marks this machine inactive and, if either
    ''' authorization flag is set, clears its authorizations. Failures only show a message; the
    ''' close itself is not cancelled.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As System.Reflection.Assembly
        Dim strAsmLoc As String
        asm = System.Reflection.Assembly.GetExecutingAssembly()
        strAsmLoc = asm.Location
        Dim p As String = strAsmLoc

        p = System.IO.Path.GetDirectoryName(strAsmLoc)
        Dim archivo As New FileInfo(p + "\ElriVo.xml")

        Dim doc As New XmlDocument

        doc.Load(archivo.FullName)

        For Each nodoconfig As System.Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If nodoconfig.Name = "add" Then
                If nodoconfig.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodoconfig.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoconfig.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodoconfig.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    nodoconfig.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodoconfig.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    nodoconfig.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(archivo.FullName)

        If Not sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) Then Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, CType(Me.txtNumSucursal.Tag, Long), Principal.UsuCodigo) Then Mensaje("Ha ocurrido un error al tratar de modificar")
        End If

    End Sub

    ''' <summary>
    ''' Builds detVentas2 as the distinct values Cadenas.Extrae returns with arguments 1 and 6 for
    ''' each sale line's Codigo, in first-seen order. A line whose value is already present adds no
    ''' row. With no sale lines, detVentas2 is left as it was.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        If Me.detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim detalle As Integer
            Dim codigo2 As New DataColumn("Codigo", GetType(String))
            detVentas2.Columns.Add(codigo2)

            For m = 1 To Me.detVentas.Rows.Count
                ban = 0
                madre = Cadenas.Extrae(Me.detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                ' Linear search of the rows added so far, and ban = 1 records a duplicate.
                For detalle = 1 To Me.detVentas2.Rows.Count
                    madretabla = Me.detVentas2.Rows(detalle - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    '            ********AGREGAR NUEVA FILA CON FORMATO
                    Dim detlle As Integer
                    Dim NewRow As DataRow
                    detlle = Me.detVentas2.Rows.Count + 1
                    NewRow = detVentas2.NewRow()
                    detVentas2.Rows.Add(NewRow)
                    ' *****CARGAR CAMPOS DE LA FILA 
                    Me.detVentas2.Rows(detlle - 1).Item("Codigo") = madre

                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus away from it: to TxtMoneda3 while editing, otherwise
    ''' to the New button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds the detCobranza table of myDataSet2 and moves the current cell to its last row. When
    ''' the table is empty it clears the styles and the source instead. Any exception is caught and
    ''' ignored.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            Me.DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                Me.DgCuotas.DataSource = Me.myDataSet2.Tables("detCobranza")
                Dim pos As Integer = detCobranza.Rows.Count - 1
                Dim tem As New DataGridCell(pos, 0)
                Me.DgCuotas.CurrentCell = tem
            Else
                Me.DgCuotas.TableStyles.Clear()

                Me.DgCuotas.DataSource = Nothing
            End If

        Catch ex As Exception
        Finally
        End Try
    End Sub
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        ' The instalments grid is refreshed each time Panel1 becomes visible.
        If Panel1.Visible Then MostrarDataGrid()
    End Sub

    ''' <summary>
    ''' Opens the client dialog with TextBox2's text filled in. On OK it reruns TextBox2_Validated,
    ''' passing Nothing as the event args, so the chosen client is loaded as if typed; otherwise
    ''' focus goes back to TextBox2.
    ''' </summary>
    Public Sub CargarCliente()
        Dim frmCliente As New ClienteMostradorSET
        Dim m As New Funcion.Funcion
        Campo_clave_tablas = 0
        '       **************PASAR VALORES A LAESTRADA************************************************'
        frmCliente.TextBox2.Text = TextBox2.Text
        frmCliente.TextBox4.Focus()
        frmCliente.ShowDialog()
        Dim e As System.EventArgs
        If frmCliente.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2_Validated(Me, e)
        Else
            TextBox2.Focus()

        End If
        frmCliente.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves focus to TextBox9; the check for 0 only catches a NUL character.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox21.Focus()
            Case Keys.Down
                Me.TextBox23.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Takes the number of days from frmVencimiento; Val gives 0 for empty or non-numeric text. It
    ''' resets the instalment count and sets the first due date to TextBox5's date plus that many
    ''' days, e.g. 30 days gives the date a month later.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim frm As New frmVencimiento
        frm.TextBox19.Focus()
        frm.ShowDialog()
        frecuencia = Val(frm.TextBox19.Text)
        frm.Dispose()
        cantidadcuotas = 0
        Me.NumericUpDown1.Value = cantidadcuotas
        Me.TextBox22.Text = CType(TextBox5.Text, Date).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Same as CargarVencimiento, but the days come from TextBox26 and no dialog is shown.
    ''' </summary>
    Private Sub CargarPrimerVencimiento()
        frecuencia = Val(Me.TextBox26.Text)
        cantidadcuotas = 0
        Me.NumericUpDown1.Value = cantidadcuotas
        Me.TextBox22.Text = CType(TextBox5.Text, Date).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Shows the stock form modally, passing the product code through its Tag; nothing is returned.
    ''' </summary>
    Function verexistencias(ByVal codigo_producto As Long)
        Dim frmExistencias As New existencias
        frmExistencias.Tag = codigo_producto
        frmExistencias.ShowDialog()
        frmExistencias.Dispose()
    End Function

    ''' <summary>
    ''' Asks whether to print the remission note. If no printer name is cached in
    ''' Principal.nomImpresora, it takes the impresora of the rows from sentdetpc.Ultimo for this
    ''' machine, where the last row read wins. Lookup errors are ignored, and a message is shown if
    ''' the name is still empty.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.Yes Then
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try
            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(Principal.nomImpresora)
            End If
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Finds DsInforme.xsd in the application folder or, when running from a bin folder, in its
    ''' parent. It builds detRemision from the sale lines and shows it in the Remision form. Then it
    ''' prints one copy of the report to the given printer.
    ''' </summary>
    Sub Impremision(ByVal nomImpresora As String)
        Dim asm As New Funcion.Sistema, p As String
        Dim vReportes As New SentInformes.Informes
        Dim imp As New impRemision
        p = asm.AppPath(False)
        Dim cadena As String
        cadena = p.Substring(p.Length - 3, 3)
        If cadena = "bin" Then
            ' Cuts the last four characters, the backslash and bin, e.g. ...\App\bin becomes
            ' ...\App.
            p = p.Substring(0, p.Length - 4)
        End If
        p = p + "\DsInforme.xsd"
        MakeTableRemision()
        MakeDataSetRemision()
        Dim frmRemision As New Remision
        ' The Remision form gets the table through its Tag, and it is printed after that form
        ' closes.
        frmRemision.Tag = detRemision
        frmRemision.ShowDialog()
        frmRemision.Dispose()

        Try
            imp.SetDataSource(vReportes.ImpRemision(p, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, Me.TextBox1.Text, canDecimales, detRemision))
            imp.PrintOptions.PrinterName = nomImpresora
            imp.PrintToPrinter(1, False, 0, 0)
        Finally
            imp.Close()
            imp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Replaces detRemision with a new empty table, so each print starts without earlier lines; it
    ''' must run before MakeDataSetRemision.
    ''' </summary>
    Private Sub MakeTableRemision()
        detRemision = New DataTable("detRemision")
        Dim linea As New DataColumn("Lin", GetType(Long))
        Dim codimg As New DataColumn("Codigo", GetType(String))
        Dim codigoproducto As New DataColumn("CodProducto", GetType(Long))
        Dim descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Can As New DataColumn("Cantidad", GetType(String))
        Dim elim As New DataColumn("Eliminado", GetType(Short))
        detRemision.Columns.Add(linea)
        detRemision.Columns.Add(codimg)
        detRemision.Columns.Add(descripcion)
        detRemision.Columns.Add(Can)
        detRemision.Columns.Add(elim)
        detRemision.Columns.Add(codigoproducto)

    End Sub
    ''' <summary>
    ''' Copies every sale line, including those whose Eliminado flag is set, into detRemision, and
    ''' numbers Lin from 1. Columns are filled by name, so the order they were added in does not
    ''' matter here.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim newRow As DataRow
        Dim i As Integer
        Dim detalle As Integer
        For i = 1 To Me.detVentas.Rows.Count
            detalle = detRemision.Rows.Count + 1
            newRow = detRemision.NewRow()
            newRow.Item("Lin") = detalle

            detRemision.Rows.Add(newRow)
            detRemision.Rows(detalle - 1).Item("Codigo") = Me.detVentas.Rows(i - 1).Item("Codigo")
            detRemision.Rows(detalle - 1).Item("Descripcion") = Me.detVentas.Rows(i - 1).Item("Descripcion")
            detRemision.Rows(detalle - 1).Item("Cantidad") = Me.detVentas.Rows(i - 1).Item("Cantidad")
            detRemision.Rows(detalle - 1).Item("Eliminado") = Me.detVentas.Rows(i - 1).Item("Eliminado")
            detRemision.Rows(detalle - 1).Item("CodProducto") = Me.detVentas.Rows(i - 1).Item("CodProducto")

        Next

    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox29; the check for 0 only catches a NUL character.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox29.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus to TextBox18 and TextBox29.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox29.Focus()
        End Select
    End Sub


End Class
End Namespace
