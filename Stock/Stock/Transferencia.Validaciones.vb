' Handles field validation and keyboard navigation for a stock transfer form that moves products
' from an origin branch (TextBox2) to a destination branch (TextBox7). Branch numbers are resolved
' to internal codes kept in each box's Tag. A product barcode is resolved, its data is loaded, and
' its list price and cost are converted into the document currency, for which the transaction date
' in TextBox5 supplies the rate. Stock at the origin branch is then checked against the quantity.
' The handlers share form state: EstadoDetalle and Linea track whether a grid line is being added
' or edited, and the shared reader dr carries stock rows. Both branches and the date must be valid
' before a product is entered, because the stock lookup and rate lookup read them. Closing writes
' window preferences to an XML file, and ImprimirComprobante sends the document to the printer
' configured for this machine.
Imports MetroFramework
Imports System.Xml
Imports SentTransferencia
Imports System.IO

Namespace stock
Partial Public Class Transferencia
    Inherits System.Windows.Forms.Form

    '*******color de linea de grilla
    '*******fin color de linea de grilla
    '*******metodo de busqueda

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Length <> 0 Then
            '********sacar guion no premitido
            TextBox9.Text = Funcion.Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
            TextBox9.Text = Funcion.Cadenas.AllTrim(TextBox9.Text.ToString)
            '**********
            Dim productoactivo As Long
            Dim codproducto As Long
            'permite ver si el producto esta activo
            productoactivo = sentFuncion.Validar_Tabla("PRODUCTOACTIVO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If productoactivo = 0 Then
                Mensaje("Producto no activo...verifique 'Archivos\Productos'")
                TextBox9.Focus()
                Exit Sub
            End If
            '***************
            codproducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If codproducto <> 0 Then
                TextBox10.Text = ""
                TextBox10.Tag = 0
                ' A fresh line (EstadoDetalle 0) starts with quantity 1. While editing, the typed
                ' quantity is kept.
                If EstadoDetalle = 0 Then TxtMoneda3.Text = 1
                ' i is 1-based and the grid row is i-1. The first other row with the same barcode
                ' becomes the edited line, and its stored quantity is added to the box. Example:
                ' if row 3 already holds 4 units and a new line is entered with 1, EstadoDetalle
                ' becomes 2, Linea becomes 3, and the quantity shows 5.
                For i As Integer = 1 To dettransferencia.Rows.Count
                    If (EstadoDetalle = 2) And (i <> Me.Linea) Then
                        If dettransferencia.Rows.Item(i - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Me.Linea = i
                            Dim cantidad1, cantidad2 As Decimal
                            cantidad1 = dettransferencia.Rows.Item(i - 1)("Cantidad")
                            cantidad2 = (TxtMoneda3.Text)
                            TxtMoneda3.Text = cantidad1 + cantidad2
                            Exit For
                        End If

                    ElseIf EstadoDetalle = 0 Then
                        If dettransferencia.Rows.Item(i - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Me.Linea = i
                            Dim cantidad1, cantidad2 As Decimal
                            cantidad1 = dettransferencia.Rows.Item(i - 1)("Cantidad")
                            cantidad2 = (TxtMoneda3.Text)
                            TxtMoneda3.Text = cantidad1 + cantidad2
                            Exit For
                        End If

                    End If
                Next
                Dim df As New DataSet

                ' The product code is kept in TextBox9.Tag. The stock check below and the other
                ' handlers read it from there.
                TextBox9.Tag = codproducto

                ' Earlier bindings are removed first, so adding a binding with the same property
                ' name does not fail on a second scan.
                TextBox10.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda5.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()
                TxtMoneda18.DataBindings.Clear()
                TxtMoneda19.DataBindings.Clear()
                TxtMoneda20.DataBindings.Clear()
                TxtMoneda21.DataBindings.Clear()
                TextBox19.DataBindings.Clear()
                TxtMoneda30.DataBindings.Clear()

                df.Dispose()
                df.Clear()
                ' Productos_Datos also receives the branch, the customer type and the document
                ' currency (TextBox6.Tag). Every binding reads columns of the first table,
                ' "Table".
                df = senttransferencia.Productos_Datos(codproducto, Principal.EmpCodigo, Principal.SucCodigo, Me.tipocliente, TextBox6.Tag)
                TextBox10.DataBindings.Add(New Binding("Text", df, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", df, "Table.CODMONEDA"))
                TxtMoneda4.DataBindings.Add(New Binding("Text", df, "Table.ULTIMOCOSTO"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", df, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", df, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", df, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", df, "Table.PORCENTAJEDESCUENTO"))
                TextBox19.DataBindings.Add(New Binding("Tag", df, "Table.PRODUCTOACTIVO"))
                TxtMoneda30.DataBindings.Add(New Binding("Text", df, "Table.COSTOPP"))

                ' The price and total boxes are unbound right after being filled, so the
                ' conversions and edits below are not tied back to the data set.
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda5.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()

                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                ' TextBox19.Tag only carries the PRODUCTOACTIVO value from the bound row. Zero
                ' clears the barcode so the user must scan again.
                If TextBox19.Tag = 0 Then
                    Mensaje("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If

                ' The unconverted list price and the document currency are remembered before
                ' conversion.
                Me.preciotransferencialista = TxtMoneda4.Text
                Me.codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()
                ' TextBox10.Tag is the product's currency and TextBox6.Tag is the document's
                ' currency. When they differ, the price is multiplied by the product-currency rate
                ' in TxtMoneda15 and divided by TxtMoneda1. Example: 10 × 7 / 1 = 70, rounded to
                ' candecimales places.
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim preciofinal, precio, cotizacion1, cotizacion2 As Decimal
                    precio = TxtMoneda4.Text
                    cotizacion1 = TxtMoneda15.Text
                    cotizacion2 = TxtMoneda1.Text
                    preciofinal = Nothing
                    preciofinal = precio * cotizacion1
                    preciofinal = preciofinal / cotizacion2
                    TxtMoneda4.Text = Math.Round(preciofinal, Me.candecimales)
                    TxtMoneda4.TextoText(TxtMoneda4.Text)

                End If
                Me.costopro = TxtMoneda30.Text
                ' COSTOPP goes through the same conversion as the list price, but rounded through
                ' sentFuncion.Ajuste instead of Math.Round.
                If TextBox10.Tag <> TextBox6.Tag Then
                    Me.costopro = sentFuncion.Ajuste(Me.costopro * TxtMoneda15.Text / TxtMoneda1.Text, Me.candecimales)
                End If
                TxtMoneda30.Text = Me.costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                ' A product with no last cost falls back to its converted average cost as the
                ' transfer price.
                If TxtMoneda4.Text = 0 Then
                    TxtMoneda4.Text = Me.costopro
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If
                ' Only the document types CONSI and DEVCO get a suggested sale price in
                ' TxtMoneda5. Every other type leaves it at 0.
                If TextBox3.Text = "CONSI" Or TextBox3.Text = "DEVCO" Then
                    SugerirPrecio(codproducto)
                Else
                    TxtMoneda5.Text = 0
                End If

                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                '**********verificanco existencia de artiulos
                dr = senttransferencia.Producto_Sucursal(TextBox9.Tag, TextBox2.Tag)
                Dim existencia As Decimal
                Dim cantidad As Decimal
                cantidad = (TxtMoneda3.Text)
                If (dr.HasRows = True) Then
                    Do While dr.Read = True
                        existencia = dr.Item("cantidad")
                        ' Each returned row is checked on its own. Example: with 3 in stock, a
                        ' quantity of 5 warns "insufficient" and a quantity of 2 passes. Zero
                        ' stock gives the "no stock" message whatever the quantity is.
                        If existencia = 0 And Me.StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Transferencia")
                        Else
                            If cantidad > existencia And Me.StockNegativo = 0 Then
                                men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Transferencia")
                            End If
                        End If
                    Loop
                Else
                    If Me.StockNegativo = 0 Then
                        men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                        TextBox9.Focus()
                        MsgBox(men, MsgBoxStyle.Critical, "Transferencia")
                    End If
                End If
                dr.Close()

                '***************************


            Else
                ' A barcode with an active flag but no product code ends here, without touching
                ' the grid state.
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Finds the sale price of product codigo for the customer type chosen in ComboBox1, in the
    ''' document currency, and writes it rounded to TxtMoneda5.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim codtipo As Long
        Dim precio As Decimal
        ' The combo value is a type number, which is translated to the internal CODTIPOCLIENTE
        ' before the price rows are compared.
        codtipo = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "numTIPOCLIENTE", ComboBox1.SelectedValue, Principal.EmpCodigo)
        Dim salida As DataSet = sentventas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo, codtipo)
        detPrecio = salida.Tables("Table")
        Dim j As Integer = 1
        ' Rows are scanned only on the pass where j = 2. A match sets j to 5, so no later row
        ' matches and the loop ends after the increment. The first matching row wins, and with no
        ' match the price stays 0.
        While j <= 5
            Dim i As Integer
            For i = 0 To detPrecio.Rows.Count - 1
                If j = 2 Then
                    If detPrecio.Rows.Item(i)("codtipocliente") = codtipo And detPrecio.Rows.Item(i)("codmoneda") = TextBox6.Tag Then
                        precio = detPrecio.Rows.Item(i)("precioventa")
                        j = 5
                    End If
                End If
            Next
            j = j + 1
        End While
        precio = Math.Round(precio, Me.candecimales)
        TxtMoneda5.Text = precio
    End Sub
    ''' <summary>
    ''' Loads the sale rate of the product's currency (TextBox10.Tag) on the document date
    ''' (TextBox5) into TxtMoneda15.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim dt As New DataSet
        dt = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        ' The binding is added and then cleared at once. It is used only to read Cotizacion1venta
        ' from the first row into the box.
        TxtMoneda15.DataBindings.Add(New Binding("Text", dt, "Table.Cotizacion1venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Recomputes the line total only while saving is enabled and the button is in add or modify
    ''' mode. Example: quantity 3 at 12.50 gives 37.50 in TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                ' Empty boxes are set to 0 first, so the Decimal conversions below do not receive
                ' an empty string.
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cantidad, costo4, precio4 As Decimal
                cantidad = (TxtMoneda3.Text)
                costo4 = TxtMoneda4.Text
                precio4 = cantidad * costo4
                TxtMoneda6.TextoText(precio4)
            End If
        End If
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The Up and Down arrows walk the header fields in the order TextBox2, 3, 4, 5, 7, 11.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The date is only checked while saving is enabled. A valid entry is rewritten in the form
    ''' produced by CDate. The rate lookup for the product currency uses this box.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Resolves the origin branch number to CODSUCURSAL in TextBox2.Tag, where 0 means not found.
    ''' It also stores its address in Direccion1 before the existence check runs.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        TextBox2.Text = TextBox2.Text.ToUpper
        Label1.Text = ""
        Dim codigo As Long
        codigo = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
        TextBox2.Tag = codigo
        Direccion1 = sentFuncion.Descripcion_Tabla("DIRECCION", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo)
        If codigo = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox2.Focus()
        Else
            ' Origin and destination are compared by the typed branch numbers, after both were
            ' uppercased in their own handlers.
            If TextBox7.Text = TextBox2.Text Then
                Mensaje("El origen no puede ser igual al destino...Verifique!!!")
                TextBox2.Focus()
            Else
                Dim sucur As String
                sucur = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
                Label1.Text = sucur
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter presets the document type box to "TRANE" and moves to it.
    ''' </summary>
    Private Sub Textbox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox3.Text = "TRANE"
            TextBox3.Focus()
        End If
        ' While saving is enabled, "*" opens the branch search. The chosen key is returned in
        ' Campo_clave_tablas, its NUMSUCURSAL is bound into the box, and the "*" is swallowed.
        If keyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim dt As New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox2.DataBindings.Clear()
            dt.Dispose()
            dt.Clear()
            dt = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", dt, "Table.NUMCODIGO"))
            TextBox2.Text = TextBox2.Text.Trim()
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TextBox2_Validated for the destination branch, storing its code in TextBox7.Tag and
    ''' its address in Direccion2.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        TextBox7.Text = TextBox7.Text.ToUpper
        Label6.Text = ""
        Dim codigo As Long
        codigo = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox7.Text, Principal.EmpCodigo)
        TextBox7.Tag = codigo
        Direccion2 = sentFuncion.Descripcion_Tabla("DIRECCION", "SUCURSAL", "CODSUCURSAL", TextBox7.Tag, Principal.EmpCodigo)
        If codigo = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox7.Focus()
        Else
            If TextBox7.Text = TextBox2.Text Then
                Mensaje("El origen no puede ser igual al destino...Verifique!!!")
                TextBox7.Focus()
            Else
                Dim sucur As String
                sucur = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox7.Text, Principal.EmpCodigo)
                Label6.Text = sucur
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox11. "*" searches branches in the same way as the origin box.
    ''' </summary>
    Private Sub Textbox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox11.Focus()
        End If
        If keyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim dt As New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox7.DataBindings.Clear()
            dt.Dispose()
            dt.Clear()
            dt = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", dt, "Table.NUMCODIGO"))
            TextBox7.Text = TextBox7.Text.Trim()
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Re-runs the origin-branch stock warning for the new quantity, then recomputes quantity ×
    ''' price into TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        '**********verificanco existencia de artiulos
        dr = senttransferencia.Producto_Sucursal(TextBox9.Tag, TextBox2.Tag)
        Dim existencia As Decimal
        Dim cantidad As Decimal
        cantidad = (TxtMoneda3.Text)
        If (dr.HasRows = True) Then
            Do While dr.Read = True
                existencia = dr.Item("cantidad")

                If existencia = 0 And Me.StockNegativo = 0 Then
                    men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                    TextBox9.Focus()
                    MsgBox(men, MsgBoxStyle.Critical, "Transferencia")
                Else
                    If cantidad > existencia And Me.StockNegativo = 0 Then
                        men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                        TextBox9.Focus()
                        MsgBox(men, MsgBoxStyle.Critical, "Transferencia")
                    End If
                End If
            Loop
        Else
            If Me.StockNegativo = 0 Then
                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                TextBox9.Focus()
                MsgBox(men, MsgBoxStyle.Critical, "Transferencia")
            End If
        End If
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        Dim cantidad1, costo4, precio4 As Decimal
        cantidad1 = (TxtMoneda3.Text)
        costo4 = TxtMoneda4.Text
        precio4 = cantidad1 * costo4
        TxtMoneda6.TextoText(precio4)
        ' Once the grid holds more than 16 rows, the limit message is shown. The stock check and
        ' the total have already run at that point. Both paths close the reader.
        If dettransferencia.Rows.Count > 16 Then
            Mensaje("Solo puede cargar 18 items")
            dr.Close()
            Exit Sub
        Else
            dr.Close()
        End If
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Saves the window preferences into ElriVo.xml next to the executable. The file must exist
    ''' and contain configuration/Usuario with add nodes carrying key and value. The maximized state
    ''' is stored as "1", any other state as "0", and the two grid line colours are stored alongside
    ''' it.
    ''' </summary>
    Private Sub Transferencia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim miEnsamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Location As String = miEnsamblado.Location
        Dim rutaEjecutable As String = Location
        rutaEjecutable = Path.GetDirectoryName(Location)
        '**********
        Dim fichero As New FileInfo(rutaEjecutable + "\ElriVo.xml")
        Dim xml As New XmlDocument
        xml.Load(fichero.FullName)
        For Each Node As XmlNode In xml.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = "Transferencia" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Keys that are not found are left as they are. Only add nodes whose key matches
                ' one of the three names are rewritten.
                If Node.Attributes.GetNamedItem("key").Value = "TransferenciaColor1" Then Node.Attributes.GetNamedItem("value").Value = Color1
                If Node.Attributes.GetNamedItem("key").Value = "TransferenciaColor2" Then Node.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        xml.Save(fichero.FullName)
    End Sub
    '***************IMPRIMIR DIRECTAMENTE*****************************************
    Private Sub ImprimirComprobante()
        ' The question dialog is disposed on every exit path, including the early one taken when
        ' no printer is set.
        Dim ventanaMensaje As New frmMensaje
        ventanaMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        ventanaMensaje.ShowDialog()
        If ventanaMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Try
                ' The printer comes from the last row returned for this document type
                ' (TextBox3.Tag), this machine's address, company and branch. Errors are
                ' swallowed, so Principal.nomImpresora keeps any earlier value when the lookup
                ' fails.
                dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquinaImp, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    Do While dr.Read
                        Principal.nomImpresora = dr.Item("impresora")
                    Loop
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try
            ' Printing goes ahead only with a non-empty printer name.
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                ventanaMensaje.Dispose()
                Exit Sub
            End If
            PrintReport(Principal.nomImpresora)

        End If
        ventanaMensaje.Dispose()
    End Sub


End Class
End Namespace
