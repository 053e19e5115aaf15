' Builds and edits the line items of the detPresupuestoVentas table from a set of entry fields,
' and shows them in the dgDetalle grid. agregarDetalle checks the code, quantity and price. It
' then calls MakeDataSet, which computes the exempt or taxed amount, the discount and the tax, and
' either appends a row or overwrites the row picked by CargarLinea. The fields Linea and
' EstadoDetalle hold that edit state. The text of txtFocus works as a command flag that its
' GotFocus handler dispatches on. Nuevo resets the form for a new document, and MoverLinea draws
' six controls around a given control.
Imports MetroFramework
Imports System.Data.SqlClient
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.ComponentModel
Imports WinPopup
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports EsquemasFacturacionElectronica
Imports SentFacturacionElectronica


Namespace stock
Partial Public Class PresupuestoVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lookup helper used to read single values from tables such as PRODUCTOS, CLIENTES and
    ''' SUCURSAL by key and company code.
    ''' </summary>
    Private sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Declared without a type, so calls such as Tables.Contains on it are resolved at run time; it
    ''' receives detPresupuestoVentas on the first MakeDataSet call.
    ''' </summary>
    Dim myDataSet

	Private detPresupuestoVentas As DataTable
	''' <summary>
	''' One-based position of the row being edited; MakeDataSet sets it back to 0 after saving that
	''' row.
	''' </summary>
	Private Linea As Integer
    ''' <summary>
    ''' The value 2 means the entry fields hold a row loaded by CargarLinea, so MakeDataSet
    ''' overwrites that row instead of appending; it is reset to 0 after the overwrite.
    ''' </summary>
    Dim EstadoDetalle As Integer
    Dim precioventalista As Decimal
    Dim ModificaPrecio As Integer
    ''' <summary>
    ''' Number of decimals used when rounding the per-unit discount and when calling Ajuste.
    ''' </summary>
    Dim canDecimales As Int32
    Dim ultimocosto As Decimal

	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Its Text works as a command flag ("linea", "agregarNuevoDetalle()", "nolimpia") that
	''' txtFocus_GotFocus reads.
	''' </summary>
	Friend WithEvents txtFocus As System.Windows.Forms.TextBox
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
	Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid

    ''' <summary>
    ''' TxtMoneda3 supplies the quantity (vBruto) and TxtMoneda4 the unit price (vNeto). A zero in
    ''' TxtMoneda6 marks the line as exempt and a nonzero value as taxed. The fields are converted
    ''' implicitly to Decimal, so agregarDetalle replaces empty quantity and price with 0 before
    ''' calling here.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim impu As Decimal
        Dim Descuen As Decimal

        Dim Costo_Prom As Decimal = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

        Dim vBruto As Decimal
        Dim vDescuento As Decimal
        Dim vNeto As Decimal
        Dim vExenta As Decimal
        Dim vGravada As Decimal

        vBruto = TxtMoneda3.Text
        vNeto = TxtMoneda4.Text
        vGravada = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim vporcenganancia As Decimal
        vporcenganancia = 0
        Dim vmoneda As Decimal

        vmoneda = TxtMoneda19.Text
        Dim vprecioneto As Decimal
        vprecioneto = TxtMoneda20.Text
        Dim porDescuentoNV As Decimal
        Dim vporcendesc As Decimal
        Dim vporciva As Decimal
        Dim vporcenmar As Decimal
        Dim vporcenmon As Decimal
        Dim vporcenpro As Decimal

        vporcendesc = TxtMoneda17.Text
        vporcenmar = TxtMoneda21.Text
        vporcenmon = TxtMoneda22.Text
        vporcenpro = TxtMoneda23.Text
        Dim esresponsableiva As Boolean
        Dim esClienteExento As Boolean
        ' Picks a divisor (porDescuentoNV) and a tax rate (vporciva). An exempt client gets 0 for
        ' both, so its tax is 0. Otherwise a taxed line uses TxtMoneda23 and TxtMoneda22, and an
        ' exempt line, or any line when CALCIVA is not 1, uses TxtMoneda20 and TxtMoneda19.
        esresponsableiva = CALCIVA = 1
        If esresponsableiva Then
            esClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) = 1
            If esClienteExento Then
                porDescuentoNV = 0
                vporciva = 0
            Else
                If TxtMoneda6.Text = 0 Then
                    porDescuentoNV = vprecioneto
                    vporciva = vmoneda
                Else
                    porDescuentoNV = vporcenpro
                    vporciva = vporcenmon
                End If
            End If
        Else
            porDescuentoNV = vprecioneto
            vporciva = vmoneda
        End If

        Dim esCalculaDescuento As Boolean
        Dim porDescuento As Decimal
        ' When CALCDESC is 1 the general discount in TxtMoneda17 applies; Nuevo makes that field
        ' editable only in this case. Otherwise the percentage comes from TxtMoneda21.
        esCalculaDescuento = (CALCDESC = 1)
        If esCalculaDescuento Then
            porDescuento = vporcendesc
        Else
            porDescuento = vporcenmar
        End If

        ' Per-unit discount, rounded: a price of 200 at 10% gives 20. The line total Descuen below
        ' is not rounded: 3 units give 3 * 200 * 10 / 100 = 60.
        vDescuento = (vNeto * porDescuento) / 100
        vDescuento = Math.Round(vDescuento, canDecimales)

        Descuen = (vBruto * vNeto * porDescuento) / 100

        ' Exempt line: with 3 units at 200 and 10% off, Exenta is 600 and the net unit price
        ' stored as precioventaneto is 200 - 20 = 180.
        If TxtMoneda6.Text = 0 Then
            'ACA ES EXENTO
            vExenta = vBruto * vNeto
            impu = 0
            vGravada = 0
            If vporcenganancia = 0 Then 'CALCULO DE MARGEN
                vporcenganancia = vNeto - vDescuento
            End If
        Else
            'ACA ES GRAVADO
            vExenta = 0
            vGravada = vBruto * vNeto
            If vporcenganancia = 0 Then 'CALCULO DE MARGEN
                vporcenganancia = vNeto - vDescuento
            End If
            ' When TextBox11 is 1, the net unit price is divided by porDescuentoNV before Ajuste
            ' (180 / 1.1 ≈ 163.64 with two decimals). A zero divisor skips the division, and only
            ' Ajuste is applied.
            If TextBox11.Text = 1 Then ' para que se calcule el margen con iva quitado
                If porDescuentoNV <> 0 Then
                    vporcenganancia = sentFuncion.Ajuste(vporcenganancia / (porDescuentoNV), canDecimales)
                Else
                    vporcenganancia = sentFuncion.Ajuste(vporcenganancia, canDecimales)
                End If
            End If
            ' Tax on the taxed line is quantity * net unit * rate / 100, so 3 * 163.64 * 10 / 100
            ' ≈ 49.09.
            impu = (vBruto * vporcenganancia * vporciva) / 100
        End If
        ' A DataTable can belong to only one DataSet, so the table is added only on the first
        ' call.
        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then
            myDataSet.Tables.Add(detPresupuestoVentas)
        End If
        TxtMoneda18.Text = ultimocosto
        ' The row's Exenta and Gravada columns are read back from these two fields' Text after the
        ' computed amounts are passed to TextoSQL.
        TxtMoneda5.TextoSQL(vExenta)
        TxtMoneda6.TextoSQL(vGravada)
        ' Edit branch: overwrites row Linea - 1 and clears the edit state, so the next save
        ' appends a new row.
        If EstadoDetalle = 2 Then
            detPresupuestoVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventaneto") = vporcenganancia
            detPresupuestoVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Linea - 1)("Iva") = impu
            detPresupuestoVentas.Rows(Linea - 1)("PorIva") = vporciva
            detPresupuestoVentas.Rows(Linea - 1)("PorDesc") = porDescuento
            detPresupuestoVentas.Rows(Linea - 1)("Descuento") = Descuen
            detPresupuestoVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Linea - 1)("Costopromedio") = Costo_Prom
            detPresupuestoVentas.Rows(Linea - 1)("Eliminado") = 0
            ' Commission, product code and currency are each fetched with a separate lookup by the
            ' barcode in TextBox9.
            detPresupuestoVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detPresupuestoVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detPresupuestoVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim row As DataRow
            ' Lin is the row count plus one, so lines are numbered 1..n. Add places the new row
            ' last, so index incr - 1 reaches it: with 2 rows, Lin is 3 at index 2.
            Dim incr As Integer = detPresupuestoVentas.Rows.Count + 1
            row = detPresupuestoVentas.NewRow()
            row("Lin") = incr
            detPresupuestoVentas.Rows.Add(row)
            detPresupuestoVentas.Rows(incr - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(incr - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(incr - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(incr - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(incr - 1)("precioventaneto") = vporcenganancia
            detPresupuestoVentas.Rows(incr - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(incr - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(incr - 1)("Gravada") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(incr - 1)("Iva") = impu
            detPresupuestoVentas.Rows(incr - 1)("PorIva") = vporciva
            detPresupuestoVentas.Rows(incr - 1)("PorDesc") = porDescuento
            detPresupuestoVentas.Rows(incr - 1)("Descuento") = Descuen
            detPresupuestoVentas.Rows(incr - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(incr - 1)("Costopromedio") = Costo_Prom
            detPresupuestoVentas.Rows(incr - 1)("Eliminado") = 0
            detPresupuestoVentas.Rows(incr - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detPresupuestoVentas.Rows(incr - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detPresupuestoVentas.Rows(incr - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If
        MakeTotales()
    End Sub

	''' <summary>
	''' Builds a grid style mapped by table name that shows only the seven listed columns. The
	''' styles are cleared before adding because this runs on every add and TableStyles does not
	''' accept two styles with the same MappingName.
	''' </summary>
	Private Sub MakeDataStyle()
		Dim ts As New DataGridTableStyle
		Dim hts As DataGridTextBoxColumn
		ts.MappingName = "detPresupuestoVentas"
		ts.AlternatingBackColor = Color.LightGray

		' Impide ordenar por la ultima columna
		ts.AllowSorting = False

		hts = New DataGridTextBoxColumn
		hts.MappingName = "Lin"
		hts.HeaderText = ""
		hts.Width = 25
		ts.GridColumnStyles.Add(hts)

		hts = New DataGridTextBoxColumn
		hts.MappingName = "Codigo"
		hts.HeaderText = "Codigo"
		hts.Width = 90
		ts.GridColumnStyles.Add(hts)

		hts = New DataGridTextBoxColumn
		hts.MappingName = "Descripcion"
		hts.HeaderText = "Descripción"
		hts.Width = 220
		ts.GridColumnStyles.Add(hts)

		hts = New DataGridTextBoxColumn
		hts.MappingName = "Cantidad"
		hts.HeaderText = "Cantidad"
		hts.Width = 70
		ts.GridColumnStyles.Add(hts)

		hts = New DataGridTextBoxColumn
		hts.MappingName = "Precioventabruto"
		hts.HeaderText = "Precio"
		hts.Width = 70
		ts.GridColumnStyles.Add(hts)


		hts = New DataGridTextBoxColumn
		hts.MappingName = "Exenta"
		hts.HeaderText = "Exenta"
		hts.Width = 70
		ts.GridColumnStyles.Add(hts)

		hts = New DataGridTextBoxColumn
		hts.MappingName = "Gravada"
		hts.HeaderText = "Gravada"
		hts.Width = 90
		ts.GridColumnStyles.Add(hts)

		ts.SelectionBackColor = Color.PaleGreen
		' The grid is read-only; rows change only through the entry fields, by way of CargarLinea
		' and MakeDataSet.
		dgDetalle.ReadOnly = True
		dgDetalle.TableStyles.Clear()
		dgDetalle.TableStyles.Add(ts)
	End Sub
	Public Sub agregarNuevoDetalle()
		limpiarDetalle()
		TextBox9.Focus()

	End Sub
	''' <summary>
	''' Requires Linea to be set first. Loads that row into the entry fields and sets EstadoDetalle
	''' to 2, so the next agregarDetalle overwrites this row.
	''' </summary>
	Private Sub CargarLinea()
		TextBox9.Text = detPresupuestoVentas.Rows(Linea - 1)("Codigo")
		TextBox10.Text = detPresupuestoVentas.Rows(Linea - 1)("Descripcion")

		Dim cantidadLinea As Decimal
		cantidadLinea = detPresupuestoVentas.Rows(Linea - 1)("Cantidad")
		TxtMoneda3.Text = cantidadLinea
		TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim precioverdaderoLinea As Decimal
        precioverdaderoLinea = detPresupuestoVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = precioverdaderoLinea
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detPresupuestoVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detPresupuestoVentas.Rows(Linea - 1)("Gravada")
        MakeTotales()

        EstadoDetalle = 2
	End Sub
    ''' <summary>
    ''' An empty code is rejected first. An empty quantity or price becomes 0 and is then rejected,
    ''' and txtFocus is set to "nolimpia" so the GotFocus handler keeps the typed values instead of
    ''' clearing them.
    ''' </summary>
    Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
        Else
            'Entra la cantidad
            If TxtMoneda3.Text = "" Then
                TxtMoneda3.Text = 0
            End If

            If TxtMoneda4.Text = "" Then
                TxtMoneda4.Text = 0

            End If

            If TxtMoneda3.Text = 0 Then
                Mensaje("Ingrese la cantidad")
                DirectCast(txtFocus, TextBox).Text = "nolimpia"
                TxtMoneda3.Focus()
                Exit Sub
            End If

            If TxtMoneda4.Text = 0 Then
                Mensaje("Ingrese el Precio de venta")
                DirectCast(txtFocus, TextBox).Text = "nolimpia"
                TxtMoneda4.Focus()
                Exit Sub
            End If

            MakeDataSet()
            MakeDataStyle()

            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            ' Once there is at least one row, GroupBox2 and GroupBox7 are disabled, which locks
            ' those controls while the detail exists.
            If detPresupuestoVentas.Rows.Count > 0 Then
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If


            limpiarDetalle()
            Dim row As Integer
            ' Selects the last row: with 3 rows, the cell (2, 0).
            row = detPresupuestoVentas.Rows.Count - 1

            Dim currentCell As New DataGridCell(row, 0)
            dgDetalle.CurrentCell = currentCell
        End If
    End Sub

	''' <summary>
	''' For "linea", the flag is switched to "agregarNuevoDetalle()" before agregarDetalle runs. If
	''' the add succeeds, the check below then clears the entry fields; if agregarDetalle set
	''' "nolimpia", the handler exits and leaves the values in place.
	''' </summary>
	Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFocus.GotFocus
		If CType(txtFocus, TextBox).Text = "linea" Then
			CType(txtFocus, TextBox).Text = "agregarNuevoDetalle()"
			agregarDetalle()
			If CType(txtFocus, TextBox).Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If CType(txtFocus, TextBox).Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If CType(txtFocus, TextBox).Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

	''' <summary>
	''' Objeto is late-bound, so its Location, Width and Height are read at run time. The six
	''' controls are brought to front so they draw over neighbours. For a control at (100, 50) with
	''' width 120, Linea1 spans x 98, y 25 to 70, Linea2 lies at y 69 with width 124, and Linea6
	''' lies at y 25 with width 104.
	''' </summary>
	Sub MoverLinea(ByVal Objeto As Object, ByVal Mostrar As Boolean)
		Linea1.BringToFront()
		Linea2.BringToFront()
		Linea3.BringToFront()
		Linea4.BringToFront()
		Linea5.BringToFront()
		Linea6.BringToFront()

		Linea1.Visible = Mostrar
		Linea2.Visible = Mostrar
		Linea3.Visible = Mostrar
		Linea4.Visible = Mostrar
		Linea5.Visible = Mostrar
		Linea6.Visible = Mostrar

		Linea1.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, 3, 45)
		Linea2.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y + 19, Objeto.Width + 4, 3)
		Linea3.SetBounds(Objeto.Location.X + Objeto.Width - 1, Objeto.Location.Y - 2, 3, Objeto.Height + 2)
		Linea4.SetBounds(Objeto.Location.X + Objeto.Width - 16, Objeto.Location.Y - 2, 15, 3)
		Linea5.SetBounds(Objeto.Location.X + Objeto.Width - 18, Objeto.Location.Y - 25, 3, 25)
		Linea6.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, Objeto.Width - 16, 3)
	End Sub
	''' <summary>
	''' The branch number is looked up by SucCodigo. ModificaPrecio is tested only after
	''' CargarPresupuestoConfig runs, and the date is filled only when TextBox5 is empty. Setting
	''' the flag to "agregarNuevoDetalle()" makes the first focus on txtFocus clear the entry
	''' fields.
	''' </summary>
	Private Sub Nuevo()
		limpiar()
		limpiarDetalle()

		TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
		TextBox17.Tag = SucCodigo
		Label31.Text = SucDescripcion
        CargarPresupuestoConfig()
        'este es el de acondicion de configuracion

        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
			TxtMoneda4.ReadOnly = False
		End If
		If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        IvaPredeterminado()
		MonedaPredeterminadaDetalle()
		TxtMoneda17.Text = 0 '' Este es el descuento general

        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        txtFocus.Text = "agregarNuevoDetalle()"

		DeshabilitarBotones()
		cmdGrabar.Text = "&Grabar"
        TextBox8.Text = "1"
        TextBox3.Focus()
    End Sub
End Class
End Namespace
