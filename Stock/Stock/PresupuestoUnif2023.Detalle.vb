' Manages the line items of this budget form by turning the item input controls into rows of the
' detPresupuestoVentas table, binding that table to dgDetalle, and loading a row back into the
' controls for editing. Control goes from txtFocus_GotFocus to agregarDetalle, which validates the
' inputs, then to MakeDataSet, which computes the amounts and writes the row before MakeTotales
' runs; the grid is then restyled and the inputs are cleared. CargarLinea and MakeDataSet share
' Linea and EstadoDetalle: CargarLinea sets EstadoDetalle to 2 so the next save overwrites row
' Linea - 1 instead of appending, and MakeDataSet resets both to 0. txtFocus.Text also works as a
' state flag between these methods. Option Compare Text makes every string comparison here
' case-insensitive, including the button caption and flag checks.
Option Compare Text
Imports FnFE.Funcion
Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form

    'DATASET


    Private Sub MakeDataSet()
        Dim monedapresu As Long
        monedapresu = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
        ' These are filled straight from control Text through implicit conversion, so any text
        ' that is not numeric raises an InvalidCastException here.
        Dim Exenta, precio, precioNeto, Gravada, iva, precioList, Descu1, Descu2, percIva, Cantidad As Decimal
        Dim descu, pricomi, costoProm, costoGravado, porcenIva, AlicuotaIva, porcDescuento As Decimal
        Const ceros As Integer = 0

        Dim PrecioIva, Descuento, AjuInflacion As Decimal
        'Asigno campos 
        Cantidad = TxtMoneda3.Text
        ' A whole quantity, such as 3.00, gives 3 - 3 = 0, so the control is switched to zero
        ' decimal places; 2.5 keeps its decimals.
        If Cantidad - Math.Round(Cantidad) = 0 Then TxtMoneda3.TxtMonedaDecimales = ceros

        precio = TxtMoneda4.Text
        ' Keeps the price as typed, because TxtMoneda4 is overwritten with the net price further
        ' down; this value is what gets stored in precioventabruto.
        preciobrutosiva = TxtMoneda4.Text
        iva = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        costoProm = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        desct = 0
        Descu1 = TxtMoneda19.Text
        Descu2 = TxtMoneda20.Text
        porcDescuento = TxtMoneda17.Text
        pricomi = TxtMoneda21.Text
        descu = TxtMoneda22.Text
        AlicuotaIva = TxtMoneda23.Text

        '05072022 dividido 100 el iva o el descuento 
        If CALCIVA = 1 Then
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1 Then
                porcenIva = 0
                percIva = 0
            Else
                If TxtMoneda6.Text = 0 Then
                    porcenIva = Descu2
                    percIva = Descu1
                Else
                    porcenIva = AlicuotaIva
                    percIva = descu
                End If
            End If
        Else
            porcenIva = Descu2
            percIva = Descu1
        End If

        ' CALCDESC picks which field supplies the discount percentage used for every amount below.
        If CALCDESC = 1 Then
            Descuento = porcDescuento
        Else
            Descuento = pricomi
        End If
        ' fin del cambio 02072022
        AjuInflacion = sentFuncion.Ajuste((precio * Descuento) / 100, canDecimales)
        PrecioIva = (Cantidad * precio * Descuento) / 100

        ' Net unit price, 200 - 20 = 180 in the example, rounded to 2 decimals and written back
        ' into the price control, which later feeds precioventanetoiva.
        precionetociva = precio - AjuInflacion
        precionetociva = sentFuncion.Ajuste(precionetociva, 2)
        TxtMoneda4.Text = precionetociva
        ' A zero taxed field marks the line as exempt, so the whole undiscounted amount goes to
        ' Exenta (3*200 = 600) and no VAT is computed.
        If TxtMoneda6.Text = 0 Then
            Exenta = Cantidad * precio
            Gravada = 0
            iva = 0
            costoGravado = 0

            ' precioList is still zero at this point, so it always takes the discounted unit
            ' price.
            If precioList = 0 Then precioList = precio - AjuInflacion
        Else
            Exenta = 0
            Gravada = 0
            costoGravado = 0
            ' 06072022 funciond del iva sin didir descuento a 06072020 
            Gravada = System.Math.Round(Cantidad * precio, canDecimales)
            costoGravado = sentFuncion.Ajuste(Cantidad * (precio - AjuInflacion), canDecimales)

            If precioList = 0 Then precioList = precio - AjuInflacion

            ' Only when TextBox11 reads 1 is precioList reworked: with a nonzero porcenIva it is
            ' divided by it (porcenIva 2 turns 180 into 90). Net-sale mode divides the already
            ' rounded net price, while the other mode recomputes precio minus the discount before
            ' dividing. A zero porcenIva only rounds the price.
            If TextBox11.Text = 1 Then
                If Not porcenIva = 0 Then
                    If Tipoventaneta = 1 Then
                        precioList = precioList / porcenIva
                    Else
                        precioList = ((precio - (precio * Descuento / 100)) / porcenIva)
                    End If
                Else
                    If Tipoventaneta = 1 Then
                        precioList = sentFuncion.Ajuste(precioList, canDecimales)
                    Else
                        precioList = System.Math.Round((precio - (precio * Descuento / 100)), canDecimales)
                    End If
                End If
            End If
            ' 06072022 FORMULAS DEL IVA EN BASE SIN DESCUENTO  
            iva = sentFuncion.Ajuste((Cantidad * precioList * percIva) / 100, canDecimales)

        End If

        ' The table is attached to the DataSet only the first time, since adding a table already
        ' in the DataSet raises an ArgumentException.
        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then myDataSet.Tables.Add(detPresupuestoVentas)

        TxtMoneda18.Text = ultimocosto

        ' Before their Text is copied into the row, the controls receive the computed values
        ' through TextoSQL. In net-sale mode the taxed control gets the discounted costoGravado,
        ' otherwise the undiscounted Gravada, and that value becomes GravadaBruta.
        TxtMoneda3.TextoSQL(Cantidad)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(Exenta)
        If Tipoventaneta = 1 Then
            TxtMoneda6.TextoSQL(costoGravado)
        Else
            TxtMoneda6.TextoSQL(Gravada)
        End If

        ' EstadoDetalle 2 comes from CargarLinea and means edit: Linea is 1-based, so row Linea -
        ' 1 is overwritten in place. Both flags are reset afterwards, so the next entry appends.
        If EstadoDetalle = 2 Then
            detPresupuestoVentas.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            If Tipoventaneta = 1 Then
                detPresupuestoVentas.Rows(Linea - 1).Item("precioventabruto") = preciobrutosiva
            Else
                detPresupuestoVentas.Rows(Linea - 1).Item("precioventabruto") = preciobrutosiva
            End If
            detPresupuestoVentas.Rows(Linea - 1).Item("precioventanetoiva") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("precioventaneto") = precioList
            detPresupuestoVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Gravada") = Gravada
            detPresupuestoVentas.Rows(Linea - 1).Item("GravadaBruta") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Iva") = iva
            detPresupuestoVentas.Rows(Linea - 1).Item("PorIva") = percIva
            detPresupuestoVentas.Rows(Linea - 1).Item("PorDesc") = Descuento
            detPresupuestoVentas.Rows(Linea - 1).Item("Descuento") = PrecioIva
            detPresupuestoVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Costopromedio") = costoProm
            detPresupuestoVentas.Rows(Linea - 1).Item("Eliminado") = 0
            ' The commission, product code and currency are looked up again by bar code for each
            ' saved line rather than taken from the controls.
            detPresupuestoVentas.Rows(Linea - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detPresupuestoVentas.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detPresupuestoVentas.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

            Linea = ceros
            EstadoDetalle = ceros
        Else
            Dim nuevaFila As DataRow
            ' Lin numbers lines from 1; the new row sits at index i - 1 because Rows.Add appends
            ' at the end.
            Dim i As Integer = detPresupuestoVentas.Rows.Count + 1
            nuevaFila = detPresupuestoVentas.NewRow
            nuevaFila("Lin") = i
            detPresupuestoVentas.Rows.Add(nuevaFila)

            detPresupuestoVentas.Rows(i - 1).Item("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(i - 1).Item("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(i - 1).Item("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(i - 1).Item("precioventabruto") = preciobrutosiva
            detPresupuestoVentas.Rows(i - 1).Item("precioventanetoiva") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(i - 1).Item("precioventaneto") = precioList
            detPresupuestoVentas.Rows(i - 1).Item("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(i - 1).Item("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(i - 1).Item("Gravada") = Gravada
            detPresupuestoVentas.Rows(i - 1).Item("GravadaBruta") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(i - 1).Item("Iva") = iva
            detPresupuestoVentas.Rows(i - 1).Item("PorIva") = percIva
            detPresupuestoVentas.Rows(i - 1).Item("PorDesc") = Descuento
            detPresupuestoVentas.Rows(i - 1).Item("Descuento") = PrecioIva
            detPresupuestoVentas.Rows(i - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(i - 1).Item("Costopromedio") = costoProm
            detPresupuestoVentas.Rows(i - 1).Item("Eliminado") = 0
            detPresupuestoVentas.Rows(i - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detPresupuestoVentas.Rows(i - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detPresupuestoVentas.Rows(i - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

        End If

        ' Totals are recomputed after every insert or edit so they match the table.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Builds a plain grid style that shows the gross price and Gravada columns. MappingName must
    ''' equal the table name for the DataGrid to apply the style.
    ''' </summary>
    Private Sub MakeDataStyle()
        'Declaramos la clase donde esta el nombre del DataSet
        Dim DataGridTableStyle As New System.Windows.Forms.DataGridTableStyle
        DataGridTableStyle.MappingName = "detPresupuestoVentas"

        DataGridTableStyle.AlternatingBackColor = System.Drawing.Color.LightGray
        ' With sorting off, grid order matches row index, which Linea - 1 and the current-cell
        ' selection in agregarDetalle rely on.
        DataGridTableStyle.AllowSorting() = False

        Dim txtGridTextBoxColumn As New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Lin"
        txtGridTextBoxColumn.HeaderText = ""
        txtGridTextBoxColumn.Width = 25
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Codigo"
        txtGridTextBoxColumn.HeaderText = "Codigo"
        txtGridTextBoxColumn.Width = 90
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Descripcion"
        txtGridTextBoxColumn.HeaderText = "Descripción"
        txtGridTextBoxColumn.Width = 220
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Cantidad"
        txtGridTextBoxColumn.HeaderText = "Cantidad"
        txtGridTextBoxColumn.Width = 70
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Precioventabruto"
        txtGridTextBoxColumn.HeaderText = "Precio"
        txtGridTextBoxColumn.Width = 70
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Exenta"
        txtGridTextBoxColumn.HeaderText = "Exenta"
        txtGridTextBoxColumn.Width = 70
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Gravada"
        txtGridTextBoxColumn.HeaderText = "Gravada"
        txtGridTextBoxColumn.Width = 90
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        DataGridTableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        ' The grid is read-only, so all edits go through the input controls. Styles are cleared
        ' first, because adding a second style with the same MappingName raises an
        ' ArgumentException.
        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(DataGridTableStyle)
    End Sub

    ''' <summary>
    ''' Same layout as MakeDataStyle, except that it shows the net price with VAT and GravadaBruta,
    ''' and it uses ColorGrilla for Exenta while the save button reads "&amp;Grabar" or
    ''' "&amp;GrabarMod.".
    ''' </summary>
    Private Sub MakeDataStyleConColor()
        'Declaramos la clase donde esta el nombre del DataSet
        Dim DataGridTableStyle As New System.Windows.Forms.DataGridTableStyle
        DataGridTableStyle.MappingName = "detPresupuestoVentas"

        DataGridTableStyle.AlternatingBackColor = System.Drawing.Color.LightGray
        DataGridTableStyle.AllowSorting() = False

        Dim txtGridTextBoxColumn As New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Lin"
        txtGridTextBoxColumn.HeaderText = ""
        txtGridTextBoxColumn.Width = 25
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Codigo"
        txtGridTextBoxColumn.HeaderText = "Codigo"
        txtGridTextBoxColumn.Width = 90
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Descripcion"
        txtGridTextBoxColumn.HeaderText = "Descripción"
        txtGridTextBoxColumn.Width = 220
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Cantidad"
        txtGridTextBoxColumn.HeaderText = "Cantidad"
        txtGridTextBoxColumn.Width = 70
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "Precioventanetoiva"
        txtGridTextBoxColumn.HeaderText = "Precio"
        txtGridTextBoxColumn.Width = 70
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
            txtGridTextBoxColumn = New ColorGrilla
            txtGridTextBoxColumn.MappingName = "Exenta"
            txtGridTextBoxColumn.HeaderText = "Exenta"
            txtGridTextBoxColumn.Width = 70
            DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)
        Else
            txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
            txtGridTextBoxColumn.MappingName = "Exenta"
            txtGridTextBoxColumn.HeaderText = "Exenta"
            txtGridTextBoxColumn.Width = 70
            DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)
        End If

        txtGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn
        txtGridTextBoxColumn.MappingName = "GravadaBruta"
        txtGridTextBoxColumn.HeaderText = "Gravada"
        txtGridTextBoxColumn.Width = 90
        DataGridTableStyle.GridColumnStyles.Add(txtGridTextBoxColumn)

        DataGridTableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(DataGridTableStyle)
    End Sub

    ''' <summary>
    ''' Clears the item inputs and returns the cursor to the code box for the next line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    'CARGAR DETALLE 
    Private Sub CargarLinea()
        ' Loads row Linea - 1 back into the controls. In net-sale mode it shows Precioventalista,
        ' otherwise the gross price, and it fills the taxed control from the Gravada column.
        Dim precio As Decimal

        TextBox9.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Descripcion")

        Dim cantida As Decimal = detPresupuestoVentas.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = cantida
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        If Tipoventaneta = 1 Then
            precio = detPresupuestoVentas.Rows(Linea - 1).Item("Precioventalista")
        Else
            precio = detPresupuestoVentas.Rows(Linea - 1).Item("Precioventabruto")
        End If
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detPresupuestoVentas.Rows(Linea - 1).Item("Gravada")

        MakeTotales()
        ' Set last, so the next MakeDataSet overwrites this row instead of adding one.
        EstadoDetalle = 2
    End Sub


    Public Sub agregarDetalle()
        ' An empty code stops the entry before any computation.
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Empty fields become 0, because comparing "" with a number below would throw a conversion
        ' error.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            ' "nolimpia" makes txtFocus_GotFocus stop early, so the inputs are not cleared and
            ' focus stays on the field that needs correcting.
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
        ' Positive exempt amounts are rejected outright.
        If TxtMoneda5.Text > 0 Then
            Mensaje("No está permitido ingresar valores exentos de IVA...!!!")
            TextBox9.Focus()
            Exit Sub
        End If

        MakeDataSet()

        ' D: CAMBIO 03072022 dado vuelta
        MakeDataStyleConColor()
        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
        ' Once lines exist, GroupBox2 and GroupBox7 are disabled; with no rows the grid is unbound
        ' and its styles removed.
        If detPresupuestoVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' Moves the grid cursor to the last row, the one just added.
        Dim i As Integer = detPresupuestoVentas.Rows.Count - 1
        Dim CurCell As DataGridCell = New DataGridCell(i, 0)
        dgDetalle.CurrentCell = CurCell
    End Sub
    ''' <summary>
    ''' txtFocus.Text drives this handler. "linea" is first replaced with "agregarNuevoDetalle()" so
    ''' that, unless validation overwrites it with "nolimpia", the check after the save clears the
    ''' inputs for a new line. A bare "nolimpia" only moves focus to the code box.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then agregarNuevoDetalle() : TextBox9.Focus()
        If txtFocus.Text = "nolimpia" Then TextBox9.Focus() : Exit Sub

    End Sub
End Class
End Namespace
