' Loads a saved sale's lines into the detail grid, adjusts unit prices on each line, suggests a
' list price for a product, prints the voucher in three formats and searches the customer's
' quotes. CargarDetallebase uses the line-entry controls as a staging area: it fills them from
' each row, calls MakeDataSet, then clears them. Shared form state ties the handlers together.
' precioSinPorcen and precioConPorcen pass between SugerirPrecioLista and the markup handler.
' nomImpresora is set by the printer lookups and then used by the print routines. codventaBase is
' set by the quote search before the detail is reloaded.
Imports System.Data.SqlClient

Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as Object, so the tables call in CargarDetallebase is resolved at run time; each
    ''' load replaces it with a fresh DataSet.
    ''' </summary>
    Dim myDataSet As Object
    ''' <summary>
    ''' This pair is kept by TxtMoneda30_Validated. If the price box still shows precioConPorcen,
    ''' the markup is reapplied from precioSinPorcen; otherwise the shown price becomes the new
    ''' base.
    ''' </summary>
    Private precioSinPorcen As Decimal
    Private precioConPorcen As Decimal

    ''' <summary>
    ''' Clears the entry controls first, then reads each row returned for codventaBase. For each row
    ''' it fills the controls, calls MakeDataSet and clears them again, so the next row starts from
    ''' blank controls. When the loop ends, it binds the grid.
    ''' </summary>
    Public Sub CargarDetallebase()
        limpiarDetalle()

        myDataSet = New DataSet

        dr = sentVentas.drDetalle(codventaBase)
        MakeTable()
        Try
            Do While dr.Read()
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))
                Dim cantidad As Decimal = TxtMoneda3.Text

                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                Dim precio As Decimal = TxtMoneda4.Text

                ' Each line total goes to one of two columns, chosen by the row's iva. With iva
                ' 10, IMPORTELINEA goes to TxtMoneda6 and TxtMoneda5 is 0. With iva 0, the reverse
                ' happens.
                If dr.Item("iva") > 0 Then

                    TxtMoneda5.Text = 0

                    TxtMoneda6.TextoSQL(dr.Item("IMPORTELINEA"))

                Else

                    TxtMoneda5.TextoSQL(dr.Item("IMPORTELINEA"))
                    TxtMoneda6.Text = 0

                End If

                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))
                TxtMoneda28.TextoSQL(dr.Item("costopromedio"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                ' The same DESC value is loaded into both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr.Item("DESC"))
                TxtMoneda21.TextoSQL(dr.Item("DESC"))
                ' Reformats TxtMoneda23 from its own text, so it keeps whatever value it already
                ' had.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr.Item("PORCENPRECIO"))


                ' Runs after all the row's values are in the controls and before MakeDataSet is
                ' called for that row.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                MakeDataSet()


                limpiarDetalle()
            Loop
        Finally
            ' Sits in Finally, so the reader is closed and the grid is rebound even if reading a
            ' row throws.
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows, the grid is bound and the last row is selected: with 3 rows, the
                ' current cell is row 2, column 0. With none, the styles and data source are
                ' cleared so the grid shows nothing.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim fila = New DataGridCell(detVentas.Rows.Count - 1, 0)
                    dgDetalle.CurrentCell = fila
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' A binding error is shown in a message box and is not passed to the caller.
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' An empty box counts as 0%. A value outside 0 to 100 shows a message and returns focus to the
    ''' box without touching the price.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(sender As Object, e As EventArgs) Handles TxtMoneda30.Validated
        If TxtMoneda30.Text = "" Then
            TxtMoneda30.Text = 0
        End If
        If Val(TxtMoneda30.Text) > 100 Or Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un porcentaje correcto (0 al 100)")
            TxtMoneda30.Focus()
            Exit Sub
        End If


        precio = TxtMoneda4.Text
        ' If the price box still holds the value this handler last produced, the markup restarts
        ' from the stored base. Any other value is taken as a new base price.
        If precio = precioConPorcen Then
            precio = precioSinPorcen
        Else
            precioSinPorcen = precio
        End If
        porcenPrecio = TxtMoneda30.Text
        ' Adds the markup to the price before any markup, e.g. 200 at 15% gives 230. Validating
        ' again starts from 200 again, so 230 stays.
        precio = (precio + ((precio * porcenPrecio) / 100))
        ' Rounds to canDecimales, e.g. 230.456 at 2 decimals gives 230.46. The rounded value is
        ' stored so the next validation can recognise it.
        precio = Math.Round(precio, canDecimales)
        precioConPorcen = precio
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub

    Private Sub TxtMoneda30_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda30_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub
    ''' <summary>
    ''' The arrow keys move focus between fields: Up goes to TextBox9, Down to TxtMoneda29 and Left
    ''' to TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda29.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda17_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    Private Sub TxtMoneda30_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda30.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Printing needs a voucher number in TextBox1. The printer name comes from sentdetpc.Ultimo
    ''' for this machine's IP, company and branch, and the last row read wins. Any error in that
    ''' lookup is ignored, which leaves nomImpresora empty. nombrereport is set before
    ''' ImprimirComprobante is called.
    ''' </summary>
    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click

        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        Else
            nomImpresora = ""
            nombrereport = "impFacturaNuevoFormato"
            Try

                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    Do While dr.Read()
                        nomImpresora = dr.Item("impresora")
                    Loop
                Catch

                Finally
                    dr.Close()
                End Try
            Catch

            End Try

            ImprimirComprobante()
        End If
    End Sub

    ''' <summary>
    ''' Has the same saved-voucher guard. The draft print uses nomImpresora as left by the last
    ''' lookup, because it does not look the printer up itself.
    ''' </summary>
    Private Sub cmdImpBorrador_Click(sender As Object, e As EventArgs) Handles cmdImpBorrador.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        Else
            imprimirBorrador()
        End If
    End Sub

    Private Sub imprimirBorrador()
        Dim file As String
        Dim sFileName2 As String

        Dim sistema As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes

        ' When the application path ends in "bin", the last four characters are cut, e.g.
        ' "C:\App\bin" becomes "C:\App". The report and schema are then looked for in the parent
        ' folder.
        file = sistema.AppPath(False)
        Try
            Dim aux As String = file.Substring(file.Length - 3, 3)
            If aux = "bin" Then
                file = file.Substring(0, file.Length - 4)
            End If


        Finally

        End Try

        sFileName2 = file
        sFileName2 = sFileName2 & "\infFacturaBorrador.rpt"

        Dim Report2 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Report2.Load(sFileName2)


        ' From here file points to the schema that impFacturaNuevoFormato receives, and no longer
        ' to the folder.
        file = file & "\DsBalance.xsd"


        Report2.SetDataSource(sentinformes.impFacturaNuevoFormato(file, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))

        Report2.PrintOptions.PrinterName = nomImpresora

        ' Prints one uncollated copy; start and end pages of 0 print every page. Close and Dispose
        ' then release the report.
        Report2.PrintToPrinter(1, False, 0, 0)
        Report2.Close()
        Report2.Dispose()
    End Sub

    ''' <summary>
    ''' Searches the product's prices in up to five passes, each matching fewer fields. Pass 1 needs
    ''' list, currency TextBox6.Tag and priority TextBox14.Tag. Pass 2 needs list and currency.
    ''' Passes 3 and 4 accept currencies TextBox15.Tag or TextBox16.Tag and convert the price. Pass
    ''' 5 accepts any currency in the list. If nothing matches, the price stays 0.
    ''' </summary>
    Public Sub SugerirPrecioLista(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)

        Dim a As Integer
        Dim j As Integer
        Dim codlista As Long = CODIGO_LISTA

        Dim ds As DataSet = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = ds.Tables("Table")
        Dim cant As Decimal
        Dim precio As Decimal
        Dim precio2 As Decimal
        Dim cotizacion As Decimal
        Dim cotizacion2 As Decimal
        Dim codmoneda As Long

        Dim codigo_lista2 As Decimal
        precio = 0
        j = 1
        ' A new product starts its markup from its own price.
        precioSinPorcen = 0
        precioConPorcen = 0
        Do While j < 6
            For a = 0 To detPrecio.Rows.Count - 1
                ' DecimalPrecio and CotizacionMonedaPrecio are called with every row's currency
                ' before that row is tested.
                codmoneda = detPrecio.Rows(a).Item("codmoneda")
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                precio2 = txtPrecio.Text
                codigo_lista2 = detPrecio.Rows(a).Item("codlista")
                Select Case j
                    Case 1
                        If detPrecio.Rows(a).Item("codlista") = codlista And detPrecio.Rows(a).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(a).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                            precio = txtPrecio.Text
                            ' Setting j to 5 lets the j + 1 below end the Do loop, so the first
                            ' pass that finds a match decides the price.
                            j = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(a).Item("CODLISTA") = codlista And detPrecio.Rows(a).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                            precio = txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(a).Item("CODLISTA") = codlista And detPrecio.Rows(a).Item("codmoneda") = TextBox15.Tag Then
                            cotizacion = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text
                            ' Converts the price as precio2 times TxtMoneda24 divided by
                            ' TxtMoneda1, e.g. 10 × 5 / 2 = 25, rounded to canDecimales.
                            txtPrecio.Text = Math.Round(precio2 * cotizacion2 / cotizacion, canDecimales)
                            precio = txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(a).Item("CODLISTA") = codlista And detPrecio.Rows(a).Item("codmoneda") = TextBox16.Tag Then
                            cotizacion = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text

                            txtPrecio.Text = Math.Round(precio2 * cotizacion2 / cotizacion, canDecimales)
                            precio = txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 5
                        ' This pass has no Exit For, so when several rows of the list match, the
                        ' last one read sets the price.
                        If detPrecio.Rows(a).Item("CODLISTA") = codlista Then
                            cotizacion = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda24.Text

                            txtPrecio.Text = Math.Round(precio2 * cotizacion2 / cotizacion, canDecimales)
                            precio = txtPrecio.Text

                            j = 5
                        End If
                End Select
            Next
            j = j + 1
        Loop

        ' precioventalista holds the price before tax. The box shown below adds tax on top of it.
        precioventalista = precio

        Dim preciodesc As Decimal
        Dim iva As Decimal

        preciodesc = precioventalista

        ' With CALCIVA 0 the rate comes from TxtMoneda19, which CargarDetallebase fills with the
        ' row's IVA; otherwise it comes from TxtMoneda22.
        If CALCIVA = 0 Then
            iva = TxtMoneda19.Text
        Else
            iva = TxtMoneda22.Text
        End If

        ' Adds the tax to the list price, e.g. 100 at 10 gives 110, then rounds the result for
        ' TxtMoneda32.
        precio = preciodesc + ((preciodesc * iva) / 100)
        precio = Math.Round(precio, canDecimales)
        TxtMoneda32.Text = precio
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)

    End Sub

    ''' <summary>
    ''' Sets the shortcut keys: F1 saves only when cmdGrabar has a caption, F2 prints the voucher,
    ''' F3 prints a ticket and F5 prints a draft.
    ''' </summary>
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 And cmdGrabar.Text <> "" Then cmdGrabar_Click(Me, Nothing)
        If e.KeyCode = Keys.F2 Then cmdImprimir_Click(Me, Nothing)
        If e.KeyCode = Keys.F3 Then cmdImprimirTicket_Click(Me, Nothing)
        If e.KeyCode = Keys.F5 Then cmdImpBorrador_Click(Me, Nothing)

    End Sub

    ''' <summary>
    ''' Needs a saved voucher and a Yes from the confirmation dialog. The printer is looked up the
    ''' same way as for the voucher print. The dialog is disposed whatever the answer.
    ''' </summary>
    Private Sub cmdImprimirTicket_Click(sender As Object, e As EventArgs) Handles cmdImprimirTicket.Click

        Dim sentinformes As New SentInformes.Informes
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        Dim dialog As New frmMensaje
        dialog.lblMensaje.Text = "Desea imprimir este Comprobante"
        dialog.ShowDialog()
        If dialog.DialogResult = DialogResult.Yes Then
            Mensaje("Imprimiendo formato Ticket")

            nomImpresora = ""


            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    Do While dr.Read()
                        nomImpresora = dr.Item("impresora")
                    Loop
                Catch

                Finally
                    dr.Close()
                End Try
            Catch

            End Try

            ' Val turns the voucher text into its numeric value, and text with no leading digits
            ' becomes 0.
            sentinformes.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, canDecimales, EmpCodigo, "")
        End If
        dialog.Dispose()
    End Sub

    Private Sub Label51_Click(sender As Object, e As EventArgs) Handles Label51.Click

    End Sub


    Private Sub TxtMoneda6_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    ''' <summary>
    ''' Acts only while saving is possible: the button is enabled and its caption is "&amp;Grabar"
    ''' or "&amp;GrabarMod.", where &amp; marks the access key. It also needs a positive total in
    ''' this column.
    ''' </summary>
    Private Sub TxtMoneda6_Validated(sender As Object, e As EventArgs) Handles TxtMoneda6.Validated

        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If Val(TxtMoneda6.Text) > 0 Then
                    ' Empty boxes are set to 0 first, because CDec on an empty string throws.
                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    If TxtMoneda30.Text.Length = 0 Then
                        TxtMoneda30.Text = 0
                    End If
                    If TxtMoneda29.Text.Length = 0 Then
                        TxtMoneda29.Text = 0
                    End If
                    If TxtMoneda4.Text.Length = 0 Then
                        TxtMoneda4.Text = 0
                    End If
                    Dim cant As Decimal = CDec(TxtMoneda3.Text)
                    Dim precio As Decimal = CDec(TxtMoneda6.Text)
                    Dim desc As Decimal = CDec(TxtMoneda29.Text)
                    porcenPrecio = TxtMoneda30.Text

                    If TxtMoneda6.Text.Length > 0 AndAlso cant <> 0 Then
                        ' Turns the line total into a unit price, e.g. 1000 / 3 at 2 decimals is
                        ' 333.33. An empty quantity is set to 0 above, and then the unit price
                        ' is left as it is.
                        Dim preciosinIva As Decimal = Math.Round(precio / cant, canDecimales)
                        TxtMoneda4.Text = preciosinIva
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                    End If
                End If
            End If
        End If



    End Sub

    Private Sub TxtMoneda5_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    ''' <summary>
    ''' Mirrors TxtMoneda6_Validated for the line-total column used when the row has no iva.
    ''' </summary>
    Private Sub TxtMoneda5_Validated(sender As Object, e As EventArgs) Handles TxtMoneda5.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If Val(TxtMoneda5.Text) > 0 Then
                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    If TxtMoneda30.Text.Length = 0 Then
                        TxtMoneda30.Text = 0
                    End If
                    If TxtMoneda29.Text.Length = 0 Then
                        TxtMoneda29.Text = 0
                    End If
                    If TxtMoneda4.Text.Length = 0 Then
                        TxtMoneda4.Text = 0
                    End If

                    Dim cant As Decimal = CDec(TxtMoneda3.Text)
                    Dim precio As Decimal = CDec(TxtMoneda5.Text)
                    Dim desc As Decimal = CDec(TxtMoneda29.Text)
                    porcenPrecio = TxtMoneda30.Text
                    If TxtMoneda5.Text.Length > 0 AndAlso cant <> 0 Then
                        ' Same unit price as the taxed column: the total divided by the quantity,
                        ' rounded to canDecimales. A zero quantity leaves it as it is here too.
                        Dim preciosinIva As Decimal = Math.Round(precio / cant, canDecimales)
                        TxtMoneda4.Text = preciosinIva
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' A customer must be chosen first, because the quote search filters on the customer's code.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        If TextBox2.Text.Length = 0 Then
            MsgBox("Para buscar otras ventas debe indicar el cliente!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        Else
            BuscarPresupuesto()
        End If
    End Sub
    Public Sub BuscarPresupuesto()

        ' Joins quotes with voucher types and customers for the customer code in TextBox2.Tag.
        ' CLng(Val(...)) turns a non-numeric tag into 0. The date is shown in style 103,
        ' dd/mm/yyyy.
        Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE and v.codcliente =  " & CLng(Val(TextBox2.Tag)) & " ", "CONVERT(VARCHAR(10), V.FECHAPRESUPUESTO, 103)", "V.CODPRESUPUESTO", "V.NUMPRESUPUESTO", "Buscar Presupuesto", "V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")
        ' A nonzero campo_clave_tablas after the search is taken as the chosen quote. It is stored
        ' in codventaBase and its detail is loaded; zero leaves the form as it was.
        If campo_clave_tablas <> 0 Then
            codventaBase = campo_clave_tablas
            CargarDetallebasePresupuesto()
        End If


    End Sub

End Class
End Namespace
