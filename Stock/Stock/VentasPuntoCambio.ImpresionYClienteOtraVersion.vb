' Part of a point-of-sale sales form. It handles arrow-key movement between fields, stock checks
' on the entered quantity, branch lookup and validation, product and sale search dialogs, price
' suggestion by client type and currency, instalment due-date setup, window size and colour
' settings kept in an XML file, and the print prompt. The search dialogs pass their choice back
' through the shared Campo_clave_tablas field, which each caller resets to 0 first and then reads.
' TextBox17.Tag holds the branch code that the stock and price queries use, so the branch must be
' validated before those steps run.
Imports System.IO
Imports WinPopup

Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

    ''' <summary>
    ''' Up and Down move focus to the neighbouring money field, and any other key is left to the
    ''' control; the KeyDown handlers below follow the same pattern.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' NumericUpDown1 and TextBox22 send both arrow keys to each other, so the arrows toggle
    ''' between the instalment count and the first due date.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A blank quantity is set to 0 so CDec does not fail. Stock is checked only when StockNegativo
    ''' is 0; otherwise any quantity is accepted. For example, with 5 units in stock a quantity of 8
    ''' shows the insufficient-stock message and sends focus back to the product code, while 3
    ''' passes silently.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0


        ' dr is a shared reader that other methods also use, so it is closed after the loop to
        ' free it for the next query.
        dr = sentVentasPunto.Producto_Sucursal(Val(TextBox9.Tag), TextBox17.Tag)
        Dim cantactual As Decimal
        Dim cantidadint As Decimal
        cantidadint = CDec(TxtMoneda3.Text)

        While dr.Read()
            cantactual = CDec(dr("cantidad"))
            If cantactual = 0 And StockNegativo = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                TextBox9.Focus()

            Else
                If TxtMoneda3.Text > cantactual And StockNegativo = 0 Then
                    Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()

                End If

            End If
        End While
        dr.Close()

    End Sub
    ''' <summary>
    ''' Asks before printing and shows the voucher series and number. The printer name is looked up
    ''' only while nomImpresora is empty. Once it is set, later prints reuse it without querying.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir el Comprobante " & TextBox3.Text & " - " & TextBox4.Text
        msg.ShowDialog()
        If msg.DialogResult = DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    ' The query is keyed by voucher type, machine IP, company and branch. If
                    ' several rows return, the last one wins. Any error is swallowed and leaves
                    ' the name empty.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, TextBox17.Tag)
                    Try
                        While dr.Read

                            nomImpresora = dr("impresora")
                        End While
                    Catch


                    Finally
                        dr.Close()
                    End Try
                Catch

                End Try
            End If
            Impfactura(nomImpresora)
        End If

        msg.Dispose()
    End Sub


    ''' <summary>
    ''' The parameter shadows the nomImpresora field. The method builds the path to DsBalance.xsd
    ''' next to the application and looks up the card-type number when a card client code is set.
    ''' </summary>
    Sub Impfactura(nomImpresora As String)


        Dim A1 As New Funcion.Sistema
        Dim DS As New SentInformes.Informes
        Dim Titulo As String
        Titulo = A1.AppPath(False)
        Dim CadenaTemp As String
        Try
            ' When the path ends in bin, four characters are dropped so the separator goes too;
            ' for example, C:\App\bin becomes C:\App and then C:\App\DsBalance.xsd. The Try has no
            ' Catch, so a path shorter than three characters still throws to the caller.
            CadenaTemp = Titulo.Substring(Titulo.Length - 3, 3)
            If CadenaTemp = "bin" Then
                Titulo = Titulo.Substring(0, Titulo.Length - 4)
            End If
        Finally

        End Try

        Titulo = Titulo & "\DsBalance.xsd"
        Dim nombre As String
        Dim DESTIPOCOMPROBANTE1 As String
        Dim DESTIPOFACTURA As String
        Dim NUMCODIGO As String
        Dim DESTIPOCLIE As String
        Dim NUMTIPOTARJE As String

        nombre = ""
        DESTIPOCOMPROBANTE1 = ""
        DESTIPOFACTURA = ""
        NUMCODIGO = ""
        DESTIPOCLIE = ""
        NUMTIPOTARJE = ""


        If codclientetarjeta > 0 Then

            NUMTIPOTARJE = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODCLIENTE", codclientetarjeta, EmpCodigo)

        End If

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Clearing the old binding first is required, because WinForms throws when a second binding is
    ''' added for the same Text property. The new dataset holds the barcode of the product chosen in
    ''' the dialog.
    ''' </summary>
    Sub buscar()
        Dim dsRecorrer1 As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()

        dsRecorrer1.Dispose()
        dsRecorrer1.Clear()
        dsRecorrer1 = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dsRecorrer1, "Table.NUMCODIGO"))
    End Sub
    ''' <summary>
    ''' The Bus fields are shared settings that the BuscarCodigo dialog is opened with. They join
    ''' products to their line so each entry shows both descriptions. Campo_clave_tablas is reset to
    ''' 0, so a cancelled dialog leaves 0.
    ''' </summary>
    Sub buscar_producto()
        Dim buscar As New BuscarCodigo
        Dim i As Integer
        Dim sentFuncion As New Funcion.Funcion

        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscar.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = "
        buscar.Text = "Producto"
        buscar.ShowDialog()
        If buscar.DialogResult = DialogResult.OK Then
            Dim temp As parametros
            temp = buscar.ResultadoBusqueda
            campo_clave_tablas = temp.CodBuscar
        End If
        buscar.Dispose()

    End Sub
    ''' <summary>
    ''' The search is limited to sales of the current branch (SucCodigo), with the client number and
    ''' full name as extra columns. Nothing is loaded when the dialog returns 0.
    ''' </summary>
    Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES CLI ON V.CODCLIENTE = CLI.CODCLIENTE", _
                        "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", _
                        "V.CODVENTA", _
                        "RTRIM(V.NUMVENTA)", _
                        "Buscar Ventas", _
                        " V.ESTADO =0 AND V.FECHAVENTA>='01/01/2020' AND V.CODSUCURSAL = " & SucCodigo & " AND V.CODEMPRESA = ", _
                        "", "", _
                        "CLI.NUMCLIENTE", "Codigo Cliente", _
                        "RTRIM(RTRIM(CLI.NOMBRE)+' '+RTRIM(CLI.APELLIDO))", "Cliente", _
                        "", "", "", "")

        If Not Campo_clave_tablas = 0 Then


            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDetalle()

            ' The loop finds the sale's index in dtcodigo and applies it as the position of
            ' dsRecorrer's Table. This relies on both lists having the same row order. A match at
            ' row index 3 leaves i = 4 and position 3.
            Dim i As Long
            For i = 1 To dtcodigo.Rows.Count
                If dtcodigo.Rows(i - 1)("codventa") = Campo_clave_tablas Then
                    Exit For
                End If
            Next
            BindingContext(dsRecorrer, "Table").Position = i - 1
        End If
    End Sub
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscar As New BuscarCodigo
        Dim i As Integer
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas1 = 0
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas1 = "0"
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = DialogResult.OK Then
            Dim temp As parametros
            temp = buscar.ResultadoBusqueda
            ' Campo_clave_tablas is reset above, so a cancelled dialog leaves 0 for the caller.
            campo_clave_tablas = temp.CodBuscar
        End If
        buscar.Dispose()
    End Sub
    ''' <summary>
    ''' The price-list client type depends on the product: a product whose OFERTA flag is 1 uses the
    ''' client type numbered OFE, and any other product uses the type of the client in TextBox2.Tag.
    ''' The suggested price is written to TxtMoneda4 and stays 0 when no row matches.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)

        Dim i, J As Integer
        Dim precioproducto As Decimal
        Dim precioactual As Decimal
        Dim precio As Decimal
        Dim precioventaant As Decimal
        Dim dsprecio As DataSet
        Dim codmoneda As Long
        Dim numcodoferta As String = "OFE"



        Dim ofertatipo As Long
        Dim codofertatipo As Long
        ofertatipo = sentFuncion.Validar_Tabla("OFERTA", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)
        If ofertatipo = 1 Then
            codofertatipo = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", numcodoferta, EmpCodigo)
        Else
            codofertatipo = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
        End If

        dsprecio = sentVentasPunto.Producto_Precio(codigo, EmpCodigo, TextBox17.Tag)
        detPrecio = dsprecio.Tables("Table")

        precioventaant = 0
        J = 1
        ' Each pass J scans every price row with a looser rule. Pass 1 needs type, currency
        ' TextBox6.Tag and priority TextBox14.Tag. Pass 2 needs type and that currency. Passes 3
        ' and 4 need currency TextBox15.Tag or TextBox16.Tag with conversion. Pass 5 accepts any
        ' currency of the type. A match sets J to 5, so the increment ends the loop.
        Do

            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i)("codmoneda")
                ' These calls run for each row before it is compared, so any conversion uses the
                ' state they set for that row's currency.
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                txtPrecio.TextoSQL(txtPrecio.Text)
                precioproducto = txtPrecio.Text
                Select Case J
                    Case 1
                        If detPrecio.Rows(i)("codtipocliente") = codofertatipo And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            precioventaant = txtPrecio.Text

                            J = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("codtipocliente") = codofertatipo And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            precioventaant = txtPrecio.Text

                            J = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("codtipocliente") = codofertatipo And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            precioactual = TxtMoneda1.Text
                            precio = TxtMoneda24.Text
                            ' The conversion multiplies by TxtMoneda24 and divides by TxtMoneda1,
                            ' rounded to CanDecimales places. For example, 10 × 4 / 2 gives 20. A
                            ' zero in TxtMoneda1 makes the Decimal division throw.
                            txtPrecio.Text = Math.Round(precioproducto * precio / precioactual, CanDecimales)
                            precioventaant = txtPrecio.Text

                            J = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("codtipocliente") = codofertatipo And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            precioactual = TxtMoneda1.Text
                            precio = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(precioproducto * precio / precioactual, CanDecimales)
                            precioventaant = txtPrecio.Text

                            J = 5
                            Exit For
                        End If
                    Case 5
                        ' Unlike the earlier passes, this one does not exit the For loop, so the
                        ' last matching row of the type sets the price.
                        If detPrecio.Rows(i)("codtipocliente") = codofertatipo Then
                            precioactual = TxtMoneda1.Text
                            precio = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round(precioproducto * precio / precioactual, CanDecimales)
                            precioventaant = txtPrecio.Text
                            J = 5
                        End If

                End Select

            Next
            J = J + 1
        Loop While J <= 5
        TxtMoneda4.Text = precioventaant


    End Sub


    ''' <summary>
    ''' Only letters including ñ and accented vowels, digits, / &amp; # @, space, *, backspace and
    ''' Enter get through. Any other key is set to 0 and swallowed. Enter moves to the date field.
    ''' An asterisk is not typed; it opens the branch lookup and fills the number and description
    ''' from the chosen code.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = 0
        Dim cadena As Object
        KeyAscii = Asc(e.KeyChar)
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & (" *")
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0

        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                KeyAscii = 0
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The check runs only while editing, that is, while the save button is enabled. An empty
    ''' number changes nothing and keeps the previous Tag. Otherwise the number is resolved to a
    ''' code in Tag, where 0 means not found. The label is cleared first, so a failed lookup leaves
    ''' it blank.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then

            Else
                Label31.Text = ""
                TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
                If TextBox17.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox17.Focus()

                Else
                    Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the window state and the two gradient colours from the settings file in the assembly
    ''' folder. A VentasPunto value of 1 maximises the form, and any other value gives normal size.
    ''' </summary>
    Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = assembly.GetExecutingAssembly()

        Dim path As String = assembly.Location

        Dim directory As String = path
        directory = System.IO.Path.GetDirectoryName(path)

        Dim fileName As New System.IO.FileInfo(directory & "\ElriVo.xml")

        Dim document As New System.Xml.XmlDocument()
        document.Load(fileName.FullName)

        ' Requires ElriVo.xml beside the assembly, with a configuration/Usuario element whose add
        ' nodes each carry key and value attributes. Otherwise Load or the attribute reads throw.
        For Each node As System.Xml.XmlNode In document("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "VentasPunto" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasPuntoColor1" Then
                    ' Color.FromName takes a colour name as text, such as Red, stored in the value
                    ' attribute.
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasPuntoColor2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
   
    End Sub

    ''' <summary>
    ''' Writes the current window state and the Color1 and Color2 fields back into the same add
    ''' nodes, then saves the file. Only keys already in the file are updated; none are added.
    ''' Because this runs while the form closes, a missing or malformed file throws at that point.
    ''' </summary>
    Private Sub VentasPunto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assembly As System.Reflection.Assembly = assembly.GetExecutingAssembly()
        Dim path As String = assembly.Location
        Dim directory As String = path
        directory = System.IO.Path.GetDirectoryName(path)
        Dim fileName As New System.IO.FileInfo(directory & "\ElriVo.xml")
        Dim document As New System.Xml.XmlDocument()
        document.Load(fileName.FullName)
        For Each node As System.Xml.XmlNode In document("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "VentasPunto" Then
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasPuntoColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "VentasPuntoColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
            

        Next


        document.Save(fileName.FullName)
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid sends focus back to product entry while a sale is being edited,
    ''' and to the New button otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Resetting DataSource to Nothing first forces the grid to rebind. With rows present, the last
    ''' instalment is selected; three rows select cell (2, 0). Any exception is swallowed.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then

                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")

                'Elegir la fila del grid de cuotas
                Dim lastrow As Integer = detCobranza.Rows.Count - 1
                Dim MiCelda As New DataGridCell(lastrow, 0)
                DgCuotas.CurrentCell = MiCelda

            Else 'Si el datatable detCobranza esta vacio.
                DgCuotas.TableStyles.Clear()

                DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The instalment grid is refreshed each time the panel becomes visible, not when it is hidden.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' The current client number is passed to the ClienteMostrador dialog. On OK,
    ''' TextBox2_Validated runs again with Nothing as its event arguments to reload the client. On
    ''' cancel, focus goes back to the client field.
    ''' </summary>
    Public Sub CargarCliente()
        Dim buscar As New ClienteMostrador
        Dim i As Integer
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        buscar.TextBox2.Text = TextBox2.Text
        buscar.TextBox3.Focus()
        buscar.ShowDialog()

        If buscar.DialogResult = DialogResult.OK Then
            TextBox2_Validated(Me, Nothing)
        Else
            TextBox2.Focus()
        End If
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Enter jumps to the product code. A key is swallowed only when its character code is 0.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The frequency is read with Val, so non-numeric text gives 0 days. The first due date is the
    ''' voucher date in TextBox5 plus that many days; for example, 30 entered gives 30 days later.
    ''' CDate throws if TextBox5 is not a date.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim frm1 As New frmVencimiento
        frm1.TextBox19.Focus()

        frm1.ShowDialog()

        frecuencia = Val(frm1.TextBox19.Text)
        frm1.Dispose()


        cantidadcuotas = 0
        ' If the count was not already 0, this fires NumericUpDown1_ValueChanged before TextBox22
        ' is updated, so that handler sees the old due date.
        NumericUpDown1.Value = cantidadcuotas

        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    Function verexistencias(ByVal codigo_producto As Long)

        ' The product code travels to the stock dialog through its Tag.
        Dim frmver As New existencias
        frmver.Tag = codigo_producto
        frmver.ShowDialog()
        frmver.Dispose()

    End Function

    ''' <summary>
    ''' Instalments are regenerated only when the voucher date has text and the due date is a valid
    ''' date that is not earlier than it. A due date 30 days after the voucher passes, and one a day
    ''' before it shows a message and returns focus.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If Not TextBox5.Text = "" Then


            If Not IsDate(TextBox22.Text) Then
                Mensaje("La fecha introducida no es válida")
                TextBox22.Focus()
            Else
                If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                    Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                Else
                    If NumericUpDown1.Value < 0 Then
                        Mensaje("No ha definido la cantidad de cuotas")
                        NumericUpDown1.Focus()
                    End If
                    GeneraCuotas()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda27 is display-only: typing is swallowed, focus is sent to the product code, and its
    ''' text is copied into Label37.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtMoneda27_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.GotFocus
        TextBox9.Focus()
    End Sub

    Private Sub TxtMoneda27_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.TextChanged
        Label37.Text = TxtMoneda27.Text
    End Sub
    Private Sub cmdCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCobro.Click


    End Sub

    ''' <summary>
    ''' Hides the payment panel, re-enables the areas that were locked while it was open, and moves
    ''' focus to save.
    ''' </summary>
    Private Sub cmdSalirFormaCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click
        Panel3.Visible = False
        GroupBox1.Enabled = True
        Panel2.Enabled = True
        cmdGrabar.Focus()
    End Sub
End Class
End Namespace
