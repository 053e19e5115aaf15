' Builds priced line items: it validates one typed product line, works out its exempt, taxed,
' discount and tax amounts, and stores it as a row of detPresupuestoVentas shown in dgDetalle.
' Control usually enters through txtFocus_GotFocus, which reads txtFocus.Text as a command flag
' and calls agregarDetalle. That method validates the inputs, then calls MakeDataSet to compute
' and store the row and MakeDataStyleConColor to rebind the grid, and finally clears the inputs.
' CargarLinea and MakeDataSet share Linea and EstadoDetalle: loading a row sets EstadoDetalle to 2
' so the next save overwrites it, and saving resets both. Option Compare Text makes the string
' comparisons here, such as the flag and button caption checks, case-insensitive.
Option Compare Text

Imports System.Data
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports MetroFramework
Imports TxtMoneda
Imports Funcion
Imports BD.BaseDD
Imports System.Drawing.Imaging
Imports sentAutorizacionPresupuesto
Imports WinPopup
Imports sentInformes
Imports FacturacionElectronica.Response
Imports Emailer
Imports FacturacionElectronica

Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

#Region "Atributos"


#End Region


#Region "Metodos"

    ''' <summary>
    ''' Computes one line's amounts from the input boxes, then either replaces row Linea
    ''' (EstadoDetalle 2) or appends a row, and finally calls MakeTotales. The Text-to-Decimal
    ''' assignments rely on implicit conversion, so each box read here must hold a number or the
    ''' conversion throws.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim Cantidad As Decimal
        Dim PrecioVentaBruto As Decimal
        Dim Exe, Gra, iva As Decimal
        Dim PorIva As Decimal
        Dim PorDesc As Decimal
        Dim CostoPromedio As Decimal


        Cantidad = TxtMoneda3.Text
        PrecioVentaBruto = TxtMoneda4.Text

        Exe = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim PrecioVentaNeto As Decimal
        ' Average cost is looked up by the product key held in TextBox9.Tag, while the commission,
        ' product key and currency lookups further down search TextBox9.Text against CODIGOBARRA.
        CostoPromedio = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)

        Dim PrecioNetoSinIva, ivaNetoSinIva, ivaPrecioVentaSinIva, DescuentoPrecioVentaSinIva As Decimal
        Dim PrecioNetoConIva, ivaNetoConIva, ivaPrecioVentaConIva, DescuentoPrecioVentaConIva As Decimal

        PrecioNetoSinIva = TxtMoneda19.Text
        ivaNetoSinIva = TxtMoneda20.Text

        PrecioNetoConIva = TxtMoneda17.Text
        ivaPrecioVentaConIva = TxtMoneda21.Text
        ivaNetoConIva = TxtMoneda22.Text
        DescuentoPrecioVentaConIva = TxtMoneda23.Text


        ' Chooses iva and PorIva from different boxes. When CALCIVA is 1, an exempt client gets
        ' zero for both. Otherwise a zero TxtMoneda6 selects TxtMoneda20 and TxtMoneda19, and a
        ' non-zero one selects TxtMoneda23 and TxtMoneda22. When CALCIVA is not 1, the client is
        ' not checked and TxtMoneda20 and TxtMoneda19 are used.
        If Principal.CALCIVA = 1 Then
            ' The client counts as exempt only when the CLIENTEEXENTO lookup returns exactly 1.
            Dim ClienteExento As Boolean = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, True) = 1

            If ClienteExento = True Then
                iva = 0
                PorIva = 0
            Else
                If TxtMoneda6.Text = 0 Then ' no se calculo iva con funcion cambia tasa
                    iva = ivaNetoSinIva
                    PorIva = PrecioNetoSinIva
                Else '   si se calculo el iva con tasa de funcion cambio tasa
                    iva = DescuentoPrecioVentaConIva
                    PorIva = ivaNetoConIva
                End If
            End If
        Else
            iva = ivaNetoSinIva
            PorIva = PrecioNetoSinIva
        End If

        Dim PorDescuento As Decimal

        ' CALCDESC picks the box that supplies the discount percentage: TxtMoneda17 when it is 1,
        ' TxtMoneda21 otherwise.
        If Principal.CALCDESC = 1 Then
            PorDescuento = PrecioNetoConIva
        Else
            PorDescuento = ivaPrecioVentaConIva
        End If

        ' Per-unit discount amount, rounded to canDecimales. For example, a gross price of 100
        ' with 10 percent gives 10.
        PorDesc = PrecioVentaBruto * PorDescuento / 100
        PorDesc = Math.Round(PorDesc, canDecimales)

        ' Whole-line discount, left unrounded and stored as Descuento. For example, 3 units at 100
        ' with 10 percent give 30.
        Dim auxDeco As Decimal = (Cantidad * PrecioVentaBruto * PorDescuento) / 100

        ' A zero taxed amount makes the whole gross line total exempt, with no tax. Otherwise the
        ' whole gross total (quantity times gross price, before discount) goes to Gra.
        If TxtMoneda6.Text = 0 Then
            Exe = Cantidad * PrecioVentaBruto
            Gra = 0
            iva = 0
            If PrecioVentaNeto = 0 Then PrecioVentaNeto = PrecioVentaBruto - PorDesc 'precio neto
        Else
            Exe = 0
            Gra = Cantidad * PrecioVentaBruto

            If PrecioVentaNeto = 0 Then PrecioVentaNeto = PrecioVentaBruto - PorDesc 'precio neto
            ' When TextBox11 holds 1, the discounted net price is divided by the iva value chosen
            ' above, if that value is non-zero, and then adjusted to canDecimales. For example, a
            ' net of 110 with iva 1.1 becomes 100.
            If TextBox11.Text = 1 Then
                If iva <> 0 Then
                    PrecioVentaNeto = PrecioVentaNeto / iva
                    PrecioVentaNeto = sentFuncion.Ajuste(PrecioVentaNeto, canDecimales)
                Else
                    PrecioVentaNeto = sentFuncion.Ajuste(PrecioVentaNeto, canDecimales)
                End If
            End If
            ' iva is reused here as the line's tax amount. For example, 2 units at a net of 100
            ' with PorIva 10 give 2*100*10/100 = 20.
            iva = ((Cantidad * PrecioVentaNeto) * PorIva) / 100
        End If

        ' The table is added to myDataSet only on first use, because adding a table that already
        ' belongs to the DataSet throws.
        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then myDataSet.Tables.Add(detPresupuestoVentas)

        TxtMoneda18.Text = ultimocosto
        ' Exe and Gra go back into TxtMoneda5 and TxtMoneda6, and the row's Exenta and Gravada
        ' columns are then filled from those boxes' Text. This call must therefore come before the
        ' row is written.
        TxtMoneda5.TextoSQL(Exe)
        TxtMoneda6.TextoSQL(Gra)


        ' EstadoDetalle 2 means CargarLinea loaded row Linea (1-based) for editing. That row is
        ' overwritten in place, then both fields return to 0 so the next save appends.
        If EstadoDetalle = 2 Then
            detPresupuestoVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventaneto") = PrecioVentaNeto
            detPresupuestoVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Linea - 1)("Iva") = iva
            detPresupuestoVentas.Rows(Linea - 1)("PorIva") = PorIva
            detPresupuestoVentas.Rows(Linea - 1)("PorDesc") = PorDescuento
            detPresupuestoVentas.Rows(Linea - 1)("Descuento") = auxDeco
            detPresupuestoVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Linea - 1)("Costopromedio") = CostoPromedio
            detPresupuestoVentas.Rows(Linea - 1)("Eliminado") = 0
            ' Commission, product key and currency are read from PRODUCTOS using the typed code as
            ' a barcode, once per saved line.
            detPresupuestoVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detPresupuestoVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detPresupuestoVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)

            Linea = 0
            EstadoDetalle = 0
        Else
            ' A new row gets Lin one past the current count and, since it is added at the end, is
            ' reached again through index lin - 1. For example, with 4 rows it becomes Lin 5 at
            ' index 4.
            Dim lin = detPresupuestoVentas.Rows.Count + 1
            Dim Row = detPresupuestoVentas.NewRow
            Row("Lin") = lin
            detPresupuestoVentas.Rows.Add(Row)
            detPresupuestoVentas.Rows(lin - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(lin - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(lin - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(lin - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(lin - 1)("precioventaneto") = PrecioVentaNeto
            detPresupuestoVentas.Rows(lin - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(lin - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(lin - 1)("Gravada") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(lin - 1)("Iva") = iva
            detPresupuestoVentas.Rows(lin - 1)("PorIva") = PorIva
            detPresupuestoVentas.Rows(lin - 1)("PorDesc") = PorDescuento
            detPresupuestoVentas.Rows(lin - 1)("Descuento") = auxDeco
            detPresupuestoVentas.Rows(lin - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(lin - 1)("Costopromedio") = CostoPromedio
            detPresupuestoVentas.Rows(lin - 1)("Eliminado") = 0
            detPresupuestoVentas.Rows(lin - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detPresupuestoVentas.Rows(lin - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detPresupuestoVentas.Rows(lin - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
        End If
        ' Totals are recomputed after every add or edit.
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Builds the grid's single table style with seven columns. Its MappingName must match the
    ''' bound table's name for the style to apply, and earlier styles are cleared so this one is
    ''' used.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim pre_Proveedor As DataGridTableStyle
        pre_Proveedor = New DataGridTableStyle
        pre_Proveedor.MappingName = "detPresupuestoVentas"
        pre_Proveedor.AlternatingBackColor = Color.LightGray
        pre_Proveedor.AllowSorting = False

        Dim Lin As New DataGridTextBoxColumn
        Lin.MappingName = "Lin"
        Lin.HeaderText = ""
        Lin.Width = 25
        pre_Proveedor.GridColumnStyles.Add(Lin)

        Dim txtCod As New DataGridTextBoxColumn
        txtCod.MappingName = "Codigo"
        txtCod.HeaderText = "Codigo"
        txtCod.Width = 90
        pre_Proveedor.GridColumnStyles.Add(txtCod)

        Dim txtDesc As New DataGridTextBoxColumn
        txtDesc.MappingName = "Descripcion"
        txtDesc.HeaderText = "Descripción"
        txtDesc.Width = 220
        pre_Proveedor.GridColumnStyles.Add(txtDesc)

        Dim txtCantidad As New DataGridTextBoxColumn
        txtCantidad.MappingName = "Cantidad"
        txtCantidad.HeaderText = "Cantidad"
        txtCantidad.Width = 70
        pre_Proveedor.GridColumnStyles.Add(txtCantidad)

        Dim txtPrecio As New DataGridTextBoxColumn
        txtPrecio.MappingName = "Precioventabruto"
        txtPrecio.HeaderText = "Precio"
        txtPrecio.Width = 70
        pre_Proveedor.GridColumnStyles.Add(txtPrecio)

        Dim txtTotalEx As New DataGridTextBoxColumn
        txtTotalEx.MappingName = "Exenta"
        txtTotalEx.HeaderText = "Exenta"
        txtTotalEx.Width = 70
        pre_Proveedor.GridColumnStyles.Add(txtTotalEx)

        Dim txtTotalGr As New DataGridTextBoxColumn
        txtTotalGr.MappingName = "Gravada"
        txtTotalGr.HeaderText = "Gravada"
        txtTotalGr.Width = 90
        pre_Proveedor.GridColumnStyles.Add(txtTotalGr)

        pre_Proveedor.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so lines are changed through the input boxes and MakeDataSet
        ' rather than in the cells.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(pre_Proveedor)

    End Sub

    ''' <summary>
    ''' Same layout as MakeDataStyle, except that the Exenta column is a ColorGrilla column while
    ''' cmdGrabar's caption is "&amp;Grabar" or "&amp;GrabarMod.". Any other caption falls back to a
    ''' plain text column.
    ''' </summary>
    Private Sub MakeDataStyleConColor()
        Dim pre_Proveedor As DataGridTableStyle
        pre_Proveedor = New DataGridTableStyle
        pre_Proveedor.MappingName = "detPresupuestoVentas"
        pre_Proveedor.AlternatingBackColor = Color.LightGray
        pre_Proveedor.AllowSorting = False

        Dim Lin As New DataGridTextBoxColumn
        Lin.MappingName = "Lin"
        Lin.HeaderText = ""
        Lin.Width = 25
        pre_Proveedor.GridColumnStyles.Add(Lin)

        Dim txtCod As New DataGridTextBoxColumn
        txtCod.MappingName = "Codigo"
        txtCod.HeaderText = "Codigo"
        txtCod.Width = 90
        pre_Proveedor.GridColumnStyles.Add(txtCod)

        Dim txtDesc As New DataGridTextBoxColumn
        txtDesc.MappingName = "Descripcion"
        txtDesc.HeaderText = "Descripción"
        txtDesc.Width = 220
        pre_Proveedor.GridColumnStyles.Add(txtDesc)

        Dim txtCantidad As New DataGridTextBoxColumn
        txtCantidad.MappingName = "Cantidad"
        txtCantidad.HeaderText = "Cantidad"
        txtCantidad.Width = 70
        pre_Proveedor.GridColumnStyles.Add(txtCantidad)

        Dim txtPrecio As New DataGridTextBoxColumn
        txtPrecio.MappingName = "Precioventabruto"
        txtPrecio.HeaderText = "Precio"
        txtPrecio.Width = 70
        pre_Proveedor.GridColumnStyles.Add(txtPrecio)

        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then

            Dim txtTotalExColor As New ColorGrilla
            txtTotalExColor.MappingName = "Exenta"
            txtTotalExColor.HeaderText = "Exenta"
            txtTotalExColor.Width = 70
            pre_Proveedor.GridColumnStyles.Add(txtTotalExColor)

        Else
            Dim txtTotalEx As New DataGridTextBoxColumn
            txtTotalEx.MappingName = "Exenta"
            txtTotalEx.HeaderText = "Exenta"
            txtTotalEx.Width = 70
            pre_Proveedor.GridColumnStyles.Add(txtTotalEx)

        End If

        Dim txtTotalGr As New DataGridTextBoxColumn
        txtTotalGr.MappingName = "Gravada"
        txtTotalGr.HeaderText = "Gravada"
        txtTotalGr.Width = 90
        pre_Proveedor.GridColumnStyles.Add(txtTotalGr)

        pre_Proveedor.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(pre_Proveedor)

    End Sub

    ''' <summary>
    ''' Clears the detail inputs and puts focus in the code box so the next line can be typed.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Loads row Linea - 1 back into the inputs, so Linea must already hold a 1-based row number.
    ''' EstadoDetalle is set to 2 last, which makes the following MakeDataSet replace this row
    ''' instead of appending one.
    ''' </summary>
    Private Sub CargarLinea()
        Dim cantidad As Decimal

        TextBox9.Text = detPresupuestoVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detPresupuestoVentas.Rows(Linea - 1)("Descripcion")

        cantidad = detPresupuestoVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim precio As Decimal = detPresupuestoVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detPresupuestoVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detPresupuestoVentas.Rows(Linea - 1)("Gravada")

        MakeTotales()
        EstadoDetalle = 2

    End Sub

    ''' <summary>
    ''' Validates the typed line before saving it. Each rejection shows a message, sets txtFocus to
    ''' "nolimpia" so txtFocus_GotFocus keeps the entered values, focuses the offending box and
    ''' returns without touching the table.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            txtFocus.Text = "nolimpia"
            TextBox9.Focus()
            Exit Sub
        End If

        ' Empty quantity and price become 0 first, since comparing an empty string with a number
        ' throws a conversion error in VB.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Any positive exempt amount is refused. Unlike the two boxes above, TxtMoneda5 is not
        ' normalised, so it must already hold a number.
        If TxtMoneda5.Text > 0 Then
            Mensaje("No está permitido ingresar valores exentos de IVA...!!!")
            txtFocus.Text = "nolimpia"
            TextBox9.Focus()
            Exit Sub
        End If



        MakeDataSet()

        ' se usa la funcion con la columna de exentas pintada en lugar de MakeDataStyle
        MakeDataStyleConColor()
        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
        ' Once the table has lines, GroupBox2 and GroupBox7 are disabled. With no lines, the style
        ' and the binding are removed.
        If detPresupuestoVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()

        ' Moves the grid's current cell to the last row, which is the newly appended line after an
        ' add.
        Dim ultimo As Integer = detPresupuestoVentas.Rows.Count - 1
        Dim celda As DataGridCell
        celda = New DataGridCell(ultimo, 0)
        dgDetalle.CurrentCell = celda



    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' txtFocus works as a flag whose Text says what to do when it gets focus. "linea" validates
    ''' and saves; on success the flag stays "agregarNuevoDetalle()", so the second block also
    ''' clears the inputs. "nolimpia" only returns focus to the code box, without clearing.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' A failed validation replaced the flag with "nolimpia". Leaving here keeps the typed
            ' values so they can be corrected.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()

        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If

    End Sub

#End Region

End Class
End Namespace
