' Code for a customer-return form. It checks the voucher type and the original sale the user
' enters, copies that sale's detail lines into the shared detVentas table, and prints the return
' as a report or as an electronic credit note. It also emails approved electronic documents, saves
' window state on close, and splits the return amount between the customer's current account and a
' receipt. State is shared through form fields: TextBox8.Tag (voucher type) must be set before
' TextBox7 is validated, because the sale lookup filters on it. That validation sets existeVenta,
' which CargarDetalleVenta, CargarDetalleVenta2 and aplicacion then read. Search results arrive in
' Campo_clave_tablas and Campo_numero_tablas once MdBuscador.Buscar_Tabla returns.
Imports System.Xml
Imports System.IO
Namespace stock
Partial Public Class Devolucion_Telveza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only while cmdGrabar is enabled, meaning the form is in edit mode. It copies the rate
    ''' stored in the radio button's Tag into TxtMoneda2 and passes it through TextoText.
    ''' </summary>
    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub


    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub txtmoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TextBox22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DgCuotas_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)

    End Sub


    Private Sub TextBox25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Turns off the two group boxes and Panel2 as one unit; HabilitarPaneles turns the same three
    ''' back on, so the two should be kept in step.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Any character missing from Principal.StringCadena becomes 0 and is swallowed by Case 0.
    ''' Enter (13) and '*' (42) therefore reach their cases only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        Select Case KeyAscii

            Case 13
                TextBox9.Focus()
            Case 42
                ' The search lists sales for the current customer (TextBox2.Tag) and voucher type
                ' (TextBox8.Tag), so both must be set before '*' is pressed here.
                MdBuscador.Buscar_Tabla("VENTAS V inner join TIPOCOMPROBANTE T on V.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on V.CODCLIENTE = C.CODCLIENTE", _
                "rtrim('FACTURA ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(V.NUMVENTA))", "V.CODVENTA", "rtrim(V.NUMVENTA)", "Buscar Comprobantes de Ventas", "V.CODCLIENTE = " & TextBox2.Tag & " and V.CODCOMPROBANTE = " & TextBox8.Tag & " and V.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "", "")
                ' A key of 0 means the user closed the search without choosing, so the current
                ' number and Tag stay as they are.
                If Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Arrow-key navigation: Up goes to TxtMoneda2 and Down to TextBox9. The other KeyDown handlers
    ''' form the chain TextBox5, TextBox8, TextBox7.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    ''' <summary>
    ''' Uppercases the typed code and resolves it to CODCOMPROBANTE through NUMTIPOCOMPRO within the
    ''' company. A result of 0 means no match: the description label stays blank and focus moves on
    ''' to the sale number. Otherwise Label23 shows the voucher description.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If cmdGrabar.Enabled = True Then
            TextBox8.Text = TextBox8.Text.ToUpper
            Label23.Text = ""
            TextBox8.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox8.Text, EmpCodigo, "")
            If TextBox8.Tag = 0 Then

                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox8.Text, EmpCodigo)

            End If
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the sale number without setting Handled. '*' opens the voucher-type search
    ''' and binds the box's Text to the chosen type's NUMCODIGO.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Existing bindings are cleared first because WinForms throws when a second binding is
            ' added for the same Text property.
            TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()


            ' Val turns an empty selection into key 0, so DsRecorrerTabla is then called with 0.
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox8.Text = TextBox8.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs only in the "&amp;Grabar" and "&amp;GrabarMod." modes. The company argument carries an
    ''' extra "AND CODCOMPROBANTE" condition, so a sale number is found only under the chosen
    ''' voucher type.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                Dim CLI As Long = TextBox8.Tag
                existeVenta = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox7.Text, EmpCodigo & " AND CODCOMPROBANTE = " & CLI & " ", "")
                ' existeVenta keeps the sale key, or 0 when none is found; CargarDetalleVenta and
                ' aplicacion both use it. A found sale unlocks TxtMoneda4 for editing.
                If existeVenta = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    TextBox6.Focus()

                Else

                    TxtMoneda4.ReadOnly = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds detVentas and copies each detail line of sale existeVenta into it, without touching
    ''' the form controls. Finally closes the reader even when a row copy throws.
    ''' </summary>
    Public Sub CargarDetalleVenta2()
        MakeTableVenta()
        drVentas2 = sentVentas.drDetalle(existeVenta)
        Try

            While drVentas2.Read()
                MakeDataSetVenta2()

            End While

        Finally
            drVentas2.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Like CargarDetalleVenta2, but each line also goes through the barcode and quantity handlers.
    ''' txtFocus_GotFocus is called directly with Nothing arguments after txtFocus.Text is set to
    ''' "linea", so that handler must not rely on sender or e.
    ''' </summary>
    Public Sub CargarDetalleVenta()

        dr2 = sentVentas.drDetalle(existeVenta)

        MakeTableVenta()
        Try
            While dr2.Read()
                MakeDataSetVenta()
                txtFocus.Text = "linea"
                txtFocus_GotFocus(Nothing, Nothing)

            End While

        Finally
            dr2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces detVentas with a new empty table, dropping any rows loaded before. Lin, CodProducto
    ''' and CodMoneda are Int64; all amounts and percentages are stored as strings. Column positions
    ''' follow the Add order below, not the declaration order: Lin, CodProducto, CodMoneda,
    ''' Cantidad, bruto, neto, lista, Costopromedio, UltimoCosto, PorIva, PorDesc, Porcencomi.
    ''' </summary>
    Private Sub MakeTableVenta()
        detVentas = New DataTable("detVentas")

        'Creamos las columnas
        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim colCodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim colCantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim colUltimoCosto As New DataColumn("UltimoCosto", GetType(System.String))
        Dim colCostoPromedio As New DataColumn("Costopromedio", GetType(System.String))
        Dim colPrecioventabruto As New DataColumn("Precioventabruto", GetType(System.String))
        Dim colPrecioventaneto As New DataColumn("Precioventaneto", GetType(System.String))
        Dim colPrecioventalista As New DataColumn("Precioventalista", GetType(System.String))
        Dim colPorIva As New DataColumn("PorIva", GetType(System.String))
        Dim colPorDesc As New DataColumn("PorDesc", GetType(System.String))
        Dim colPorcencomi As New DataColumn("Porcencomi", GetType(System.String))
        'Luego agregamos las columnas al DataTable.
        detVentas.Columns.Add(colLin)
        detVentas.Columns.Add(colCodProducto)
        detVentas.Columns.Add(colCodMoneda)
        detVentas.Columns.Add(colCantidad)
        detVentas.Columns.Add(colPrecioventabruto)
        detVentas.Columns.Add(colPrecioventaneto)
        detVentas.Columns.Add(colPrecioventalista)
        detVentas.Columns.Add(colCostoPromedio)
        detVentas.Columns.Add(colUltimoCosto)
        detVentas.Columns.Add(colPorIva)
        detVentas.Columns.Add(colPorDesc)
        detVentas.Columns.Add(colPorcencomi)

    End Sub
    ''' <summary>
    ''' The Contains check attaches a table named detVentas to the drVentas DataSet only once, since
    ''' adding a second table with the same name would throw.
    ''' </summary>
    Private Sub MakeDataSetVenta()
        If Not (drVentas.Tables.Contains("detVentas")) Then
            drVentas.Tables.Add(detVentas)
        End If
        Dim drDet As DataRow 'declara el row 
        ' Rows are only ever appended, so the new row's index is linea - 1. For example, with 2
        ' existing rows linea is 3 and the new row sits at index 2.
        Dim linea As Integer = detVentas.Rows.Count + 1 'suma una 
        drDet = detVentas.NewRow()
        drDet("Lin") = linea
        detVentas.Rows.Add(drDet)

        'Agrego los datos al Detalle 
        Try
            ' DataTable column lookup is case-insensitive, so "precioventabruto" resolves to the
            ' "Precioventabruto" column.
            detVentas.Rows(linea - 1)("CodProducto") = dr2("codproducto")
            detVentas.Rows(linea - 1)("CodMoneda") = dr2("CodMoneda")
            detVentas.Rows(linea - 1)("Cantidad") = dr2("cantidadventa")
            detVentas.Rows(linea - 1)("precioventabruto") = dr2("precioventabruto")
            detVentas.Rows(linea - 1)("precioventaneto") = dr2("precioventaneto")
            detVentas.Rows(linea - 1)("precioventalista") = dr2("precioventalista")
            detVentas.Rows(linea - 1)("UltimoCosto") = dr2("costoultimo")
            detVentas.Rows(linea - 1)("Costopromedio") = dr2("Costopromedio")
            detVentas.Rows(linea - 1)("PorIva") = dr2("Iva")
            detVentas.Rows(linea - 1)("PorDesc") = dr2("Desc")
            detVentas.Rows(linea - 1)("Porcencomi") = dr2("Porcencomi")
            ' Each copied line's barcode and quantity go through the same Validated handlers used
            ' for typed input. This fills the entry fields and runs the quantity-against-balance
            ' check.
            TextBox9.Text = dr2("codigobarra")
            TextBox9_Validated(Nothing, Nothing)

            TxtMoneda3.TextoSQL(dr2("cantidadventa"))
            TxtMoneda3_Validated(Nothing, Nothing)
        Catch ex As Exception
            ' A failure shows the exception and the loop goes on. The row stays in the table with
            ' only the fields set before the failure.
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike MakeDataSetVenta, this leaves Lin unset (DBNull), does not attach the table to
    ''' drVentas and has no Try. A failed field read therefore propagates to CargarDetalleVenta2.
    ''' </summary>
    Private Sub MakeDataSetVenta2()

        Dim drDet As DataRow 'declara el row 
        Dim linea As Integer = detVentas.Rows.Count + 1 'suma una 
        drDet = detVentas.NewRow()
        detVentas.Rows.Add(drDet)

        'Agrego los datos al Detalle 
        detVentas.Rows(linea - 1)("CodProducto") = drVentas2("codproducto")
        detVentas.Rows(linea - 1)("CodMoneda") = drVentas2("CodMoneda")
        detVentas.Rows(linea - 1)("Cantidad") = drVentas2("cantidadventa")
        detVentas.Rows(linea - 1)("precioventabruto") = drVentas2("precioventabruto")
        detVentas.Rows(linea - 1)("precioventaneto") = drVentas2("precioventaneto")
        detVentas.Rows(linea - 1)("precioventalista") = drVentas2("precioventalista")
        detVentas.Rows(linea - 1)("UltimoCosto") = drVentas2("costoultimo")
        detVentas.Rows(linea - 1)("Costopromedio") = drVentas2("Costopromedio")
        detVentas.Rows(linea - 1)("PorIva") = drVentas2("Iva")
        detVentas.Rows(linea - 1)("PorDesc") = drVentas2("Desc")
        detVentas.Rows(linea - 1)("Porcencomi") = drVentas2("Porcencomi")

    End Sub
    ''' <summary>
    ''' Saves the window state and colours to ElriVo.xml beside the executable on every close. A
    ''' missing file, or an "add" node without a key attribute, throws here inside Closing.
    ''' </summary>
    Private Sub Devolucion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        Dim uriFile As String = ass.Location 'Path & File name, of the executable 

        Dim executablePath As String = uriFile

        ' executablePath ends up as the folder of the running assembly; the file name part of
        ' Location is discarded.
        executablePath = System.IO.Path.GetDirectoryName(uriFile)

        Dim archivoConfiguracion As FileInfo = New FileInfo(executablePath + "\ElriVo.xml")

        Dim xmlDoc As XmlDocument = New XmlDocument

        xmlDoc.Load(archivoConfiguracion.FullName)

        Dim node As XmlNode

        ' Only "add" children of configuration/Usuario are examined. The keys Devolucion (1 when
        ' maximized, else 0), DevolucionColor1 and DevolucionColor2 are rewritten, and every other
        ' key is left unchanged.
        For Each node In xmlDoc("configuration")("Usuario")  'Recorro todos los nodos del XML
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Devolucion" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "DevolucionColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "DevolucionColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        'Grabo el archivo modificado
        xmlDoc.Save(archivoConfiguracion.FullName)
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Opens the return search. When a return is chosen, its key goes into TextBox1, the fields are
    ''' bound to it, and CargarDatos is set to True before CargarDetalle runs.
    ''' </summary>
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla("DEVOLUCION D INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON D.CODCLIENTE = C.CODCLIENTE", "RTRIM(C.APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODDEVOLUCION", "D.NUMDEVOLUCION", "Buscar Devolucion", "D.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), C.FECHAINGRESO,103)", "Fecha", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub
    ''' <summary>
    ''' Runs buscar and then returns focus to the barcode box.
    ''' </summary>
    Private Sub Zoom2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()

        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Checks only while encontro is 1. For example, with canventa 5, entering 7 shows the message
    ''' and refocuses, while 5 is accepted. Text that is not numeric fails the Decimal conversion
    ''' and throws.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If encontro = 1 Then
            Dim canactual As Decimal = TxtMoneda3.Text
            If canactual > canventa Then
                Mensaje("La cantidad ingresada es mayor al saldo")
                TxtMoneda3.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Val gives 0 for a blank or non-numeric TextBox1, and that 0 is passed on as the return key.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ImprimirNCElectronica(Val(TextBox1.Text))
    End Sub

    ''' <summary>
    ''' Sends only when the return's ESTADOSET reads "aprobado", in any letter case. The document's
    ''' CDC is looked up the same way and passed to DocumentoAprobado. The button is disabled while
    ''' sending and re-enabled on both success and failure.
    ''' </summary>
    Private Sub cmdenviarmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdenviarmail.Click
        Try
            If sentFuncion.Descripcion_Tabla("ESTADOSET", "DEVOLUCIONDE", "CODDEVOLUCION = " & CLng(Val(TextBox1.Text)) & "-----------", 1, EmpCodigo).ToLower = "aprobado" Then
                Mensaje("Se esta enviando el correo...")
                cmdenviarmail.Enabled = False
                Dim FacturaElectronica As New FacturacionElectronica.DevolucionDE(EmpCodigo)
                FacturaElectronica.DocumentoAprobado(sentFuncion.Descripcion_Tabla("CDC", "DEVOLUCIONDE", "CODDEVOLUCION = " & CLng(Val(TextBox1.Text)) & "-----------", 1, EmpCodigo))
                cmdenviarmail.Enabled = True
            Else
                Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
            End If
        Catch ex As Exception
            cmdenviarmail.Enabled = True
            Mensaje(ex.Message)
        End Try

    End Sub

    Private Sub TextBox18_TextChanged(sender As Object, e As EventArgs) Handles TextBox18.TextChanged

    End Sub

    ''' <summary>
    ''' After the user confirms, a missing printer name ends the routine. The dialog is disposed
    ''' first because Exit Sub skips the Dispose at the bottom. Voucher types whose ELECTRONICO
    ''' lookup returns 1 are not printed here; only the others go to PrintReport.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim sentMensaje As New frmMensaje
        sentMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        sentMensaje.ShowDialog()
        If sentMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                sentMensaje.Dispose()
                Exit Sub
            End If
            If sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo, "") = 1 Then
            Else
                PrintReport(nomImpresora)
            End If
        End If

        sentMensaje.Dispose()

    End Sub

    ''' <summary>
    ''' The margins are edited on a copy and take effect only through ApplyPageMargins.
    ''' PrintToPrinter prints 2 uncollated copies, and start and end page 0 mean all pages.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim Pagemargin As CrystalDecisions.Shared.PageMargins

        Dim report As New impDevolucion
        Pagemargin = report.PrintOptions.PageMargins
        Pagemargin.bottomMargin = 350
        Pagemargin.leftMargin = 350
        Pagemargin.rightMargin = 350
        Pagemargin.topMargin = 350
        report.PrintOptions.ApplyPageMargins(Pagemargin)
        report.SetDataSource(Impfactura())
        report.PrintOptions.PrinterName = printerName
        report.PrintToPrinter(2, False, 0, 0)
        report.Close()
        report.Dispose()

    End Sub
    ''' <summary>
    ''' Prints the electronic credit note for the given return key. It prints one copy to
    ''' nomImpresora.
    ''' </summary>
    Private Sub ImprimirNCElectronica(ByVal CODVENTA As Long)
        Dim sentInformes As New SentInformes.Informes
        Dim Path As String = New Funcion.Sistema().AppPath(False)


        Try
            ' When the application path ends in "bin", the last 4 characters are dropped. For
            ' example, "C:\App\bin" becomes "C:\App". The Try has no Catch, so a path shorter than
            ' 3 characters still throws from Substring.
            Dim rr As String = Path.Substring(Path.Length - 3, 3)
            If rr = "bin" Then
                Path = Path.Substring(0, Path.Length - 4)
            End If
        Finally

        End Try
        Dim filename As String = "ImpNotaCreditoElectronica"
        Dim Archivo As String = Path
        Archivo = Archivo & "\" & filename & ".rpt"
        ' Path now points at DsBalance.xsd in the trimmed folder.
        Path = Path & "\DsBalance.xsd"

        Dim report As New impNotaCreditoElectronica

        ' Path now holds the DsBalance.xsd path, the layout's schema.
        report.SetDataSource(sentInformes.ImpNotaDeCreditoDE(EmpCodigo, CODVENTA, CANDECIMALESIMPORTE, Path))

        report.PrintOptions.PrinterName = nomImpresora
        report.PrintToPrinter(1, False, 0, 0)
        report.Close()
        report.Dispose()
    End Sub

    ''' <summary>
    ''' Supplies the data for impDevolucion: the return numbered in TextBox1, formatted with
    ''' candecimales decimals.
    ''' </summary>
    Function Impfactura() As DataSet
        Dim Path As String
        Dim sistema As New Funcion.Sistema
        Dim sentInformes As New SentInformes.Informes
        Dim ver As New VerInformes
        Path = sistema.AppPath(False)

        Try
            Dim rr As String = Path.Substring(Path.Length - 3, 3)
            If rr = "bin" Then
                Path = Path.Substring(0, Path.Length - 4)
            End If
        Finally

        End Try
        Path = Path & "\DsBalance.xsd"
        Return sentInformes.ImpDevolucion(TextBox1.Text, candecimales)
    End Function
    ''' <summary>
    ''' Splits the return total in TxtMoneda12 between the current account and a receipt. When
    ''' linked to a sale whose MODALIDADPAGO is 1, the invoice balance is applied first. For
    ''' example, balance 100 and total 150 gives 100 to the invoice and 50 to a receipt; a total of
    ''' 80 goes entirely to the invoice. Any other modality only offers a receipt for the full
    ''' amount.
    ''' </summary>
    Function aplicacion()

        'si tiene pago en efectivo o cheque o tarjeta se verifica 
        'aplica a cuenta corriente
        Dim calcular As Decimal
        calcular = TxtMoneda12.Text
        If existeVenta > 0 Then
            Dim VALORNOMBRE As Integer = sentFuncion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", existeVenta, EmpCodigo, "")

            If VALORNOMBRE = 1 Then
                Dim sentmensaje2 As New frmMensaje
                sentmensaje2.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
                sentmensaje2.ShowDialog()
                If sentmensaje2.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim cancelado As Decimal
                    saldofactura()
                    ' If the total exactly equals the invoice balance, it all goes to the invoice
                    ' and no receipt is made, because the receipt needs a strictly greater total.
                    If totalsaldofactura > 0 Then
                        'SALDO +
                        If calcular < totalsaldofactura Then
                            cancelado = calcular
                            aplicaCuentaCorrienteAFacturaEspecificada(cancelado)
                        Else
                            cancelado = totalsaldofactura
                            aplicaCuentaCorrienteAFacturaEspecificada(cancelado)
                            If calcular > totalsaldofactura Then
                                cancelado = calcular - totalsaldofactura
                                aplicaReciboaCuenta(cancelado)
                            End If
                        End If
                    Else
                        'El SALDO es 0, toda la Devolucion es a Recibo Anticipo CF..
                        cancelado = calcular
                        aplicaReciboaCuenta(cancelado)
                    End If


                End If
                sentmensaje2.Dispose()
            Else
                Dim sentmensaje3 As New frmMensaje
                sentmensaje3.lblMensaje.Text = "Se genera Recibo de Anticipo?"
                sentmensaje3.ShowDialog()
                If sentmensaje3.DialogResult = Windows.Forms.DialogResult.Yes Then
                    'El SALDO es 0, toda la Devolucion es a Recibo Anticipo CF..
                    Dim cancelado As Decimal
                    cancelado = calcular
                    aplicaReciboaCuenta(cancelado)
                End If
                sentmensaje3.Dispose()

            End If
        Else
            ' With no linked sale, the customer's overall balance is used instead. Me.Tag
            ' "AplicaciónFactura" chooses aplicaCuentaCorriente; any other Tag chooses
            ' aplicaAutomatico.
            Dim sentmensaje As New frmMensaje
            sentmensaje.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
            sentmensaje.ShowDialog()
            If sentmensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim cancelado As Decimal

                saldocliente()
                If totalsaldo > 0 Then
                    'SALDO +
                    If calcular <= totalsaldo Then

                        cancelado = calcular
                        If Me.Tag = "AplicaciónFactura" Then
                            aplicaCuentaCorriente(cancelado)
                        Else
                            aplicaAutomatico(cancelado)
                        End If

                    Else
                        cancelado = totalsaldo
                        If Me.Tag = "AplicaciónFactura" Then
                            aplicaCuentaCorriente(cancelado)
                        Else
                            aplicaAutomatico(cancelado)
                        End If

                        ' Reached only when the total exceeds the balance. For example, total 150
                        ' and balance 100 applies 100 to the account and sends 50 to a receipt.
                        cancelado = calcular - totalsaldo
                        aplicaReciboaCuenta(cancelado)
                    End If
                Else
                    'El SALDO es 0, toda la Devolucion es a Recibo CF..
                    cancelado = calcular
                    aplicaReciboaCuenta(cancelado)

                    Mensaje("Este Cliente no tiene saldo pendiente en Cuenta Corriente... se creará un recibo a cuenta")
                End If

            End If
            sentmensaje.Dispose()
        End If

    End Function

End Class
End Namespace
