' Builds the sales-price grid for the current product and handles the supplier and origin code
' fields, the image viewer and product search on the Producto form. CargarGrilla first loads the
' default VAT and currency, then fetches the price rows and, for each row, refreshes currency
' quotes into form text boxes and reads them back as text to convert the row's price. Controls
' such as TxtMoneda22, TxtMoneda24 and TxtMoneda15 act as shared carriers, so the helper calls
' must run before their values are read. The TextBox16 handlers add keyboard navigation and a '*'
' lookup for the origin.
Imports System.Data.SqlClient

Namespace stock
Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        ' Checks the code typed in TextBox12 against PROVEEDOR, passing the display expression of
        ' trimmed surname plus name for Label38; the text the check returns goes to Mensaje.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox12, Label38, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))

    End Sub

    ''' <summary>
    ''' Rebuilds DataGrid1 from the product's price rows, converting each stored price to a
    ''' VAT-inclusive price in the quoted currency.
    ''' </summary>
    Private Sub CargarGrilla()

        ' Must run first, because rows with CALCIVA nonzero take their VAT from TxtMoneda22, which
        ' this fills.
        IvaPredeterminado()
        MonedaPredeterminada()
        ' Val turns a blank or non-numeric TextBox1 into 0, which is passed as the product key.
        Dim dt As DataTable = sentprecioventa.CargarPrecio(Val(TextBox1.Text), CInt(CANDECIMALESIMPORTE), EmpCodigo, 0).Tables("Table")

        ' With no rows, both the styles and the source are cleared so the grid shows nothing from
        ' a previous product.
        If dt.Rows.Count = 0 Then

            DataGrid1.TableStyles.Clear()
            DataGrid1.DataSource = Nothing

        Else

            ' The style's MappingName "Table" matches this table's name, so the columns apply once
            ' the source is set.
            DGStyle()
            DataGrid1.DataSource = dt
            Dim i As Integer

            ' The loop is 1-based, so every row access uses i - 1.
            For i = 1 To dt.Rows.Count
                Dim PorcentajeIvaVenta As Decimal
                Dim PrecioSinIva As Decimal
                Dim PrecioConIva As Decimal
                Dim CotizacionCompra As Decimal
                Dim CotizacionVenta As Decimal
                Dim CodTipoCliente As Long
                Dim CodProducto As Long
                Dim PrecioCompra As Decimal

                'Cargo la Cotizacion del Producto
                CotizacionMonedaProducto()

                'Busco la Cotizacion del Producto en Precio Venta

                CotizacionMonedaPrecio(dt.Rows((i - 1))("codmoneda"))


                ' When CALCIVA is 0, VAT comes per product and customer type; otherwise the
                ' default VAT from TxtMoneda22 applies to every row.
                If CALCIVA = 0 Then
                    CodProducto = dt.Rows((i - 1))("codproducto")
                    CodTipoCliente = dt.Rows((i - 1))("codtipocliente")
                    'Traer los Datos de Producto si Selecciono iva
                    dsdatos.Dispose()
                    ' dsdatos is disposed and cleared before being replaced by a fresh result set.
                    dsdatos.Clear()
                    dsdatos = sentVentas.Productos_Datos(CodProducto, EmpCodigo, SucCodigo, CodTipoCliente, TextBox6.Tag)
                    TxtMoneda19.DataBindings.Clear()
                    ' Binding and then reading Text at once picks up PORCENTAJEIVA from the first
                    ' row of the fetched table.
                    TxtMoneda19.DataBindings.Add(New Binding("Text", dsdatos, "Table.PORCENTAJEIVA"))
                    PorcentajeIvaVenta = CDec(TxtMoneda19.Text)

                Else
                    PorcentajeIvaVenta = CDec(TxtMoneda22.Text)

                End If

                'Carga el precio de venta con iva
                PrecioSinIva = dt.Rows.Item(i - 1).Item("precioventa")
                ' Example: a price of 100 with 21 percent VAT gives 100 + 21 = 121.
                PrecioConIva = PrecioSinIva + (PrecioSinIva * PorcentajeIvaVenta / 100)

                'Carga el precio nuevo
                CotizacionCompra = TxtMoneda7.Text
                CotizacionVenta = TxtMoneda24.Text
                ' Example: 121 with a sale quote of 2 and a purchase quote of 1 gives 242, rounded
                ' to candecimales places; TxtMoneda7 must hold a nonzero quote.
                PrecioCompra = Math.Round(PrecioConIva * CotizacionVenta / CotizacionCompra, candecimales)
                ' Writing back into the bound table makes the grid show the converted price
                ' instead of the stored one.
                dt.Rows.Item(i - 1).Item("precioventa") = PrecioCompra


            Next

        End If

    End Sub

    ''' <summary>
    ''' Finds the default VAT code, then its percentage, leaving the code in TextBox30 and the
    ''' percentage as plain text in TxtMoneda22.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Dim dsiva As DataSet
        Dim ivapredeterminado As DataSet

        Try
            dsiva = New DataSet
            ivapredeterminado = New DataSet
            TextBox30.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            'Busco el iva predeterminado
            dsiva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            ' The bound Text takes CODIVA from the first row, which the next lookup reads.
            TextBox30.DataBindings.Add(New Binding("Text", dsiva, "Table.CODIVA"))
            ' The VAT's row comes as a DataTable of the data class; it is bound as table "Table".
            Dim tablaIva As DataTable = sentiva.DsRecorrerDescripcion(Val(TextBox30.Text), EmpCodigo).Copy()
            ' Renamed so that the binding path "Table.PORCENTAJEIVA" resolves in the wrapping data
            ' set.
            tablaIva.TableName = "Table"
            ivapredeterminado = SentTablas.TablaDatos.Conjunto(tablaIva)
            TxtMoneda22.DataBindings.Add(New Binding("Text", ivapredeterminado, "Table.PORCENTAJEIVA"))

            ' Clearing right after binding keeps the fetched value as plain text, detached from
            ' the data set.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)

        Catch ex As SqlException

            MsgBox(ex.ToString)

        Finally
            ' Runs even after a caught SqlException, so a missing default VAT is always reported.
            If TxtMoneda22.Text = "" Then

                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")

            End If

        End Try


    End Sub

    ''' <summary>
    ''' Defines the grid's columns; only the listed columns of the "Table" source are shown.
    ''' </summary>
    Private Sub DGStyle()

        'Perzonalizado de la grilla
        Dim ts As New DataGridTableStyle

        ts.MappingName = "Table"
        ts.AlternatingBackColor = Color.LightGray

        'NumSucursal
        Dim boundcolumn0 As New DataGridTextBoxColumn
        boundcolumn0.MappingName = "NumSucursal"
        boundcolumn0.HeaderText = "Sucursal"
        boundcolumn0.Width = 60
        ts.GridColumnStyles.Add(boundcolumn0)

        'NumTipoCliente
        Dim boundcolumn1 As New DataGridTextBoxColumn
        boundcolumn1.MappingName = "NumTipoCliente"
        boundcolumn1.HeaderText = "Tipo de Cliente"
        boundcolumn1.Width = 80
        ts.GridColumnStyles.Add(boundcolumn1)

        'DesTipoCliente
        Dim boundcolumn01 As New DataGridTextBoxColumn
        boundcolumn01.MappingName = "DesTipoCliente"
        ' Blank header because this description sits beside the customer-type number column.
        boundcolumn01.HeaderText = ""
        boundcolumn01.Width = 150
        ts.GridColumnStyles.Add(boundcolumn01)

        'NumMoneda
        Dim boundcolumn2 As New DataGridTextBoxColumn
        boundcolumn2.MappingName = "NumMoneda"
        boundcolumn2.HeaderText = "Moneda"
        boundcolumn2.Width = 70
        ts.GridColumnStyles.Add(boundcolumn2)

        'NumPrioridad
        Dim boundcolumn3 As New DataGridTextBoxColumn
        boundcolumn3.MappingName = "NumPrioridad"
        boundcolumn3.HeaderText = "Prioridad"
        boundcolumn3.Width = 70
        ts.GridColumnStyles.Add(boundcolumn3)

        ts.SelectionBackColor = Color.PaleGreen

        'PrecioVenta
        Dim boundcolumn5 As New DataGridTextBoxColumn
        boundcolumn5.MappingName = "PrecioVenta"
        boundcolumn5.HeaderText = "Precio de Venta"
        boundcolumn5.Width = 90
        ts.GridColumnStyles.Add(boundcolumn5)

        ts.SelectionBackColor = Color.PaleGreen

        'Aca se carga la propiedades de la grilla.
        DataGrid1.TableStyles.Clear()
        DataGrid1.TableStyles.Add(ts)
        ' The grid is display-only; prices are changed elsewhere.
        DataGrid1.ReadOnly = True

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        ' Opens the product image with the code and description from TextBox2 and TextBox3 as
        ' captions.
        MostrarImagen(TopLeftColor.Color, BottomRightColor.Color, "Código", "Descripción", TextBox2.Text, TextBox3.Text, PictureBox1.Image, direccionImagen)

    End Sub

    ''' <summary>
    ''' Opens the product search and, when a product is chosen, loads it and moves the form's
    ''' binding position to it.
    ''' </summary>
    Private Sub BuscarProductos()

        Dim variable As String
        variable = TxtMoneda1.Text
        variable = variable.Replace(".", "")
        ' Example: "1.234,50" becomes "1234,50" and then "1234.50".
        variable = variable.Replace(",", ".")
        If variable = "0" Then
            variable = "1"
        End If

        Dim i As Long
        ' The chosen product key comes back in Campo_clave_tablas; 0 means nothing was chosen.
        Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
        'Aca se pone la salida de la busqueda en el Text
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)


            ' The matching index in dtcodigo is used as the position in ds "Table", so both must
            ' list products in the same order.
            For i = 1 To dtcodigo.Rows.Count
                If dtcodigo.Rows(i - 1).Item("codproducto") = Campo_clave_tablas Then
                    Exit For
                End If
            Next

            Me.BindingContext(ds, "Table").Position = i - 1

        End If

    End Sub

    ''' <summary>
    ''' Loads today's sale quote for the given currency into TxtMoneda24 as plain text, which
    ''' CargarGrilla then reads.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)

        Dim dscotizacion As DataSet
        dscotizacion = New DataSet
        dscotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, Now)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dscotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    ''' <summary>
    ''' Same as CotizacionMonedaPrecio, but for the product's own currency held in TextBox10.Tag,
    ''' filling TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()

        Dim dscotizacion As DataSet
        dscotizacion = New DataSet
        dscotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Now)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dscotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim TeclasValidas As Object = "0123456789" & vbBack & vbCr
        'Aca pongo los Key que son validos para el text
        Select Case KeyAscii

            ' Enter moves to the second tab and into TxtConta1; the key itself is not suppressed.
            Case 13
                TabControl1.SelectedIndex = 1
                TxtConta1.Focus()
            ' '*' opens the origin search; a chosen row sets the key in Tag, the number in Text
            ' and the description in Label43.
            Case 42
                Buscar_Tabla_Ultimo("PROCEDENCIA", "DESPROCEDENCIA", "CODPROCEDENCIA", "NUMPROCEDENCIA", "Buscar Procedencia", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox16.Tag = Campo_clave_tablas
                    TextBox16.Text = Campo_numero_tablas
                    Label43.Text = sentFuncion.Descripcion_Tabla("DESPROCEDENCIA", "PROCEDENCIA", "CODPROCEDENCIA", Campo_clave_tablas, EmpCodigo)
                End If
                ' Zeroing marks the asterisk as handled so it is not typed into the box.
                KeyAscii = 0
        End Select

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode

            ' Up goes back to TextBox13; Down goes to the second tab like Enter.
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TabControl1.SelectedIndex = 1
                TxtConta1.Focus()

        End Select
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        ' Same check as the supplier field, against PROCEDENCIA, with the description shown in
        ' Label43.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label43, "CODPROCEDENCIA", "PROCEDENCIA", "DESPROCEDENCIA", "NUMPROCEDENCIA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' These text-change handlers have empty bodies and do nothing when the text changes.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

End Class
End Namespace
