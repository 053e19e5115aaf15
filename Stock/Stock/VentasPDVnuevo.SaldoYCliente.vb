' Part of the sales form that suggests a product price from its price rows, works out a customer's
' balance, available credit and earliest due date, and handles the branch-number field and the
' customer, due-date, stock and remission-printing dialogs. The price and balance methods share
' form fields: detPrecio, totalsaldo, totalcheques, minimafecha and the reader dr, which is reused
' and closed after each query. The balance methods subtract from LimiteCredito, so it must be set
' before they run. Window state and gradient colors are read from ElriVo.xml beside the assembly,
' and window state and two colors are written back when the form closes.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.DateTime
Imports CrystalDecisions.Shared
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    Public Sub SugerirPrecio2(ByVal codigo As Long, ByVal CODIGO_LISTA As Long, ByVal CODIGO_TIPOCLIENTE As Long)

        Dim I As Integer
        Dim J As Integer
        Dim PRECIOGUARDADO As Decimal
        Dim A3 As Decimal
        Dim A14 As Decimal
        Dim A18 As Decimal
        Dim A19 As Decimal
        Dim A29 As Long
        Dim codlista As Long = CODIGO_LISTA
        Dim codtipocliente As Long = CODIGO_TIPOCLIENTE
        Dim dsP As DataSet
        ' The price rows for this product, company and branch go into the field detPrecio, so
        ' other members see the same rows after this call.
        dsP = sentVentas.Producto_Precio2(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = dsP.Tables("Table")
        PRECIOGUARDADO = 0
        J = 1

        ' Up to five passes over the price rows, each with looser matching rules. Setting J = 5
        ' and leaving the rows ends the passes with this price, so the first matching row wins.
        Do Until J > 5

            ' Each row visited first sets the decimals and exchange data for its own currency and
            ' puts its price in txtPrecio. If no row matches in a pass, txtPrecio is left with the
            ' last row's price while PRECIOGUARDADO stays 0.
            For I = 0 To detPrecio.Rows.Count - 1 Step 1

                A29 = detPrecio.Rows(I).Item("codmoneda")

                Me.DecimalPrecio(A29)
                CotizacionMonedaPrecio(A29)

                txtPrecio.Text = detPrecio.Rows(I).Item("precioventa")

                A3 = CDec(txtPrecio.Text)

                A14 = detPrecio.Rows(I).Item("codlista")
                A18 = detPrecio.Rows(I).Item("codtipocliente")

                Select Case J

                    Case 1
                        ' Strictest pass: the list must match, the customer type must match the
                        ' field tipocliente (not the parameter), and the currency and priority
                        ' must match the tags of TextBox6 and TextBox14.
                        If (detPrecio.Rows(I).Item("CODLISTA") = codlista) And (detPrecio.Rows(I).Item("codtipocliente") = tipocliente) And (detPrecio.Rows(I).Item("codmoneda") = TextBox6.Tag) _
                        And (detPrecio.Rows(I).Item("codprioridad") = TextBox14.Tag) Then

                            txtPrecio.Text = detPrecio.Rows(I).Item("precioventa")
                            PRECIOGUARDADO = CDec(txtPrecio.Text)
                            J = 5
                            Exit For
                        End If
                    Case 2
                        ' Second pass drops the customer type and priority and keeps only the list
                        ' and the TextBox6 currency.
                        If (detPrecio.Rows(I).Item("CODLISTA") = codlista) And (detPrecio.Rows(I).Item("codmoneda") = TextBox6.Tag) Then

                            txtPrecio.Text = detPrecio.Rows(I).Item("precioventa")
                            PRECIOGUARDADO = CDec(txtPrecio.Text)

                            J = 5
                            Exit For
                        End If
                    Case 3
                        ' txtPrecio already holds this row's price from the start of the
                        ' iteration, so it is saved as it is, with no conversion.
                        If (detPrecio.Rows(I).Item("CODLISTA") = codlista) And (detPrecio.Rows(I).Item("codtipocliente") = tipocliente) And (detPrecio.Rows(I).Item("codmoneda") = TextBox15.Tag) Then
                            PRECIOGUARDADO = CDec(txtPrecio.Text)
                            J = 5
                            Exit For
                        End If

                    Case 4
                        If (detPrecio.Rows(I).Item("CODLISTA") = codlista) And (detPrecio.Rows(I).Item("codtipocliente") = tipocliente) And (detPrecio.Rows(I).Item("codmoneda") = TextBox16.Tag) Then

                            ' A18 is reused here and now holds TxtMoneda1 rather than the row's
                            ' customer type. Example: a price of 10 with TxtMoneda1 = 1 and
                            ' TxtMoneda24 = 7000 gives 70000, rounded to canDecimales. A zero in
                            ' TxtMoneda1 makes the division throw.
                            A18 = CDec(TxtMoneda1.Text)
                            A19 = CDec(TxtMoneda24.Text)

                            txtPrecio.Text = sentFuncion.Ajuste(A3 * A19 / A18, canDecimales)

                            PRECIOGUARDADO = CDec(txtPrecio.Text)

                            J = 5
                            Exit For
                        End If
                    Case 5
                        ' The last pass matches only the codtipocliente parameter and has no Exit
                        ' For, so the rows keep being scanned and the last matching row's price is
                        ' the one kept.
                        If detPrecio.Rows(I).Item("codtipocliente") = codtipocliente Then

                            txtPrecio.Text = detPrecio.Rows(I).Item("precioventa")
                            PRECIOGUARDADO = CDec(txtPrecio.Text)

                            J = 5

                        End If
                End Select
            Next I

            ' After a match J is 5, so this makes it 6 and the loop stops.
            J = J + 1
        Loop

        ' PRECIOGUARDADO is 0 when no pass matched, and both precioventalista and TxtMoneda4 then
        ' get 0.
        precioventalista = PRECIOGUARDADO
        TxtMoneda4.Text = PRECIOGUARDADO
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub

    ''' <summary>
    ''' Total debt of the customer in TextBox2.Tag from invoices and promissory notes, each balance
    ''' multiplied by its cotizacion1. Unlike saldocliente, TxtMoneda25 here shows the debt itself,
    ''' not the credit left.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)

        Do While dr.Read
            ' Example: a balance of 100 at cotizacion1 7000 adds 700000.
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        Do While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()

        ' Bindings are cleared first so the value written next is not tied to a bound source.
        Me.TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

    End Sub

    ''' <summary>
    ''' Adds up the customer's balance and cheque amounts up to the date in TextBox5, finds the
    ''' earliest due date, and shows the credit left after the balance.
    ''' </summary>
    Private Sub saldocliente()
        Dim vencimientofactura As String
        Dim vencimientopagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer
        totalsaldo = 0
        totalcheques = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)


        Do While dr.Read

            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            ' The due dates and counts are overwritten on each row, so only the last row read
            ' decides minimafecha.
            vencimientofactura = dr.Item("vencimientofactura")
            vencimientopagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        Loop
        dr.Close()

        ' minimafecha is not cleared here. With no promissory notes, a value left from an earlier
        ' call stays and takes part in the comparison below. With no rows read, both counts are 0
        ' and minimafecha is unchanged.
        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                ' Keeps the earlier of the invoice due date and the current minimafecha. Both
                ' strings must parse as dates or CDate throws.
                If (CDate(vencimientofactura) < CDate(minimafecha)) Then minimafecha = vencimientofactura
            Else
                minimafecha = vencimientofactura
            End If
        End If
        Me.TxtMoneda25.DataBindings.Clear()
        ' Example: a limit of 1000 and a balance of 300 show 700.
        TxtMoneda25.Text = LimiteCredito - totalsaldo

        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)

    End Sub

    ''' <summary>
    ''' Same as saldocliente, except that the credit left also subtracts the cheques.
    ''' </summary>
    Private Sub saldoclienteCopia()
        Dim vencimientofactura As String
        Dim vencimientopagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer
        totalsaldo = 0
        totalcheques = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)


        Do While dr.Read

            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            vencimientofactura = dr.Item("vencimientofactura")
            vencimientopagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        Loop
        dr.Close()

        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                If (CDate(vencimientofactura) < CDate(minimafecha)) Then minimafecha = vencimientofactura
            Else
                minimafecha = vencimientofactura
            End If
        End If
        Me.TxtMoneda25.DataBindings.Clear()
        ' Example: a limit of 1000, a balance of 300 and cheques of 200 show 500.
        TxtMoneda25.Text = LimiteCredito - totalsaldo - totalcheques
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)


    End Sub

    ''' <summary>
    ''' Runs the same balance and due-date work as saldocliente without touching any text box, and
    ''' returns only the cheque total. totalsaldo and minimafecha are still updated as side effects.
    ''' </summary>
    Public Function saldoclienteCopia1()
        Dim vencimientofactura As String
        Dim vencimientopagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer
        totalsaldo = 0
        totalcheques = 0
        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)


        Do While dr.Read

            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            vencimientofactura = dr.Item("vencimientofactura")
            vencimientopagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        Loop
        dr.Close()

        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                If (CDate(vencimientofactura) < CDate(minimafecha)) Then minimafecha = vencimientofactura
            Else
                minimafecha = vencimientofactura
            End If
        End If

        Return totalcheques
    End Function

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress


        Dim ch As Short
        Dim otro As Object
        ch = Asc(e.KeyChar)

        ' Characters not in this set become 0 and are swallowed at the end. Backspace, Enter,
        ' space and the asterisk are allowed.
        otro = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(otro, Chr(ch)) = 0 Then
            ch = 0
        Else

            If ch = Keys.Enter Then

                TextBox3.Focus()
            End If


            ' An asterisk opens the branch lookup, but only while the field is editable. The
            ' chosen key comes back in Campo_clave_tablas, and 0 means nothing was chosen.
            If ch = 42 And txtNumSucursal.ReadOnly = False Then

                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")


                If Campo_clave_tablas = 0 Then

                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""

                Else

                    txtNumSucursal.Tag = Campo_clave_tablas
                    txtNumSucursal.Text = Me.sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                    lblDescripSuc.Text = Me.sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)

                End If

                ' The asterisk is consumed so it never reaches the text.
                e.Handled = True

            End If
        End If


        If ch = 0 Then e.Handled = True

    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                Me.TextBox23.Focus()

            Case Keys.Down

                TextBox3.Focus()

        End Select


    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        ' Checks run only while saving is enabled, and an empty field is left alone.
        If cmdGrabar.Enabled = True Then

            If txtNumSucursal.Text.Length = 0 Then Exit Sub
            lblDescripSuc.Text = ""

            ' The Tag gets the branch code found for the typed number. 0 means no such branch, and
            ' focus is kept here until a valid one is entered.
            txtNumSucursal.Tag = Me.sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)

            If txtNumSucursal.Tag = 0 Then

                Mensaje("Codigo no existe...Verifique!!!")

                txtNumSucursal.Focus()

            Else

                lblDescripSuc.Text = Me.sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
                codSucursalPertenece = Me.sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo)
                numSucursalPertenece = Me.sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)


                ' When the lookup through the parent branch gives 0, the branch's own number is
                ' used as numSucursalPertenece.
                If numSucursalPertenece = 0 Then

                    numSucursalPertenece = Me.sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, Principal.EmpCodigo)

                End If


            End If
        End If
    End Sub

    Public Sub Configuraciones()


        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim Ubicacion As String = Ensamblado.Location

        Dim CarpetaActual As String = Ubicacion


        CarpetaActual = IO.Path.GetDirectoryName(Ubicacion)


        ' ElriVo.xml must sit in the assembly's folder and have a configuration/Usuario node.
        ' Nothing here catches a missing file or node.
        Dim Archi As New IO.FileInfo(CarpetaActual & "\ElriVo.xml")

        Dim Xmldocument As New Xml.XmlDocument


        Xmldocument.Load(Archi.FullName)
        Dim Appsettings As Xml.XmlNode
        ' Only "add" children count. Ventas with value "1" maximizes the form, and any other value
        ' restores it. MadreColor1 and MadreColor2 set the two gradient colors by color name.
        For Each Appsettings In Xmldocument("configuration")("Usuario")
            If Appsettings.Name = "add" Then
                If Appsettings.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Appsettings.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If (Appsettings.Attributes.GetNamedItem("key").Value = "MadreColor1") Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Appsettings.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (Appsettings.Attributes.GetNamedItem("key").Value = "MadreColor2") Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Appsettings.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next


    End Sub

    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim Ubicacion As String = Ensamblado.Location

        Dim CarpetaActual As String = Ubicacion


        CarpetaActual = IO.Path.GetDirectoryName(Ubicacion)


        Dim Archi As New IO.FileInfo(CarpetaActual & "\ElriVo.xml")

        Dim Xmldocument As New Xml.XmlDocument


        Xmldocument.Load(Archi.FullName)
        Dim Appsettings As Xml.XmlNode
        ' Writes the window state as "1" or "0" and stores Color1 and Color2 under the VentasColor
        ' keys, then saves the file in place.
        For Each Appsettings In Xmldocument("configuration")("Usuario")
            If Appsettings.Name = "add" Then
                If Appsettings.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Appsettings.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Appsettings.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (Appsettings.Attributes.GetNamedItem("key").Value = "VentasColor1") Then
                    Appsettings.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (Appsettings.Attributes.GetNamedItem("key").Value = "VentasColor2") Then
                    Appsettings.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        Xmldocument.Save(Archi.FullName)

        ' Marks this machine's record for the company, branch and IP as inactive. A failure only
        ' shows a message and does not stop the close.
        If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, 0, Principal.UsuCodigo, 0) = False Then

            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        ' Authorizations recorded for this IP, company, branch and user are cleared only when
        ' either authorization flag is 1.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, Me.txtNumSucursal.Tag, Principal.UsuCodigo) Then

                Mensaje("Ha ocurrido un error al tratar de modificar")

            End If
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds detVentas2 as the distinct set of keys taken from each sale row's code by
    ''' Funcion.Cadenas.Extrae with 1 and 6. With no sale rows, detVentas2 is not rebuilt and keeps
    ''' its earlier contents.
    ''' </summary>
    Public Sub RecargarCantidadMadre()

        Dim i As Integer

        con = 0
        ban = 0

        If Me.detVentas.Rows.Count > 0 Then

            detVentas2 = New DataTable("detVentas2")
            Dim Categoria As DataColumn = New DataColumn("Codigo", GetType(String))

            detVentas2.Columns.Add(Categoria)

            For m = 1 To detVentas.Rows.Count

                Me.madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                Me.ban = 0

                ' Linear search of the keys already added. ban becomes 1 on a hit, so two rows
                ' that give the same key add only one row.
                For i = 1 To detVentas2.Rows.Count
                    Me.madretabla = detVentas2.Rows(i - 1).Item("Codigo")
                    If Me.madretabla = Me.madre Then
                        Me.ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then

                    Dim dr As DataRow
                    Dim numRegistros As Integer
                    numRegistros = detVentas2.Rows.Count + 1
                    dr = detVentas2.NewRow()
                    detVentas2.Rows.Add(dr)
                    detVentas2.Rows(numRegistros - 1).Item("Codigo") = Me.madre

                End If
            Next m
        End If
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' Scrolling the detail grid moves focus off it: to TxtMoneda3 while saving is enabled,
        ' otherwise to cmdNuevo.
        If cmdGrabar.Enabled = True Then

            Me.TxtMoneda3.Focus()

        Else

            cmdNuevo.Focus()

        End If
    End Sub

    Private Sub MostrarDataGrid()
        Try
            Me.DgCuotas.DataSource = Nothing
            ' With rows, the grid is bound and the current cell moves to the last installment.
            ' With none, the table styles are cleared too. Any exception is swallowed and the grid
            ' stays as it was left.
            If Not (detCobranza.Rows.Count = 0) Then
                Me.DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim fila As Integer = Me.detCobranza.Rows.Count - 1
                Dim nuevacelda As New System.Windows.Forms.DataGridCell(fila, 0)
                DgCuotas.CurrentCell = nuevacelda
            Else
                Me.DgCuotas.TableStyles.Clear()
                Me.DgCuotas.DataSource = Nothing
            End If

        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' The installment grid is refreshed each time Panel1 becomes visible.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Me.Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub

    Public Sub CargarCliente()
        Dim f3 As New ClienteMostrador
        Dim t3 As New Funcion.Funcion

        Campo_clave_tablas = 0
        f3.TextBox2.Text = Me.TextBox2.Text
        f3.TextBox4.Focus()
        f3.ShowDialog()

        ' A result of 1 is OK. The trimmed text is copied back, and TextBox2_Validated is called
        ' directly to load the customer the same way manual entry does.
        If f3.DialogResult = 1 Then
            Me.TextBox2.Text = f3.TextBox2.Text.Trim
            Me.TextBox2_Validated(Me, Nothing)
        Else
            Me.TextBox2.Focus()

        End If
        f3.Dispose()
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                Me.TextBox21.Focus()
            Case Keys.Down

                Me.TextBox23.Focus()

        End Select


    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If ch = Keys.Enter Then
            Me.TextBox9.Focus()
        End If
        ' Only a NUL character gives 0, so other keys are not filtered here.
        If ch = 0 Then e.Handled = True

    End Sub

    Private Sub CargarVencimiento()

        Dim vencimiento As New frmVencimiento

        vencimiento.TextBox19.Focus()

        vencimiento.ShowDialog()
        ' Val gives 0 for non-numeric text, and the first due date then equals the date in
        ' TextBox5.
        frecuencia = Val(vencimiento.TextBox19.Text)

        vencimiento.Dispose()
        cantidadcuotas = 0
        ' Choosing a new first due date resets the number of installments to 0.
        Me.NumericUpDown1.Value = cantidadcuotas
        ' Example: 15 days from a date on the 1st gives the 16th. TextBox5 must hold a parsable
        ' date.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    Private Sub CargarPrimerVencimiento()
        ' Same as CargarVencimiento, but the day count comes from TextBox26 with no dialog.
        frecuencia = Val(Me.TextBox26.Text)

        cantidadcuotas = 0
        Me.NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Shows the stock dialog for the product code passed in its Tag. The function returns no
    ''' value, so callers get Nothing.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim ex As New existencias

        ex.Tag = codigo_producto
        ex.ShowDialog()

        ex.Dispose()

    End Function

    Private Sub ImprimirRemision()

        Dim msgbox3 As New frmMensaje
        msgbox3.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        msgbox3.ShowDialog()
        If msgbox3.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            ' The printer name is looked up only when none is cached in Principal.nomImpresora.
            ' Once found, it stays cached for later calls.
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)

                    Try
                        ' If several rows come back, the last row's printer wins. Read and query
                        ' errors are swallowed, which leaves the name empty.
                        Do While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        Loop
                    Catch : Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            ' Printing goes ahead only with a printer name. Otherwise the user is told that none
            ' is selected.
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Me.Impremision(Principal.nomImpresora)
            End If
        End If

        msgbox3.Dispose()
    End Sub

End Class
End Namespace
