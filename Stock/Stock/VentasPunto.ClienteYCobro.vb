' Keeps the point-of-sale form's price suggestion, branch selection, instalment schedule and
' payment-method entry in step with the database and the on-screen fields. SugerirPrecio fetches a
' product's price rows and picks one in up to five passes, each with a looser match. Window size
' and gradient colours are read from ElriVo.xml by Configuraciones and written back on closing.
' The payment panel is opened by cmdCobro_Click and works through dtFormaCobro, the running paid
' total importeIngresado and CalcularVuelto. The flags modificarFormaCobro and lineaCobro lock one
' payment line at a time for editing.
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

#Region "PRECIOS"

    ''' <summary>
    ''' Writes the chosen price to TxtMoneda4, or 0 when no price row matches. Along the way it
    ''' leaves txtPrecio holding the last price it wrote.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)

        Dim p As Integer
        Dim cantprioridad As Integer
        Dim nProv As String = "OFE"

        ' A result of 1 selects the customer-type code of the "OFE" row instead of the current
        ' customer's type. Any other result is replaced by the type code read for the customer in
        ' txtCliente.Tag.
        Dim codProv As Long = sentFuncion.Validar_Tabla("OFERTA", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)

        If codProv = 1 Then

            codProv = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", nProv, EmpCodigo)

        Else

            codProv = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)

        End If

        Dim myDataSet As DataSet

        myDataSet = sentVentasPunto.Producto_Precio(codigo, EmpCodigo, TextBox17.Tag, codProv)
        detPrecio = myDataSet.Tables("Table")
        Dim preciomoneda As Long
        Dim precio As Decimal = 0
        Dim precioNormal As Decimal

        Dim cotizacion1 As Decimal
        Dim cotizacion2 As Decimal

        cantprioridad = 1

        ' Pass 1 needs the customer type, the currency in TextBox6.Tag and the priority in
        ' TextBox14.Tag. Pass 2 drops the priority. Passes 3 and 4 accept the currencies in
        ' TextBox15.Tag and TextBox16.Tag and convert them. Pass 5 accepts any currency. A hit
        ' sets cantprioridad to 5, and the increment at the end of the pass makes it 6, so the Do
        ' loop stops.
        Do

            For p = 0 To detPrecio.Rows.Count - 1

                preciomoneda = detPrecio.Rows(p)("codmoneda")

                ' These run for every row before it is tested. The conversions below read
                ' TxtMoneda1, TxtMoneda24 and canDecimales as they stand after the calls for the
                ' matching row.
                Me.DecimalPrecio(preciomoneda)
                Me.CotizacionMonedaPrecio(preciomoneda)

                txtPrecio.Text = detPrecio.Rows(p)("precioventa")
                txtPrecio.TextoSQL(txtPrecio.Text)

                ' precioNormal keeps the row's own price, so passes 3 to 5 can convert it even
                ' when txtPrecio is overwritten.
                precioNormal = txtPrecio.Text

                Select Case cantprioridad

                    Case 1
                        If detPrecio.Rows(p)("codtipocliente") = codProv And detPrecio.Rows(p)("codmoneda") = TextBox6.Tag And detPrecio.Rows(p)("codprioridad") = TextBox14.Tag Then

                            txtPrecio.Text = detPrecio.Rows(p)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)

                            precio = txtPrecio.Text
                            cantprioridad = 5
                            Exit For

                        End If

                    Case 2

                        If detPrecio.Rows(p)("codtipocliente") = codProv And detPrecio.Rows(p)("codmoneda") = TextBox6.Tag Then

                            txtPrecio.Text = detPrecio.Rows(p)("precioventa")
                            txtPrecio.TextoSQL(txtPrecio.Text)

                            precio = txtPrecio.Text
                            cantprioridad = 5
                            Exit For

                        End If

                    Case 3

                        If detPrecio.Rows(p)("codtipocliente") = codProv And detPrecio.Rows(p)("codmoneda") = TextBox15.Tag Then

                            cotizacion1 = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text
                            ' The price is converted with the two rates. For example, precioNormal
                            ' 100, cotizacion2 40 and cotizacion1 1 give (100 * 40) / 1 = 4000,
                            ' rounded to canDecimales places.
                            txtPrecio.Text = Math.Round((precioNormal * cotizacion2) / cotizacion1, canDecimales)

                            precio = txtPrecio.Text
                            cantprioridad = 5
                            Exit For

                        End If

                    Case 4

                        If detPrecio.Rows(p)("codtipocliente") = codProv And detPrecio.Rows(p)("codmoneda") = TextBox16.Tag Then

                            cotizacion1 = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((precioNormal * cotizacion2) / cotizacion1, canDecimales)

                            precio = txtPrecio.Text
                            cantprioridad = 5
                            Exit For

                        End If

                    Case 5
                        ' There is no Exit For here, so every row of this customer type is
                        ' converted in turn and the last one in table order wins.
                        If detPrecio.Rows(p)("codtipocliente") = codProv Then

                            cotizacion1 = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((precioNormal * cotizacion2) / cotizacion1, canDecimales)
                            precio = txtPrecio.Text
                            cantprioridad = 5

                        End If

                End Select

            Next

            ' After an unsuccessful pass this moves to the next, looser rule. With no rows at all,
            ' the five passes do nothing and precio stays 0.
            cantprioridad = cantprioridad + 1
        Loop While cantprioridad <= 5

        TxtMoneda4.Text = precio

    End Sub

#End Region

    ''' <summary>
    ''' Filters keystrokes to letters, accented vowels, digits, a few symbols, space, Backspace,
    ''' Enter and "*". Any other key is swallowed through e.Handled.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim salida As Object

        salida = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"

        If InStr(salida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            ' Enter is not cleared, so the keystroke still reaches the box after focus moves on to
            ' TextBox5.
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If

            ' "*" is swallowed and opens the branch lookup. The number and description of the
            ' entry chosen there are then read back through Campo_clave_tablas.
            If KeyAscii = 42 Then
                KeyAscii = 0

                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)

            End If
        End If

        ' A Short compared with Nothing is compared with 0. This catches both the rejected keys
        ' and the cleared "*".
        If KeyAscii = Nothing Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between fields, giving keyboard navigation in the header area.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only while a document is being edited (cmdGrabar enabled) and the box is not empty.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        If cmdGrabar.Enabled = False Then Exit Sub

        If TextBox17.Text.Length = 0 Then Exit Sub

        Label31.Text = ""
        ' The branch code goes into the Tag, and 0 is treated as an unknown branch number. Focus
        ' is then held on the box until the user corrects it.
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
        If TextBox17.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox17.Focus()
        Else
            Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)

        End If

    End Sub

    ''' <summary>
    ''' Applies the saved window state and the two gradient colours to the form. Only add entries
    ''' whose key matches one of the three names have any effect.
    ''' </summary>
    Sub Configuraciones()

        Dim miAssembly As Reflection.Assembly
        Dim Ruta_del_assembly As String
        Dim Ruta_dll As String

        miAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Ruta_del_assembly = miAssembly.Location
        Ruta_dll = Ruta_del_assembly
        Ruta_dll = System.IO.Path.GetDirectoryName(Ruta_del_assembly)
        ' Settings live in ElriVo.xml beside the executing assembly. A missing file, or a missing
        ' configuration or Usuario element, raises an exception here.
        Dim filexml As New FileInfo(Ruta_dll & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(filexml.FullName)

        Dim nodeCollection As XmlNode
        For Each nodeCollection In xmlDoc("configuration")("Usuario")

            If nodeCollection.Name = "add" Then

                If nodeCollection.Attributes.GetNamedItem("key").Value = "VentasPunto" Then
                    If nodeCollection.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodeCollection.Attributes.GetNamedItem("key").Value = "VentasPuntoColor1" Then
                    ' AColor reads a saved hex ARGB name as well as a colour name.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodeCollection.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodeCollection.Attributes.GetNamedItem("key").Value = "VentasPuntoColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodeCollection.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones, writing the current window state and Color1/Color2 into the same
    ''' three entries before saving the file. Keys absent from the file are not added, so their
    ''' settings are not kept.
    ''' </summary>
    Private Sub VentasPunto_Closing(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

        Dim miAssembly As Reflection.Assembly
        Dim Ruta_del_assembly As String
        Dim Ruta_dll As String

        miAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Ruta_del_assembly = miAssembly.Location
        Ruta_dll = Ruta_del_assembly
        Ruta_dll = System.IO.Path.GetDirectoryName(Ruta_del_assembly)
        Dim filexml As New FileInfo(Ruta_dll & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(filexml.FullName)


        Dim nodeCollection As XmlNode
        For Each nodeCollection In xmlDoc("configuration")("Usuario")

            If nodeCollection.Name = "add" Then

                If nodeCollection.Attributes.GetNamedItem("key").Value = "VentasPunto" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodeCollection.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodeCollection.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodeCollection.Attributes.GetNamedItem("key").Value = "VentasPuntoColor1" Then
                    nodeCollection.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodeCollection.Attributes.GetNamedItem("key").Value = "VentasPuntoColor2" Then
                    nodeCollection.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        xmlDoc.Save(filexml.FullName)

    End Sub

    ''' <summary>
    ''' Moves focus off the detail grid as it scrolls: to TextBox9 while editing, otherwise to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If Me.cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If

    End Sub

#Region "COBRANZA"

    ''' <summary>
    ''' Binds the instalment grid to the detCobranza table of myDataSet2 and puts the cursor on the
    ''' last instalment, column 0. An empty table leaves the grid with no source and no table
    ''' styles.
    ''' </summary>
    Private Sub MostrarDataGrid()

        Try

            ' The source is cleared first so the grid rebinds to the current rows, not a previous
            ' binding.
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim pos As Integer = detCobranza.Rows.Count - 1
                Dim myCurrentCell As DataGridCell = New DataGridCell(pos, 0)
                DgCuotas.CurrentCell = myCurrentCell

            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If

        Catch ex As Exception

        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the instalment grid each time the panel becomes visible.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged

        If Panel1.Visible Then
            MostrarDataGrid()

        End If


    End Sub

    ''' <summary>
    ''' Opens the customer dialog prefilled with the typed text, as both the customer number and the
    ''' ID field, and with the stored email and phone. It then reloads this form's customer only
    ''' when the dialog returns OK.
    ''' </summary>
    Sub CargarCliente()

        Dim frman As New ClienteMostradorUnifWeb
        Dim mifun As New Funcion.Funcion

        ' Campo_clave_tablas is shared with the lookups, so it is reset before the dialog can set
        ' it.
        Campo_clave_tablas = 0
        frman.txtNumCliente.Text = txtCliente.Text
        frman.txtCI.Text = txtCliente.Text
        frman.txtNombre.Focus()

        ' The dialog's own validation is run directly, before it is shown, so it loads the typed
        ' customer.
        frman.TextBox2_Validated(Nothing, Nothing)
        frman.txtEmail.Text = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(MAX(EMAIL),''))", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)
        frman.txtCelular.Text = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(MAX(TELEFONO),''))", "CLIENTES", "CODCLIENTE", txtCliente.Tag, EmpCodigo)

        Me.AddOwnedForm(frman)
        frman.ShowDialog()

        If frman.DialogResult = Windows.Forms.DialogResult.OK Then
            TextBox2_Validated(Me, Nothing)
        Else
            Me.txtCliente.Focus()
        End If

        frman.Dispose()

    End Sub

    ''' <summary>
    ''' Enter jumps to TextBox21. A NUL character is swallowed.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then TextBox21.Focus()

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Asks for a payment frequency in days; non-numeric input counts as 0 through Val. The first
    ''' due date is the document date in TextBox5 plus that many days, so a frequency of 30 gives a
    ''' date 30 days after the document.
    ''' </summary>
    Private Sub CargarVencimiento()

        Dim frman As New frmVencimiento
        frman.TextBox19.Focus()
        frman.ShowDialog()
        frecuencia = Val(frman.TextBox19.Text)
        frman.Dispose()
        cantidadcuotas = 0
        ' Resetting the instalment count to 0 raises ValueChanged only if the count was not
        ' already 0. That handler validates the dates and regenerates the instalments.
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

#End Region

    ''' <summary>
    ''' Shows the stock window modally for one product, passing the product code through the form's
    ''' Tag.
    ''' </summary>
    Function verexistencias(ByVal codigo_producto As Long)

        Dim fex As New existencias

        fex.Tag = codigo_producto

        fex.ShowDialog()
        fex.Dispose()

    End Function

    ''' <summary>
    ''' Checks the first due date against the document date before GeneraCuotas rebuilds the
    ''' instalments. A due date earlier than the document date stops here.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If

        If TextBox5.Text <> "" Then
            If IsDate(TextBox22.Text) Then
                If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                    Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub
                End If
                If NumericUpDown1.Value < 0 Then
                    Mensaje("No ha definido la cantidad de cuotas")
                    NumericUpDown1.Focus()
                End If
                GeneraCuotas()
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox22.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' TxtMoneda27 shows the change computed by CalcularVuelto and cannot be typed into. Keystrokes
    ''' are swallowed, and focus is passed on to TextBox9.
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

    ''' <summary>
    ''' Opens the payment panel and disables the header and detail areas until
    ''' cmdSalirFormaCobro_Click re-enables them.
    ''' </summary>
    Private Sub cmdCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCobro.Click
        GroupBox1.Enabled = False
        Panel2.Enabled = False
        Panel3.Visible = True
        MostrarDataGridCaja()
    End Sub

    Private Sub cmdSalirFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click

        Panel3.Visible = False
        GroupBox1.Enabled = True
        Panel2.Enabled = True
        Me.cmdGrabar.Focus()

    End Sub

    ''' <summary>
    ''' Loads a clicked payment line into the editors and takes that line's amount out of the
    ''' running paid total. A later save or delete can then add it back.
    ''' </summary>
    Private Sub dgFormaCobro_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaCobro.MouseUp

        Dim myGrid As DataGrid
        Dim x As Integer
        Try

            ' While a line is being edited, clicks only reselect that line, so two lines can never
            ' be open at once.
            If modificarFormaCobro = True Then
                dgFormaCobro.Select(lineaCobro)
                Exit Sub
            End If

            myGrid = sender

            Dim myHitText As DataGrid.HitTestInfo
            myHitText = myGrid.HitTest(e.X, e.Y)
            ' The previous line index is kept so the Catch can restore it if the clicked row
            ' cannot be read.
            x = lineaCobro


            lineaCobro = myHitText.Row
            dgFormaCobro.Select(myHitText.Row)
            modificarFormaCobro = True

            TextBox23.Tag = dtFormaCobro.Rows(lineaCobro)("CodForCobro")
            TextBox23.Text = dtFormaCobro.Rows(lineaCobro)("FormaCobro")
            Label48.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, EmpCodigo)

            TextBox24.Tag = dtFormaCobro.Rows(lineaCobro)("CodMoneda")
            TextBox24.Text = dtFormaCobro.Rows(lineaCobro)("Moneda")
            Label45.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, EmpCodigo)

            TxtMoneda30.Text = dtFormaCobro.Rows(lineaCobro)("Cotizacion1")
            TxtMoneda29.Text = dtFormaCobro.Rows(lineaCobro)("Cotizacion2")
            TxtMoneda28.Text = dtFormaCobro.Rows(lineaCobro)("ImporteFormaCobro")
            codForCobro = TextBox23.Tag
            FormaCobro = TextBox23.Text.Trim
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text.Trim

            cotizacion1.Text = TxtMoneda30.Text
            cotizacion2.Text = TxtMoneda29.Text
            DecimalMonedaCobro()
            importeFormaCobro.Text = TxtMoneda28.Text

            ' The line's amount is turned into the document currency before subtracting. For
            ' example, an amount of 50 at cotizacion1 40 with TxtMoneda1 at 1 removes 50 * 40 / 1
            ' = 2000, rounded to canDecimalesRedondeo places.
            importeIngresado = importeIngresado - Math.Round(CDbl(importeFormaCobro.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text), canDecimalesRedondeo)

            CalcularVuelto()
            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            Label37.Text = TxtMoneda27.Text

            ' The payment code picks the detail editor to open: cheque, card, or a credit note for
            ' NC, NC2 and any other code starting with NC. Each sets its own modify flag.
            Select Case TextBox23.Text

                Case "CHE"
                    SeleccionaCheque()
                    modificarCheque = True
                Case "TAR"
                    SeleccionaTarjeta()
                    modificarTarjeta = True
                Case "NC"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True
                Case "NC2"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True

                Case Else

                    ' Any other code starting with "NC" is treated as a credit note.
                    If TextBox23.Text.Trim.StartsWith("NC", StringComparison.Ordinal) Then
                        SeleccionaNotaCredito()
                        modificarNotaCredito = True
                    End If

            End Select

            cmdEliminaFormaCobro.Enabled = True

        Catch ex As Exception
            ' modificarFormaCobro was already set before the row was read, so it is cleared again
            ' to unlock the grid.
            lineaCobro = x
            modificarFormaCobro = False
            MsgBox(ex.ToString)
        Finally
            TextBox23.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Both branches end by focusing TextBox30, the box that tab 1 also focuses.
    ''' </summary>
    Private Sub dgCheque_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCheque.MouseUp
        If Me.cmdGrabar.Enabled Then
            Try


            Catch ex As Exception

            Finally
                TextBox30.Focus()
            End Try
        Else
            TextBox30.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Both branches end by focusing TextBox32, the box that tab 2 also focuses.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        If Me.cmdGrabar.Enabled Then
            Try


            Catch ex As Exception

            Finally
                TextBox32.Focus()
            End Try
        Else
            TextBox32.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Both branches end by focusing TextBox33, the box that tab 3 also focuses.
    ''' </summary>
    Private Sub dgNotaCredito_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgNotaCredito.MouseUp
        If Me.cmdGrabar.Enabled Then
            Try


            Catch ex As Exception

            Finally
                TextBox33.Focus()
            End Try
        Else
            TextBox33.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Clears the payment-line editors and their description labels. The tags on TextBox23 and
    ''' TextBox24 keep their last codes.
    ''' </summary>
    Sub LimpiarFormaCobro()

        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        Label48.Text = ""
        Label45.Text = ""

    End Sub

    Sub LimpiarCheque()

        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        Label55.Text = ""
        Label51.Text = ""

    End Sub

    ''' <summary>
    ''' The count box is reset to 1 rather than 0, since its blank state is 1.
    ''' </summary>
    Sub LimpiarTarjeta()

        TextBox32.Text = ""
        TextBox31.Text = ""
        TextBox20.Text = ""
        NumericUpDown2.Value = 1
        Label56.Text = ""

    End Sub

    Sub LimpiarNotaCredito()

        TextBox33.Text = ""

    End Sub

    ''' <summary>
    ''' Refreshes the cash grid, then focuses the first entry box of the selected tab. Tab indices 0
    ''' to 3 match the editors of the four payment kinds.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        MostrarDataGridCaja()

        Select Case TabControl1.SelectedIndex

            Case 0
                TextBox23.Focus()
            Case 1
                TextBox30.Focus()
            Case 2
                TextBox32.Focus()
            Case 3
                TextBox33.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Sets the decimal places of both payment-amount boxes from the DECIMALES column of the
    ''' currency named by Moneda. Moneda must be assigned before the call, as dgFormaCobro_MouseUp
    ''' does.
    ''' </summary>
    Private Sub DecimalMonedaCobro()


        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo)


        ' Any non-zero setting uses the general CANDECIMALESIMPORTE, whatever its exact value.
        If decimales = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = CANDECIMALESIMPORTE
        End If

        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda28.TxtMonedaDecimales = canDecimalesFormaCobro

    End Sub

    ''' <summary>
    ''' Change is paid minus total, and only when TextBox13 and TextBox8 are both zero by Val.
    ''' Otherwise the change is 0. For example, a total of 1000 and 1200 paid gives change 200 and a
    ''' difference of -200. With 800 paid, the change shows -200 and 200 is still owed.
    ''' </summary>
    Private Sub CalcularVuelto()

        If Val(TextBox13.Text) = 0 And Val(TextBox8.Text) = 0 Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If

        ' The change is displayed before the difference is clamped, so a negative change still
        ' shows when the total is underpaid.
        TxtMoneda27.Text = vuelto
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        Label37.Text = TxtMoneda27.Text

        ' A non-positive difference means nothing is owed, so the difference is cleared.
        If diferencia <= 0 Then
            diferencia = 0
        End If

    End Sub

End Class
End Namespace
