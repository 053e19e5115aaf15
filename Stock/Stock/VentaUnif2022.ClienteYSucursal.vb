' Part of the sales form: it suggests a product's price from its price list, totals a customer's
' balance, handles the branch field and the customer dialog, binds the installments grid, and
' loads and saves window settings in ElriVo.xml. SugerirPrecio, Saldocliente and
' SaldoclienteSoloFacturayPagare share form fields (detPrecio, dr, totalsaldo, minimafecha) with
' the rest of the class and leave their results in text boxes. The reader field dr is reused, so
' each reader is closed before the next query opens. Option Compare Text makes every string
' comparison and InStr here case-insensitive.
Option Compare Text
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans the product's price rows in up to five passes, each with a looser match on the
    ''' customer type, and stops at the first match. A match sets prioridad to 5 and the increment
    ''' after the row scan takes it to 6, which ends the Do loop. Passes 1 and 2 use the row's price
    ''' as it is. Passes 3 to 5 convert it, so with precio 10, TxtMoneda24 5 and TxtCotizacion1 2
    ''' the value passed to Ajuste is 10 * 5 / 2 = 25.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Int64)
        Dim precio As Decimal
        Dim paridad As Decimal
        Dim paridad2 As Decimal
        Dim cotizacioncliente As Decimal
        Dim codmoneda As Int64
        Dim ds As DataSet
        Dim fila As Integer
        Dim prioridad As Integer
        ' The rows are kept in the form field detPrecio, so other code sees the last product
        ' priced.
        ds = sentVentas.PreciosProducto(codigo, Principal.EmpCodigo).DataSet
        detPrecio = ds.Tables("Table")
        prioridad = 1
        Do While prioridad <= 5
            For fila = 0 To detPrecio.Rows.Count - 1
                ' This is reset for every row, so if no pass matches, the result left after the
                ' last row is 0. An empty table also gives 0.
                cotizacioncliente = 0
                codmoneda = CLng(detPrecio.Rows(fila).Item("codmoneda"))
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                ' Every row loads its own price into txtPrecio and precio before being tested. The
                ' conversion in passes 3 to 5 therefore uses the price of the matching row, and
                ' txtPrecio keeps the last row's price when nothing matches.
                txtPrecio.Text = CStr(detPrecio.Rows(fila).Item("precioventa"))
                precio = CDec(txtPrecio.Text)
                Select Case prioridad
                    Case 1
                        ' Pass 1 needs the customer type, the currency in TxtMonedaPrincipal.Tag
                        ' and the priority in TextBox14.Tag to all match.
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente And detPrecio.Rows(fila).Item("codmoneda") = TxtMonedaPrincipal.Tag And detPrecio.Rows(fila).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = CStr(detPrecio.Rows(fila).Item("precioventa"))
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            cotizacioncliente = txtPrecio.Text
                            prioridad = 5
                            Exit For
                        End If
                    Case 2
                        ' Pass 2 drops the priority condition.
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente And detPrecio.Rows(fila).Item("codmoneda") = TxtMonedaPrincipal.Tag Then
                            txtPrecio.Text = CStr(detPrecio.Rows(fila).Item("precioventa"))
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            cotizacioncliente = txtPrecio.Text
                            prioridad = 5
                            Exit For
                        End If
                    Case 3
                        ' Passes 3 and 4 accept the currencies in TextBox15.Tag and TextBox16.Tag.
                        ' Pass 5 accepts any currency for the customer type.
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente And detPrecio.Rows(fila).Item("codmoneda") = TextBox15.Tag Then
                            paridad = CDec(TxtCotizacion1.Text)
                            paridad2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentfuncion.Ajuste(precio * paridad2 / paridad, canDecimales)
                            cotizacioncliente = txtPrecio.Text
                            prioridad = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente And detPrecio.Rows(fila).Item("codmoneda") = TextBox16.Tag Then
                            paridad = CDec(TxtCotizacion1.Text)
                            paridad2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentfuncion.Ajuste(precio * paridad2 / paridad, canDecimales)
                            cotizacioncliente = txtPrecio.Text
                            prioridad = 5
                            Exit For
                        End If

                    Case 5
                        If detPrecio.Rows(fila).Item("codtipocliente") = tipocliente Then
                            paridad = CDec(TxtCotizacion1.Text)
                            paridad2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentfuncion.Ajuste(precio * paridad2 / paridad, canDecimales)
                            cotizacioncliente = txtPrecio.Text
                            prioridad = 5
                            Exit For
                        End If
                End Select
            Next
            prioridad = prioridad + 1
        Loop
        ' Shows the chosen price, or 0 when no row matched.
        TxtProductoPrecio.Text = CStr(cotizacioncliente)
        TxtProductoPrecio.TextoSQL(TxtProductoPrecio.Text)
    End Sub
    ''' <summary>
    ''' Adds up the balances of invoices and then of promissory notes into the form field
    ''' totalsaldo. Each balance is weighted by its row's cotizacion1, so saldo 50 at cotizacion1 2
    ''' adds 100.
    ''' </summary>
    Private Sub SaldoclienteSoloFacturayPagare()
        Dim sentsaldocliente As SentSaldoCliente.SaldoCliente
        sentsaldocliente = New SentSaldoCliente.SaldoCliente
        totalsaldo = 0
        dr = sentsaldocliente.SaldoFactura(CLng(TxtCliente.Tag), Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldo") * dr.Item("cotizacion1")
        End While

        ' The reader must be closed before dr is given the second reader.
        dr.Close()
        dr = sentsaldocliente.SaldoPagare(CLng(TxtCliente.Tag), Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldo") * dr.Item("cotizacion1")
        End While
        dr.Close()
        ' Clearing the bindings stops a bound value from replacing the total written next.
        TxtSaldoCliente.DataBindings.Clear()
        TxtSaldoCliente.Text = CStr(totalsaldo)
        TxtSaldoCliente.TextoSQL(TxtSaldoCliente.Text)
    End Sub
    ''' <summary>
    ''' Sums saldocliente over every row the query returns for the customer and the sale date. The
    ''' due dates and counts are overwritten on each row, so only the last row's values are used
    ''' afterwards. The earlier of the two due dates is left in the form field minimafecha.
    ''' </summary>
    Private Sub Saldocliente()
        Dim sentsaldocliente As SentSaldoCliente.SaldoCliente
        Dim vencimientofactura As String
        Dim vencimientopagare As String
        Dim fechafactura As String
        Dim fechapagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer
        vencimientofactura = ""
        vencimientopagare = ""
        sentsaldocliente = New SentSaldoCliente.SaldoCliente
        totalsaldo = 0
        dr = sentsaldocliente.SaldoCliente(CLng(TxtCliente.Tag), Principal.EmpCodigo, TxtFechaVenta.Text)
        While dr.Read
            vencimientofactura = CStr(dr.Item("vencimientofactura"))
            vencimientopagare = CStr(dr.Item("vencimientopagare"))
            cuentafactura = CInt(dr.Item("cuentafactura"))
            cuentapagare = CInt(dr.Item("cuentapagare"))
            totalsaldo = totalsaldo + dr.Item("saldocliente")

        End While
        dr.Close()
        ' minimafecha is not cleared here. When cuentapagare is 0, the invoice date is compared
        ' with whatever value minimafecha already held.
        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                ' The invoice due date replaces the note's date only when it is strictly earlier.
                If CDate(vencimientofactura) < CDate(minimafecha) Then
                    minimafecha = vencimientofactura
                End If
            Else
                minimafecha = vencimientofactura
            End If
        End If
        TxtSaldoCliente.DataBindings.Clear()
        TxtSaldoCliente.Text = CStr(totalsaldo)
        TxtSaldoCliente.TextoSQL(TxtSaldoCliente.Text)
    End Sub


    ''' <summary>
    ''' Filters the branch field's keys. A key outside the allowed set sets KeyAscii to 0, which
    ''' marks the event handled and drops the key. Enter moves focus to the customer field. An
    ''' asterisk opens the branch lookup and is itself swallowed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSucursal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Caracteres As Object

        Caracteres = "abcdefghijklmnÑopqrstuvwxyzABCDEFGHIJKLMNñOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Microsoft.VisualBasic.ChrW(Keys.Back) + Microsoft.VisualBasic.ChrW(Keys.Enter) + " *"
        If InStr(CStr(Caracteres), CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtCliente.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' The lookup leaves the chosen key in Campo_clave_tablas, and a value of 0 means
                ' nothing was picked, so the field is left as it was.
                If CDbl(Campo_clave_tablas) <> 0 Then
                    TxtSucursal.Tag = Campo_clave_tablas
                    TxtSucursal.Text = Campo_numero_tablas
                    LblSucursal.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The up and down arrows move between the discount, branch and customer fields.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha hacia arriba
                TxtDescuento.Focus()
            Case Keys.Down 'Flecha hacia abajo
                TxtCliente.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Runs only while CmdGrabar is enabled, and an empty branch number is left unchecked.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSucursal.Validated
        If CmdGrabar.Enabled = True Then
            If TxtSucursal.Text.Length = 0 Then Exit Sub
            LblSucursal.Text = ""
            TxtSucursal.Tag = sentfuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TxtSucursal.Text, Principal.EmpCodigo, True)
            ' Validar_Tabla's result goes into the Tag, and 0 is treated as "not found". The user
            ' is sent back to the field, and the label stays empty.
            If TxtSucursal.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TxtSucursal.Focus()
            Else
                LblSucursal.Text = sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TxtSucursal.Text, Principal.EmpCodigo, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Restores window state and colours from ElriVo.xml.
    ''' </summary>
    Sub Configuraciones()

        'APERTURA DEL ARCHIVO
        Dim NodeConfig As XmlNode
        Dim ensamblado As System.Reflection.Assembly

        Dim s As String
        Dim texline As String
        Dim Path As String
        ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        s = ensamblado.Location
        texline = s

        Path = System.IO.Path.GetDirectoryName(s)

        ' The file is looked up in the folder of the executing assembly, not in the current
        ' directory.
        Dim fi As New FileInfo(Path & "\ElriVo.xml")
        Dim appSettings As New XmlDocument
        appSettings.Load(fi.FullName)

        ' Only the child elements named add under configuration/Usuario are read. Each one must
        ' carry both a key and a value attribute, or GetNamedItem returns Nothing and reading
        ' .Value throws.
        For Each NodeConfig In appSettings("configuration")("Usuario")
            If NodeConfig.Name = "add" Then
                If NodeConfig.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If NodeConfig.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If NodeConfig.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Colours are stored by name and turned back into colours with Color.FromName.
                    TopLeftColor.Color = System.Drawing.Color.FromName(NodeConfig.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If NodeConfig.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(NodeConfig.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Writes window state and colours back to ElriVo.xml, then deactivates this machine and
    ''' clears authorizations.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'APERTURA DEL ARCHIVO
        Dim NodeConfig As XmlNode
        Dim ensamblado As System.Reflection.Assembly

        Dim s As String
        Dim texline As String
        Dim Path As String
        ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        s = ensamblado.Location
        texline = s

        Path = System.IO.Path.GetDirectoryName(s)
        ' The same file and the same add elements that Configuraciones reads are rewritten, so the
        ' two methods must agree on the key names.
        Dim fi As New FileInfo(Path & "\ElriVo.xml")
        Dim appSettings As New XmlDocument
        appSettings.Load(fi.FullName)

        For Each NodeConfig In appSettings("configuration")("Usuario")
            If NodeConfig.Name = "add" Then
                If NodeConfig.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodeConfig.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodeConfig.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If NodeConfig.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' The colours saved come from the fields Color1 and Color2, not from
                    ' TopLeftColor and BottomRightColor.
                    NodeConfig.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodeConfig.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    NodeConfig.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        appSettings.Save(fi.FullName)
        ' After saving, the machine's record is updated with 0 for this company, branch, IP
        ' address and user. A failure is only reported and does not stop the form from closing.
        If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If
        ' Stored authorizations are cleared only when at least one of the three authorization
        ' flags equals 1.
        If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
            If sentautorizacion.Limpiar(CLng(Principal.IpMaquina), Principal.EmpCodigo, Principal.SucCodigo, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus back to the product field while a sale is being
    ''' edited, and to CmdNuevo otherwise.
    ''' </summary>
    Private Sub DgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgDetalle.Scroll
        If CmdGrabar.Enabled = True Then
            TxtProducto.Focus()
        Else
            CmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Binds the installments grid to the detCobranza table of myDataSet2 and selects the first
    ''' column of the last row. When detCobranza has no rows, the grid's table styles and data
    ''' source are cleared instead. Any exception is shown with Mensaje.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim nRowIdx As Integer = detCobranza.Rows.Count - 1
                Dim cell As New DataGridCell(nRowIdx, 0)
                DgCuotas.CurrentCell = cell
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
            Mensaje(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Handles three panels but acts only while Panel1 is visible, so a change on Panel4 or Panel5
    ''' also rebinds the grid while Panel1 is shown.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged, Panel5.VisibleChanged, Panel1.VisibleChanged
        If Panel1.Visible = True Then
            Call MostrarDataGrid()
        End If
    End Sub
    ''' <summary>
    ''' Opens the customer dialog. When Van is 0, it creates a customer from the typed document
    ''' number. For any other Van, it opens the current customer for editing with some fields
    ''' locked. When the dialog returns OK and a customer is entered, TxtCliente_Validated is called
    ''' again to reload it.
    ''' </summary>
    Sub CargarCliente(ByVal Van As Int64)
        Dim sentcliente As ClienteMostrador2
        ' This local variable hides the form's own sentfuncion inside this method.
        Dim sentfuncion As Funcion.Funcion
        sentcliente = New ClienteMostrador2
        sentfuncion = New Funcion.Funcion
        Campo_clave_tablas = 0
        If Van = 0 Then
            Dim errores As String
            ' Any character in this list rejects the entry. Digits and the hyphen are not listed,
            ' so they pass.
            errores = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>" & "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & Microsoft.VisualBasic.ChrW(Keys.Back) & Microsoft.VisualBasic.ChrW(Keys.Enter) & " "
            Dim iiiii As Integer
            Dim jjjjj As String
            Dim largoo As Integer
            Dim v As String
            largoo = TxtCliente.Text.Trim.Length

            ' The loop stops at the trimmed length but indexes the untrimmed text. A space is in
            ' the list, so a leading space stops the check at the first character.
            For iiiii = 0 To largoo - 1

                jjjjj = TxtCliente.Text.Substring(iiiii, 1)
                If InStr(errores, jjjjj) <> 0 Then
                    Mensaje("Sólo debe ingresar números y guión(-)")
                    TxtCliente.Focus()
                    Exit Sub
                End If
            Next

            sentcliente.TextBox2.Text = TxtCliente.Text
            sentcliente.TextBox4.Focus()
            If sentcliente.DialogResult = Windows.Forms.DialogResult.OK Then
                TxtCliente_Validated(vbNullString, Nothing)
            Else
                TxtCliente.Focus()
            End If
        Else
            sentcliente.TextBox1.Text = TxtCliente.Text
            sentcliente.TextBox1.Tag = TxtCliente.Tag
            sentcliente.TextBox2.ReadOnly = True
            sentcliente.TextBox4.Enabled = False
            sentcliente.TextBox17.Enabled = False
            sentcliente.TextBox7.Enabled = True
            sentcliente.cmdModificar.Visible = True
            sentcliente.TextBox6.Focus()
        End If

        ' The dialog is shown modally in both modes and disposed once its result has been read.
        sentcliente.ShowDialog()
        If sentcliente.DialogResult = Windows.Forms.DialogResult.OK Then
            If TxtCliente.Text <> "" Then
                TxtCliente_Validated(vbNullString, Nothing)
            End If
        Else
            TxtCliente.Focus()
        End If
        sentcliente.Dispose()
    End Sub
End Class
End Namespace
